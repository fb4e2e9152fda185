''' <summary>
''' Holds a server and database name shared process-wide and joins them into an SQL Server
''' connection string with integrated Windows security; an unset name concatenates as empty text, so
''' set both, as Setup does, first.
''' </summary>
Public Class Singletons
    Private Shared mServerName As String
    Private Shared mDatabaseName As String

    Public Shared Property ServerName() As String
        Get
            Return mServerName
        End Get
        Set(ByVal Value As String)
            mServerName = Value
        End Set
    End Property

    Public Shared Property DatabaseName() As String
        Get
            Return mDatabaseName
        End Get
        Set(ByVal Value As String)
            mDatabaseName = Value
        End Set
    End Property

	Public Shared ReadOnly Property ConnectionString() As String
		Get
			Return "packet size=4096;integrated security=SSPI;data source=" & _
			  ServerName & ";persist security info=False;initial catalog=" & _
			  DatabaseName & ";"
		End Get
	End Property

End Class
