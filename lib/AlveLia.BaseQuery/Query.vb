' And and Equals come first: a filter row whose combo was never chosen reads as the zero value.
Public Enum Conjugation
    [And]
    [Or]
End Enum

Public Enum [Operator]
    Equals
    NotEquals
    GreaterThan
    LessThan
    [Like]
End Enum

Public Class DisplayColumn
    Public Table As String
    Public Column As String

    Public Sub New(ByVal table As String, ByVal column As String)
        Me.Table = table
        Me.Column = column
    End Sub
End Class

Public Class FilterItem
    Public Conjugation As Conjugation
    Public Table As String
    Public Column As String
    Public [Operator] As [Operator]
    Public Value As Object
End Class

Public Class Filter
    Public ReadOnly FilterItems As New List(Of FilterItem)()
End Class

''' <summary>
''' What the user chose: the main table, the columns to display, the filter rows and the child
''' tables, with the document that records the keys between the tables.
''' </summary>
Public Class Query
    Public ReadOnly XmlDoc As XmlDocument
    Public ReadOnly MainTable As String
    Public ReadOnly DisplayColumns As New List(Of DisplayColumn)()
    Public ReadOnly Filter As New Filter()
    Public ReadOnly Children As New List(Of String)()

    Public Sub New(ByVal xmlDoc As XmlDocument, ByVal mainTable As String)
        Me.XmlDoc = xmlDoc
        Me.MainTable = mainTable
    End Sub
End Class

Public Class ParameterInfo
    Public ReadOnly Name As String
    Public ReadOnly Value As Object

    Public Sub New(ByVal name As String, ByVal value As Object)
        Me.Name = name
        Me.Value = value
    End Sub
End Class

Public Class ParameterInfoCollection
    Inherits List(Of ParameterInfo)
End Class
