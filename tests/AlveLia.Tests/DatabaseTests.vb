Imports System.Xml

''' <summary>
''' Starts the SQL Server stand-in from stubs/ on a free port, with a database script of its own.
''' </summary>
Public Class StandIn
    Implements IDisposable

    Public ReadOnly Port As Integer
    Private ReadOnly mProcess As Process

    Public Sub New()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "AlveLiaStandIn")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "Shop.sql"),
          "CREATE TABLE Customers (Id INTEGER PRIMARY KEY, Name TEXT, City TEXT);" &
          "CREATE TABLE Orders (Id INTEGER PRIMARY KEY, CustomerId INTEGER REFERENCES Customers (Id), Total REAL);" &
          "INSERT INTO Customers VALUES (1, 'Ann', 'Porto'), (2, 'Bo', 'Oslo');" &
          "INSERT INTO Orders VALUES (10, 1, 5), (11, 1, 7), (12, 2, 9);")
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Port = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
        Dim startInfo As New ProcessStartInfo("dotnet", """" & RepositoryPath("stubs", "SqlServer", "bin", "Debug", "net10.0", "SqlServer.dll") & """ """ & folder & """ " & Port)
        startInfo.UseShellExecute = False
        startInfo.RedirectStandardOutput = True
        mProcess = Process.Start(startInfo)
        mProcess.StandardOutput.ReadLine() ' it says it is listening
    End Sub

    Public ReadOnly Property ServerName() As String
        Get
            Return "localhost," & Port
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        mProcess.Kill()
    End Sub
End Class

Public Class DatabaseTests
    Implements IClassFixture(Of StandIn)

    Private ReadOnly mStandIn As StandIn

    Public Sub New(ByVal standIn As StandIn)
        mStandIn = standIn
    End Sub

    <Fact>
    Public Sub Setup_Continue_ReadsStructureIntoFileAndOpensQueryForm()
        ' Setup reads ../SimplifyStructure.xslt, as from the program's output folder.
        Dim work As String = Path.Combine(Path.GetTempPath(), "AlveLiaSetup")
        Directory.CreateDirectory(Path.Combine(work, "bin"))
        File.Copy(RepositoryPath("src", "SimplifyStructure.xslt"), Path.Combine(work, "SimplifyStructure.xslt"), True)
        Dim startFolder As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = Path.Combine(work, "bin")
        Try
            Dim setup As New Setup()
            setup.Show()
            setup.txtServerName.Text = mStandIn.ServerName
            setup.txtDatabaseName.Text = "Shop"
            setup.txtXMLFileName.Text = "Shop.xml"
            WhenShown(Of QueryInterface)(
              Sub() setup.btnContinue.PerformClick(),
              Sub(form) Assert.Equal({"Customers", "Orders"}, form.cboMainTable.Items.Cast(Of String)()))
            ' The program ends with the query form.
            Assert.True(setup.IsDisposed)

            Assert.True(File.Exists("InterimMetadata.xml"))
            Dim relations As New XmlDocument()
            relations.Load("Shop.xml")
            Assert.Equal({"Id", "Name", "City"}, relations.SelectNodes("/Tables/Table[@Name='Customers']/Column").Cast(Of XmlElement)().Select(Function(c) c.GetAttribute("Name")))
            Dim key As XmlElement = CType(relations.SelectSingleNode("/Tables/Table[@Name='Customers']/ChildTable"), XmlElement)
            Assert.Equal("Orders Id CustomerId", key.GetAttribute("Name") & " " & key.GetAttribute("ParentColumn") & " " & key.GetAttribute("ChildColumn"))
            Assert.Null(relations.SelectSingleNode("/Tables/Table[@Name='Orders']/ChildTable"))
        Finally
            Environment.CurrentDirectory = startFolder
        End Try
    End Sub

    <Fact>
    Public Sub SQLText_Continue_ShowsEachResultSet()
        Singletons.ServerName = mStandIn.ServerName
        Singletons.DatabaseName = "Shop"
        Dim parameters As New BaseQuery.ParameterInfoCollection()
        parameters.Add(New BaseQuery.ParameterInfo("@Param1", "Porto"))
        Dim sql As String = "SELECT [Customers].[Name] FROM [Customers] WHERE [Customers].[City] = @Param1;" &
          "SELECT [Orders].* FROM [Customers] INNER JOIN [Orders] ON [Customers].[Id] = [Orders].[CustomerId] WHERE [Customers].[City] = @Param1;"
        WhenShown(Of SQLTextForm)(
          Sub() Call New SQLTextForm().Show(sql, parameters),
          Sub(sqlForm) WhenShown(Of ResultsForm)(
            Sub() sqlForm.btnContinue.PerformClick(),
            Sub(results)
                Dim data As Data.DataSet = CType(results.grdResults.DataSource, Data.DataSet)
                Assert.Equal(2, data.Tables.Count)
                Assert.Equal("Ann", data.Tables(0).Rows.Cast(Of Data.DataRow)().Single()("Name"))
                Assert.Equal({"10", "11"}, data.Tables(1).Rows.Cast(Of Data.DataRow)().Select(Function(r) CStr(r("Id"))))
            End Sub))
    End Sub

    <Fact>
    Public Sub UnknownDatabase_EndsInSqlClientError()
        Dim reader As New Metadata.SQLExtractMetaData(mStandIn.ServerName)
        Dim problem As Exception = Assert.Throws(Of Data.SqlClient.SqlException)(Function() reader.CreateMetaData("Nowhere"))
        Assert.Contains("Nowhere", problem.Message)
    End Sub

End Class
