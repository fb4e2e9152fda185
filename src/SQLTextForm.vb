' Shows an SQL string and its parameters modally; Show stores them before blocking in ShowDialog,
' so Continue can hand the same string and collection to ResultsForm, while Back hides the window
' to return from Show and Cancel ends the application.
Option Strict On

Imports System.ComponentModel
Imports AlveLia.BaseQuery
Public Class SQLTextForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private mSQLString As String
    Private mParameterCollection As ParameterInfoCollection
    Public Overloads Sub Show(ByVal sqlString As String, ByVal parameterCollection As ParameterInfoCollection)
        ' Only the display is split: "a;b" shows as "a;" then a blank line then "b", while the
        ' unaltered string is kept below.
        txtSQLString.Text = sqlString.Replace(";", ";" & vbCrLf & vbCrLf)
        lstParams.Items.Clear()
        Dim parameter As ParameterInfo
        For Each parameter In parameterCollection
            lstParams.Items.Add(parameter.Name & vbTab & parameter.Value.ToString())
        Next

        mSQLString = sqlString
        mParameterCollection = parameterCollection
        ShowDialog()
    End Sub
    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Dim frm As New ResultsForm
        frm.Show(mSQLString, mParameterCollection)
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Application.Exit()
    End Sub
End Class
