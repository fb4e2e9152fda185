Public Class XSLTSupport

    ''' <summary>
    ''' Transforms the document with the stylesheet file and writes the result to the output file.
    ''' </summary>
    Public Shared Sub GenerateViaXSLT(ByVal xsltFileName As String, ByVal xmlDocument As XmlDocument, ByVal outputFileName As String)
        Dim transform As New Xsl.XslCompiledTransform()
        transform.Load(xsltFileName)
        Using writer As XmlWriter = XmlWriter.Create(outputFileName, transform.OutputSettings)
            transform.Transform(xmlDocument, writer)
        End Using
    End Sub

End Class
