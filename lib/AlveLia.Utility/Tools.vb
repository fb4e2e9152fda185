Public Class Tools

    ''' <summary>
    ''' The attribute's value, or "" where the node has no attribute of that name.
    ''' </summary>
    Public Shared Function GetAttributeOrEmpty(ByVal node As XmlNode, ByVal attributeName As String) As String
        Dim attribute As XmlAttribute = node.Attributes(attributeName)
        If attribute Is Nothing Then
            Return ""
        End If
        Return attribute.Value
    End Function

    ''' <summary>
    ''' Puts a space before each capital after the first: "NotEquals" gives "Not Equals".
    ''' </summary>
    Public Shared Function SpaceAtCaps(ByVal name As String) As String
        Return Text.RegularExpressions.Regex.Replace(name, "(?<=.)([A-Z])", " $1")
    End Function

    ''' <summary>
    ''' The value as an XPath string literal: in the quotes it does not hold, or joined with
    ''' concat() where it holds both.
    ''' </summary>
    Public Shared Function XPathLiteral(ByVal value As String) As String
        If Not value.Contains("'") Then Return "'" & value & "'"
        If Not value.Contains("""") Then Return """" & value & """"
        Return "concat('" & value.Replace("'", "',""'"",'") & "')"
    End Function

End Class
