Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports SqlSrRemote

' The SQL Server stand-in from stubs/, on a free loopback port and a new data folder.
Public Class Server
    Implements IDisposable

    Public ReadOnly Port As Integer = FreePort()
    Private ReadOnly process As Process

    Public Sub New()
        Dim exe As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(Server).Assembly.CodeBase).LocalPath), "SqlServer.exe")
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        process = Process.Start(New ProcessStartInfo("mono", $"""{exe}"" {Port} ""{folder}""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        process.StandardOutput.ReadLine()   ' its line once it listens
    End Sub

    Public Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        process.Kill()
    End Sub
End Class

Public Class SqlSrRemoteTests
    Implements IClassFixture(Of Server)

    Private ReadOnly form As New Form1
    Private ReadOnly user As New Driver(form)
    Private ReadOnly source As String
    Private ReadOnly port As Integer

    Public Sub New(ByVal server As Server)
        port = server.Port
        source = $"127.0.0.1\SQLEXPRESS,{port}"
    End Sub

    ' The connections to the stand-in that are still open once SqlClient has let go of its idle ones.
    Private Function OpenConnections() As Integer
        SqlClient.SqlConnection.ClearAllPools()
        Return IPGlobalProperties.GetIPGlobalProperties().GetActiveTcpConnections().Count(Function(tcp) tcp.RemoteEndPoint.Port = port AndAlso tcp.State = TcpState.Established)
    End Function

    Private Sub Connect()
        form.Controls("DataSource").Text = source
        form.Button1.PerformClick()
    End Sub

    Private Function DataBases() As String()
        Return CType(form.Controls("comboBox1"), ComboBox).Items.Cast(Of String)().ToArray()
    End Function

    Private Function Grid() As String()
        Return CType(form.DGrid1.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(row) String.Join("/", row.ItemArray)).ToArray()
    End Function

    <Fact>
    Public Sub StartCentresTheWindowAndConnectListsMasterAndTheCreatedDataBase()
        Using user
            Assert.Equal(CInt((Screen.PrimaryScreen.Bounds.Width - form.Width) / 2), form.Left)
            Dim open As Integer = OpenConnections()
            form.Controls("DataSource").Text = source
            form.TxbDatabaseName.Text = "shipdb"
            form.BtnCreateDatabase.PerformClick()
            Assert.Equal(open, OpenConnections())
            Connect()
            Assert.Equal({"database create success!", "Connect to Remote DB successfully"}, user.Messages)
            Assert.Equal({"master", "shipdb"}, DataBases().OrderBy(Function(name) name))
            form.BtnCreateDatabase.PerformClick()
            Assert.Contains("'shipdb' already exists", user.Messages.Last())
        End Using
    End Sub

    <Fact>
    Public Sub ConnectWhereNoServerListensSaysSoAndListsNothing()
        Using user
            form.Controls("DataSource").Text = $"127.0.0.1\SQLEXPRESS,{Server.FreePort()}"
            form.Button1.PerformClick()
            Assert.StartsWith("Connect Database Error : ", user.Messages.Single())
            Assert.Empty(DataBases())
        End Using
    End Sub

    <Fact>
    Public Sub TableJobsRunTheirStatementsAndShowTheTable()
        Using user
            Dim open As Integer = OpenConnections()
            Connect()
            form.Controls("comboBox1").Text = "master"
            form.TextBox1.Text = "ships"
            form.BtnCreateTable.PerformClick()
            Assert.Equal("create table success!", user.Messages.Last())
            Assert.Equal(open + 1, OpenConnections())   ' connect's own stays open until show
            form.TxBaddData.Text = "(1,900)"
            form.BtnInsertData.PerformClick()
            form.TxBaddData.Text = "(2,800)"
            form.BtnInsertData.PerformClick()
            Assert.Equal({"1/900", "2/800"}, Grid())
            form.BtnDataname.PerformClick()
            Assert.Equal({"1/900"}, Grid())
            Assert.Equal("1", form.lblDbcount.Text)
            form.Button2.PerformClick()
            Assert.Equal("2", form.lblDbcount.Text)
            form.BtnUpdateData.PerformClick()
            Assert.Equal({"1/555", "2/800"}, Grid())
            form.TxBdeleteData.Text = " id= 2"
            form.BtnDeleteData.PerformClick()
            Assert.Equal({"1/555"}, Grid())
            form.Button3.PerformClick()
            Assert.Equal("database delete success!", user.Messages.Last())
            Assert.Equal(open, OpenConnections())
            For Each job As Button In {form.Button2, form.BtnDataname, form.BtnDeleteData, form.BtnUpdateData}
                job.PerformClick()
            Next
            Assert.Equal(4, user.Messages.Where(Function(message) message.Contains("no such table: ships")).Count())
            Assert.Equal(open, OpenConnections())
        End Using
    End Sub
End Class
