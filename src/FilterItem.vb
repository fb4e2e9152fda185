Imports System.Xml

Public Enum NodeType
    Table = 1
    Column = 2
End Enum

Partial Public Class FilterItemUserControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Leaves mXmlDoc as Nothing, and Load still passes it to FillTableCombo.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal xmlDoc As XmlDocument, ByVal showConjugation As Boolean)
        Me.New()
        Me.cboConjugate.Visible = showConjugation
        Me.cboConjugate.SelectedItem = "And"
        Me.cboOperator.SelectedItem = "Equals"
        Me.mXmlDoc = xmlDoc
    End Sub

    Public ReadOnly Property Conjugation() As BaseQuery.Conjugation
        Get
            If Me.cboConjugate.Text.Trim.Length Then
                ' The displayed text is parsed without reversing SpaceAtCaps, unlike Operator.
                Return [Enum].Parse(GetType(BaseQuery.Conjugation), Me.cboConjugate.Text)
            Else
                ' Nothing becomes the enum's zero value here.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property TableName() As String
        Get
            Return Me.cboTable.Text
        End Get
    End Property

    Public ReadOnly Property ColumnName() As String
        Get
            Return Me.cboColumn.Text
        End Get
    End Property

    Public ReadOnly Property [Operator]() As BaseQuery.Operator
        Get
            Dim val As String = Me.cboOperator.Text
            Dim op As String
            For Each op In [Enum].GetNames(GetType(BaseQuery.Operator))
                ' Display text came from SpaceAtCaps in AddItemsFromEnum, so each enum name
                ' goes through the same transform before comparing; both places must stay in
                ' step.
                If Utility.Tools.SpaceAtCaps(op) = val Then
                    Return [Enum].Parse(GetType(BaseQuery.Operator), op)
                End If
            Next
        End Get
    End Property

    Public ReadOnly Property Value() As Object
        Get
            Return Me.txtValue.Text
        End Get
    End Property

    Private mXmlDoc As XmlDocument

    Private Sub FilterItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddItemsFromEnum(GetType(BaseQuery.Conjugation), Me.cboConjugate)
        AddItemsFromEnum(GetType(BaseQuery.Operator), Me.cboOperator)
        Support.FillTableCombo(Me.cboTable, Me.mXmlDoc)
    End Sub

    Private Sub AddItemsFromEnum(ByVal en As Type, ByVal cbo As ComboBox)
        Dim item As String
        For Each item In [Enum].GetNames(en)
            cbo.Items.Add(Utility.Tools.SpaceAtCaps(item))
        Next
    End Sub

    ''' <summary>
    ''' The column list depends on the chosen table, so it is refilled on every table change.
    ''' </summary>
    Private Sub cboTable_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTable.SelectedValueChanged
        Support.FillColumnCombo(Me.cboColumn, Me.cboTable.Text, Me.mXmlDoc)
    End Sub

    Private Sub FilterItem_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout
        ' Five equal columns with 3-pixel gaps: at Width 448, 448 \ 5 - 3 = 86, giving lefts
        ' 1, 90, 179, 268, 357.
        Dim width As Integer = Me.Width \ 5 - Support.margin
        Me.cboConjugate.Left = 1
        Me.cboConjugate.Width = width
        Me.cboTable.Left = Me.cboConjugate.Right + Support.margin
        Me.cboTable.Width = width
        Me.cboColumn.Left = Me.cboTable.Right + Support.margin
        Me.cboColumn.Width = width
        Me.cboOperator.Left = Me.cboColumn.Right + Support.margin
        Me.cboOperator.Width = width
        Me.txtValue.Left = Me.cboOperator.Right + Support.margin
        Me.txtValue.Width = width
    End Sub
End Class
