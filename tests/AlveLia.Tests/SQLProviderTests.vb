Imports AlveLia.BaseQuery

Public Class SQLProviderTests

    Private Function Build(ByVal query As Query, ByVal provider As SQLProvider) As String
        Dim sqlText As New Text.StringBuilder()
        provider.BuildQueryString(sqlText, query)
        Return sqlText.ToString()
    End Function

    Private Function NewQuery(ByVal mainTable As String) As Query
        Dim xmlDoc As New Xml.XmlDocument()
        xmlDoc.LoadXml(RelationsXml)
        Return New Query(xmlDoc, mainTable)
    End Function

    Private Function NewFilterItem(ByVal conjugation As Conjugation, ByVal table As String, ByVal column As String, ByVal op As [Operator], ByVal value As String) As FilterItem
        Dim item As New FilterItem()
        item.Conjugation = conjugation
        item.Table = table
        item.Column = column
        item.Operator = op
        item.Value = value
        Return item
    End Function

    <Fact>
    Public Sub NoColumnsOrFilter_SelectsMainTableAndEachChild()
        Dim query As Query = NewQuery("Customers")
        query.Children.Add("Orders")
        Dim provider As New SQLProvider()
        Assert.Equal("SELECT [Customers].* FROM [Customers];" &
          "SELECT [Orders].* FROM [Customers] INNER JOIN [Orders] ON [Customers].[Id] = [Orders].[CustomerId];",
          Build(query, provider))
        Assert.Empty(provider.ParameterInfoCollection)
    End Sub

    <Fact>
    Public Sub FilterRows_JoinParentTableAndNumberParameters()
        Dim query As Query = NewQuery("Orders")
        query.DisplayColumns.Add(New DisplayColumn("Orders", "Id"))
        query.DisplayColumns.Add(New DisplayColumn("Customers", "Name"))
        ' The first row's conjunction is not written.
        query.Filter.FilterItems.Add(NewFilterItem(Conjugation.Or, "Orders", "Total", [Operator].GreaterThan, "10"))
        query.Filter.FilterItems.Add(NewFilterItem(Conjugation.Or, "Customers", "City", [Operator].Like, "P%"))
        query.Filter.FilterItems.Add(NewFilterItem(Conjugation.And, "Orders", "Total", [Operator].LessThan, "99"))
        Dim provider As New SQLProvider()
        Assert.Equal("SELECT [Orders].[Id], [Customers].[Name] FROM [Orders] " &
          "INNER JOIN [Customers] ON [Customers].[Id] = [Orders].[CustomerId] " &
          "WHERE [Orders].[Total] > @Param1 OR [Customers].[City] LIKE @Param2 AND [Orders].[Total] < @Param3;",
          Build(query, provider))
        Assert.Equal({"@Param1=10", "@Param2=P%", "@Param3=99"}, provider.ParameterInfoCollection.Select(Function(p) p.Name & "=" & CStr(p.Value)))
    End Sub

    <Fact>
    Public Sub TableWithoutKey_StopsWithErrorNamingBothTables()
        Dim query As Query = NewQuery("Customers")
        query.Filter.FilterItems.Add(NewFilterItem(Conjugation.And, "Notes", "Text", [Operator].Equals, "x"))
        Dim problem As ApplicationException = Assert.Throws(Of ApplicationException)(Function() Build(query, New SQLProvider()))
        Assert.Contains("[Notes]", problem.Message)
        Assert.Contains("[Customers]", problem.Message)
    End Sub

End Class
