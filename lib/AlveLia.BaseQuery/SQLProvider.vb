''' <summary>
''' Turns a Query into SQL text, with its filter values as parameters.
''' </summary>
Public Class SQLProvider
    Private mParameterInfoCollection As New ParameterInfoCollection()

    ''' <summary>
    ''' The parameters of the SQL that the last BuildQueryString appended.
    ''' </summary>
    Public ReadOnly Property ParameterInfoCollection() As ParameterInfoCollection
        Get
            Return mParameterInfoCollection
        End Get
    End Property

    ''' <summary>
    ''' Appends one statement for the main table, then one for each child table, each ending ";".
    ''' </summary>
    Public Sub BuildQueryString(ByVal sqlText As Text.StringBuilder, ByVal query As Query)
        Dim mainTable As String = query.MainTable
        Dim joinedTables As New List(Of String)()
        Dim joins As New Text.StringBuilder()
        Dim columns As New List(Of String)()
        mParameterInfoCollection = New ParameterInfoCollection()

        For Each displayColumn As DisplayColumn In query.DisplayColumns
            columns.Add(ColumnName(displayColumn.Table, displayColumn.Column))
            AddJoin(query, displayColumn.Table, joinedTables, joins)
        Next
        If columns.Count = 0 Then
            columns.Add(QuoteName(mainTable) & ".*")
        End If

        Dim where As New Text.StringBuilder()
        For Each filterItem As FilterItem In query.Filter.FilterItems
            AddJoin(query, filterItem.Table, joinedTables, joins)
            Dim parameterName As String = "@Param" & (mParameterInfoCollection.Count + 1)
            If where.Length = 0 Then
                where.Append(" WHERE ")
            ElseIf filterItem.Conjugation = Conjugation.Or Then
                where.Append(" OR ")
            Else
                where.Append(" AND ")
            End If
            where.Append(ColumnName(filterItem.Table, filterItem.Column)).Append(" ") _
              .Append(OperatorText(filterItem.Operator)).Append(" ").Append(parameterName)
            mParameterInfoCollection.Add(New ParameterInfo(parameterName, filterItem.Value))
        Next

        sqlText.Append("SELECT ").Append(String.Join(", ", columns)).Append(" FROM ") _
          .Append(QuoteName(mainTable)).Append(joins).Append(where).Append(";")

        For Each childTable As String In query.Children
            Dim childJoins As New Text.StringBuilder(joins.ToString())
            AddJoin(query, childTable, New List(Of String)(joinedTables), childJoins)
            sqlText.Append("SELECT ").Append(QuoteName(childTable)).Append(".* FROM ") _
              .Append(QuoteName(mainTable)).Append(childJoins).Append(where).Append(";")
        Next
    End Sub

    ''' <summary>
    ''' Joins a table other than the main table, once, on the key between the two that the XML
    ''' records, whichever of them is the parent.
    ''' </summary>
    Private Sub AddJoin(ByVal query As Query, ByVal tableName As String, ByVal joinedTables As List(Of String), ByVal joins As Text.StringBuilder)
        If tableName = query.MainTable OrElse joinedTables.Contains(tableName) Then
            Exit Sub
        End If
        Dim parentTable As String = query.MainTable
        Dim childTable As String = tableName
        Dim key As XmlElement = FindKey(query.XmlDoc, parentTable, childTable)
        If key Is Nothing Then
            parentTable = tableName
            childTable = query.MainTable
            key = FindKey(query.XmlDoc, parentTable, childTable)
        End If
        If key Is Nothing Then
            Throw New ApplicationException("No foreign key joins table " & QuoteName(tableName) & _
              " to the main table " & QuoteName(query.MainTable) & ".")
        End If
        joins.Append(" INNER JOIN ").Append(QuoteName(tableName)).Append(" ON ") _
          .Append(ColumnName(parentTable, key.GetAttribute("ParentColumn"))).Append(" = ") _
          .Append(ColumnName(childTable, key.GetAttribute("ChildColumn")))
        joinedTables.Add(tableName)
    End Sub

    Private Shared Function FindKey(ByVal xmlDoc As XmlDocument, ByVal parentTable As String, ByVal childTable As String) As XmlElement
        For Each table As XmlElement In xmlDoc.SelectNodes("//Table")
            If table.GetAttribute("Name") = parentTable Then
                For Each key As XmlElement In table.SelectNodes("ChildTable")
                    If key.GetAttribute("Name") = childTable Then
                        Return key
                    End If
                Next
            End If
        Next
        Return Nothing
    End Function

    Private Shared Function OperatorText(ByVal op As [Operator]) As String
        Select Case op
            Case [Operator].NotEquals
                Return "<>"
            Case [Operator].GreaterThan
                Return ">"
            Case [Operator].LessThan
                Return "<"
            Case [Operator].Like
                Return "LIKE"
            Case Else
                Return "="
        End Select
    End Function

    Private Shared Function ColumnName(ByVal tableName As String, ByVal column As String) As String
        Return QuoteName(tableName) & "." & QuoteName(column)
    End Function

    Private Shared Function QuoteName(ByVal name As String) As String
        Return "[" & name.Replace("]", "]]") & "]"
    End Function

End Class
