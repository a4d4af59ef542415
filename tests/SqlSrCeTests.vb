Imports System.IO
Imports SqlSrCe

Public Class SqlSrCeTests
    Private ReadOnly dbFile As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(Form1).Assembly.CodeBase).LocalPath), "pwd.sdf")
    Private ReadOnly form As New Form1

    ' Starts the program as on its first run, where pwd.sdf is not there yet.
    Private Function Start() As Driver
        File.Delete(dbFile)
        Return New Driver(form)
    End Function

    Private Sub Add(ByVal shipID As String, ByVal pwd As String)
        form.txtShipID.Text = shipID
        form.txtPwd.Text = pwd
        form.Button1.PerformClick()
    End Sub

    Private Function Query() As String()
        form.Button2.PerformClick()
        Return CType(form.DGrid1.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(row) $"{row("ShipID")}/{row("Pwd")}").ToArray()
    End Function

    <Fact>
    Public Sub StartCentresTheWindowCreatesTheDatabaseAndConnects()
        Using user As Driver = Start()
            Assert.Equal(CInt((Screen.PrimaryScreen.Bounds.Width - form.Width) / 2), form.Left)
            Assert.Equal({"Database file not exist"}, user.Messages)
            Assert.True(File.Exists(dbFile))
            Assert.Empty(Query())
            Assert.Equal("0", form.lblDbcount.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AddThenQueryShowsTheRowsAndTheirCount()
        Using user As Driver = Start()
            Add("CT1_003000", "12345678")
            Add("CT1_003001", "87654321")
            Assert.Equal({"CT1_003000/12345678", "CT1_003001/87654321"}, Query())
            Assert.Equal("2", form.lblDbcount.Text)
            Assert.Equal({"Database file not exist", "新增成功!!", "新增成功!!"}, user.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AddRefusesARepeatedOrTooLongShipID()
        Using user As Driver = Start()
            Add("CT1_003000", "12345678")
            Add("CT1_003000", "other")
            Add(New String("X"c, 21), "12345678")
            Assert.Equal({"CT1_003000/12345678"}, Query())
            Assert.Equal({"Database file not exist", "新增成功!!", "新增失敗:船名需為唯一", "新增失敗:船名需為唯一"}, user.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub CreatOnTheExistingFileShowsItsErrorAndKeepsTheRows()
        Using user As Driver = Start()
            Add("CT1_003000", "12345678")
            form.Button3.PerformClick()
            Assert.StartsWith("Creat Database Error : ", user.Messages.Last())
            Assert.Equal({"CT1_003000/12345678"}, Query())
        End Using
    End Sub

    <Fact>
    Public Sub AddWithoutAConnectionSaysSo()
        File.Delete(dbFile)
        Directory.CreateDirectory(dbFile)   ' a folder in its place: the file can be neither made nor opened
        Try
            Using user As New Driver(form)
                Add("CT1_003000", "12345678")
                Assert.Equal("資料庫未連線!!", user.Messages.Last())
            End Using
        Finally
            Directory.Delete(dbFile)
        End Try
    End Sub
End Class
