' Fills Windows Forms controls from a metadata document whose Table elements carry Name attributes
' and contain Column elements at any depth. FillTreeView builds a two-level tree tagged with
' NodeType, FillTableCombo lists table names, and FillColumnCombo lists one table's column names;
' each clears its control first, so repeated calls replace the content.
Option Strict On
Imports System.Windows.Forms
Imports AlveLia.Utility

Public Class Support
    Public Const margin As Integer = 3

    Public Shared Sub FillTreeView(ByVal tvw As TreeView, ByVal xmlDoc As XML.XmlDocument)

        Dim xmlNodes As XML.XmlNodeList
        Dim xmlNodesTable As XML.XmlNodeList = xmlDoc.SelectNodes("//Table")
        Dim xmlNodeTable As XML.XmlNode
        Dim xmlNodeColumn As XML.XmlNode

        Dim nodeTables As TreeNode
        Dim nodeColumn As TreeNode
        Dim tableName As String

        tvw.Nodes.Clear()

        For Each xmlNodeTable In xmlNodesTable
            tableName = Tools.GetAttributeOrEmpty(xmlNodeTable, "Name")
            nodeTables = New TreeNode(tableName)
            ' Tags let handlers tell table nodes from column nodes.
            nodeTables.Tag = NodeType.Table
            tvw.Nodes.Add(nodeTables)

            ' Columns are found by a fresh query on the table's name, quoted through XPathLiteral,
            ' and the double slash takes them at any depth below the Table.
            xmlNodes = xmlDoc.SelectNodes("//Table[@Name=" & Tools.XPathLiteral(tableName) & "]//Column")
            For Each xmlNodeColumn In xmlNodes
                nodeColumn = New TreeNode(Tools.GetAttributeOrEmpty(xmlNodeColumn, "Name"))
                nodeColumn.Tag = NodeType.Column
                nodeTables.Nodes.Add(nodeColumn)
            Next
        Next

    End Sub

    Public Shared Sub FillTableCombo(ByVal cbo As ComboBox, ByVal xmlDoc As XML.XmlDocument)
        Dim xmlNodesTable As XML.XmlNodeList = xmlDoc.SelectNodes("//Table")
        Dim xmlNodeTable As XML.XmlNode
        cbo.Items.Clear()
        For Each xmlNodeTable In xmlNodesTable
            cbo.Items.Add(Tools.GetAttributeOrEmpty(xmlNodeTable, "Name"))
        Next
    End Sub

    Public Shared Sub FillColumnCombo(ByVal cbo As ComboBox, ByVal tableName As String, ByVal xmlDoc As XML.XmlDocument)
        ' An unknown table name matches nothing, leaving the combo empty.
        Dim xmlNodesColumn As XML.XmlNodeList = xmlDoc.SelectNodes("//Table[@Name=" & Tools.XPathLiteral(tableName) & "]//Column")
        Dim xmlColumn As XML.XmlNode
        cbo.Items.Clear()
         For Each xmlColumn In xmlNodesColumn
            cbo.Items.Add(Tools.GetAttributeOrEmpty(xmlColumn, "Name"))
         Next
    End Sub

End Class
