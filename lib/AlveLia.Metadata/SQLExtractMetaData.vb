''' <summary>
''' Reads the base tables, their columns and the foreign keys of a SQL Server database.
''' </summary>
Public Class SQLExtractMetaData
    Private mServerName As String

    ' Table names, columns in column order, then one row per foreign-key column pair, the parent
    ' (referenced) side matched to the child side by ORDINAL_POSITION.
    Private Const MetadataSQL As String = _
      "SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = @TableType ORDER BY TABLE_NAME;" & _
      "SELECT TABLE_NAME, COLUMN_NAME FROM INFORMATION_SCHEMA.COLUMNS ORDER BY TABLE_NAME, ORDINAL_POSITION;" & _
      "SELECT parent.TABLE_NAME AS ParentTable, parent.COLUMN_NAME AS ParentColumn, " & _
      "child.TABLE_NAME AS ChildTable, child.COLUMN_NAME AS ChildColumn " & _
      "FROM INFORMATION_SCHEMA.REFERENTIAL_CONSTRAINTS rc " & _
      "INNER JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE child ON child.CONSTRAINT_NAME = rc.CONSTRAINT_NAME " & _
      "INNER JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE parent ON parent.CONSTRAINT_NAME = rc.UNIQUE_CONSTRAINT_NAME " & _
      "AND parent.ORDINAL_POSITION = child.ORDINAL_POSITION " & _
      "ORDER BY parent.TABLE_NAME, child.TABLE_NAME, child.ORDINAL_POSITION;"

    Public Sub New(ByVal serverName As String)
        mServerName = serverName
    End Sub

    ''' <summary>
    ''' A Database element holding a Table element per table, each with its Column elements, and
    ''' a ForeignKey element per foreign-key column pair.
    ''' </summary>
    Public Function CreateMetaData(ByVal databaseName As String) As XmlDocument
        ' Windows integrated sign-in, in the same form as the program's connection string.
        Dim connectionString As String = "packet size=4096;integrated security=SSPI;data source=" & _
          mServerName & ";persist security info=False;initial catalog=" & databaseName & ";"
        Dim data As New DataSet()
        Using connection As New SqlConnection(connectionString)
            Dim command As New SqlCommand(MetadataSQL, connection)
            command.Parameters.AddWithValue("@TableType", "BASE TABLE")
            Dim adapter As New SqlDataAdapter(command)
            adapter.Fill(data)
        End Using

        Dim xmlDoc As New XmlDocument()
        Dim root As XmlElement = xmlDoc.CreateElement("Database")
        root.SetAttribute("Name", databaseName)
        xmlDoc.AppendChild(root)

        Dim tables As New Hashtable()
        Dim row As DataRow
        For Each row In data.Tables(0).Rows
            tables(row("TABLE_NAME")) = AddElement(root, "Table", "Name", row("TABLE_NAME"))
        Next
        For Each row In data.Tables(1).Rows
            ' COLUMNS also lists the columns of views, which have no Table element.
            If tables.ContainsKey(row("TABLE_NAME")) Then
                AddElement(CType(tables(row("TABLE_NAME")), XmlElement), "Column", "Name", row("COLUMN_NAME"))
            End If
        Next
        For Each row In data.Tables(2).Rows
            Dim foreignKey As XmlElement = AddElement(root, "ForeignKey", "ParentTable", row("ParentTable"))
            foreignKey.SetAttribute("ParentColumn", CStr(row("ParentColumn")))
            foreignKey.SetAttribute("ChildTable", CStr(row("ChildTable")))
            foreignKey.SetAttribute("ChildColumn", CStr(row("ChildColumn")))
        Next
        Return xmlDoc
    End Function

    Private Function AddElement(ByVal parent As XmlElement, ByVal name As String, ByVal attributeName As String, ByVal value As Object) As XmlElement
        Dim element As XmlElement = parent.OwnerDocument.CreateElement(name)
        element.SetAttribute(attributeName, CStr(value))
        parent.AppendChild(element)
        Return element
    End Function

End Class
