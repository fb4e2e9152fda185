Option Strict On

Imports AlveLia.Utility
Public Class Setup

	''' <summary>
	''' Windows Forms needs a single-threaded apartment on the UI thread.
	''' </summary>
	<STAThread()> _
	Public Shared Sub Main()
		' Mono only prints an error that no handler catches, then quits; show it and offer to go on,
		' as .NET does.
		AddHandler Application.ThreadException, Sub(sender, e)
			If New ThreadExceptionDialog(e.Exception).ShowDialog() = DialogResult.Abort Then Application.Exit()
		End Sub
		Application.Run(New Setup)
	End Sub

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	Private Sub btnBuildRelations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

	End Sub

	Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
		' The metadata file must be written before the query form opens, since that form only
		' receives the file name.
		BuildXMLFile()

		Dim queryForm As New QueryInterface
		Me.Hide()
		queryForm.Show(XMLFileName)
		' The query form is modal; once it returns, closing Setup ends the program. When the SQL Text
		' window's Cancel has ended it with Application.Exit, Setup is gone already, and under Mono
		' the quit message of that call is lost with it, so the process ends here.
		If Me.IsDisposed Then
			Environment.Exit(0)
		End If
		Me.Close()
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		' Setup is not modal, so the button's DialogResult alone does not close it.
		Me.Close()
	End Sub

	Private Sub txtServerName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServerName.TextChanged, txtXMLFileName.TextChanged, txtDatabaseName.TextChanged
		EnableContinue()
	End Sub

    Private Sub Setup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EnableContinue()
    End Sub

    Private ReadOnly Property XMLFileName() As String
        Get
            Return txtXMLFileName.Text
        End Get
    End Property

	Private Sub EnableContinue()
		' Server and database names must be non-blank. The file name only needs to be non-empty,
		' so a name of spaces passes.
		btnContinue.Enabled = Not (txtServerName.Text.Trim.Length = 0 Or _
		  txtDatabaseName.Text.Trim.Length = 0 Or _
		  txtXMLFileName.Text.Length = 0)
	End Sub

	Private Sub BuildXMLFile()
		' Stored shared so the connection string elsewhere uses the same values.
		Singletons.ServerName = txtServerName.Text
		Singletons.DatabaseName = txtDatabaseName.Text

		Dim sEM As New AlveLia.Metadata.SQLExtractMetaData(Singletons.ServerName)
		Dim xmlDocument As System.Xml.XmlDocument = sEM.CreateMetaData(Singletons.DatabaseName)

		' Relative paths resolve against the current working directory.
		xmlDocument.Save("InterimMetadata.xml")

		XSLTSupport.GenerateViaXSLT("../SimplifyStructure.xslt", _
		  xmlDocument, txtXMLFileName.Text)

	End Sub
End Class
