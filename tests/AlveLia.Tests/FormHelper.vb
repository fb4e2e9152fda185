' The forms run under one message loop at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module FormHelper

    ''' <summary>
    ''' Runs start, which shows a modal form of type T; once that form is visible, runs check on it
    ''' and closes it. A failure inside check is thrown after start returns.
    ''' </summary>
    Public Sub WhenShown(Of T As Form)(ByVal start As Action, ByVal check As Action(Of T))
        Dim failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Dim checked As Boolean = False
        Dim timer As New Timer()
        timer.Interval = 50
        AddHandler timer.Tick, Sub()
                                   Dim shown As T = Nothing
                                   For Each form As Form In Application.OpenForms
                                       If TypeOf form Is T AndAlso form.Visible Then shown = CType(form, T)
                                   Next
                                   If shown Is Nothing Then Exit Sub
                                   timer.Stop()
                                   Try
                                       check(shown)
                                   Catch ex As Exception
                                       failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                                   End Try
                                   checked = True
                                   If Not shown.IsDisposed Then shown.Close()
                               End Sub
        timer.Start()
        start()
        timer.Dispose()
        If failure IsNot Nothing Then failure.Throw()
        Assert.True(checked, GetType(T).Name & " was not shown")
    End Sub

    ''' <summary>
    ''' The checkout's folder that holds src/.
    ''' </summary>
    Public Function RepositoryPath(ByVal ParamArray parts As String()) As String
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(folder, "src"))
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Return Path.Combine(folder, Path.Combine(parts))
    End Function

    ''' <summary>
    ''' The query form's file: Orders and Customers joined by a key, and Notes with no key.
    ''' </summary>
    Public Function WriteRelationsFile() As String
        Dim fileName As String = Path.Combine(Path.GetTempPath(), "AlveLiaRelations.xml")
        File.WriteAllText(fileName, RelationsXml)
        Return fileName
    End Function

    Public Const RelationsXml As String =
      "<Tables>" &
      "<Table Name='Customers'><Column Name='Id'/><Column Name='Name'/><Column Name='City'/>" &
      "<ChildTable Name='Orders' ParentColumn='Id' ChildColumn='CustomerId'/></Table>" &
      "<Table Name='Orders'><Column Name='Id'/><Column Name='CustomerId'/><Column Name='Total'/></Table>" &
      "<Table Name='Notes'><Column Name='Text'/></Table>" &
      "</Tables>"

End Module
