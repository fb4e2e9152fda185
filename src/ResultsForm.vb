Option Strict On

Imports AlveLia.BaseQuery
Public Class ResultsForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Runs the SQL with its parameters on the database and shows the result sets, a table per
    ''' statement. It then blocks until the dialog closes.
    ''' </summary>
    Public Overloads Sub Show(ByVal sqlString As String, ByVal parameterCollection As ParameterInfoCollection)
        Dim results As New DataSet()
        Using connection As New SqlConnection(Singletons.ConnectionString)
            Dim command As New SqlCommand(sqlString, connection)
            Dim parameter As ParameterInfo
            For Each parameter In parameterCollection
                command.Parameters.AddWithValue(parameter.Name, parameter.Value)
            Next
            Dim adapter As New SqlDataAdapter(command)
            adapter.Fill(results)
        End Using
        grdResults.DataSource = results
        ShowDialog()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
