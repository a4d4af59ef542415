' A Windows form that keeps ShipID/Pwd pairs in a password-protected SQL Server CE file, pwd.sdf,
' stored next to the running assembly. On load it creates the file and its Password table when
' missing, then opens one connection, held in sqlCeConn, which the insert and list buttons share.
' Button1 inserts the two text box values as a row, Button2 copies every row into a DataTable
' shown in the grid with a count, and Button3 runs creation again. Both data handlers depend on
' the load step having assigned sqlCeConn.
Imports System
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SqlServerCe
Imports System.Reflection   '使用 Application 要用到的 Library
Imports System.IO   '檢查資料夾或檔案是否存在要用到的 Library

Partial Public Class Form1

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form1)
    End Sub

    Private sqlCeConn As SqlCeConnection    '宣告 SQL Server CE Connection
    Private connectStr As String            '宣告連線字串
    ''' <summary>
    ''' CodeBase is a file URI, so it goes through Uri.LocalPath to become a plain filesystem path
    ''' before its directory is joined with pwd.sdf.
    ''' </summary>
    Private dbPath As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase).LocalPath), "pwd.sdf")    '宣告資料庫路徑

#Region "資料庫開啟/連線/新增=================================================="
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '把Form放置在螢幕中央
        Me.Left = CInt((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2)
        ' With a 1920-pixel-wide screen and an 800-pixel form, Left becomes (1920 - 800) / 2 =
        ' 560.
        Me.Top = CInt((Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2)

        '檢查資料庫是否存在
        If File.Exists(dbPath) = False Then
            MessageBox.Show("Database file not exist")
            '資料庫不存在則創立資料庫
            CreatSqlCeDb(dbPath, "YOUR_DB_PASSWORD")
        End If
        '連線資料庫
        ConnectSqlCeDB(dbPath, "YOUR_DB_PASSWORD")
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' There is no existence check here, so when pwd.sdf already exists CreateDatabase throws
        ' and the catch shows the message.
        CreatSqlCeDb(dbPath, "YOUR_DB_PASSWORD")
    End Sub
    Public Sub CreatSqlCeDb(ByVal pathStr As String, ByVal pwdStr As String)
        '創立資料庫副程式(資料庫路徑, 資料庫密碼)
        Try
            '宣告連線字串
            Dim ConnectionString As String = "Data Source=" + pathStr + ";Password=" + pwdStr

            '建立資料庫及連線
            Dim sqlCeEng As New SqlCeEngine(ConnectionString)
            sqlCeEng.CreateDatabase()
            ' This local connection shadows the sqlCeConn field, so the shared connection is
            ' neither opened nor changed by creation.
            Dim sqlCeConn As New SqlCeConnection
            sqlCeConn.ConnectionString = ConnectionString
            sqlCeConn.Open()

            '創立資料表
            Dim sqlCeCmd As New SqlCeCommand
            ' The primary key makes the database reject a second row with the same ShipID, and
            ' both values are limited to 20 characters.
            Dim CmdText As String = "CREATE TABLE Password(ShipID nvarchar(20) PRIMARY KEY, Pwd nvarchar(20) not null)"
            sqlCeCmd.Connection = sqlCeConn
            sqlCeCmd.CommandText = CmdText
            sqlCeCmd.ExecuteNonQuery()
            sqlCeConn.Close()

        Catch ex As Exception   '例外處理
            MessageBox.Show("Creat Database Error : " + ex.Message)
        End Try
    End Sub

    Public Sub ConnectSqlCeDB(ByVal pathStr As String, ByVal Password As String)
        '連線資料庫副程式(資料庫路徑, 資料庫密碼)
        Try
            '宣告連線字串(font global)
            connectStr = "Data Source=" + pathStr + ";Password=" + Password
            '宣告SQL Server CE Connection之連線內容(font global)
            sqlCeConn = New SqlCeConnection(connectStr)
            '連線資料庫
            sqlCeConn.Open()
        Catch ex As Exception   '例外處理
            MessageBox.Show("Connection Database Error : " + ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim sqlCeCmd As New SqlCeCommand    '宣告Command

        '宣告"讀取所有資料"的CmdText
        Dim CmdText As String = "select * from Password"
        Dim dataReader As SqlCeDataReader       '宣告SQL Server CE Data Reader(讀資料庫)
        Dim dataTable As DataTable              '宣告Data Table(資料表)
        Dim dataRow As DataRow                  '宣告Data Row(資料表行)
        Dim count As Integer = 0                '計算資料比數

        Try
            sqlCeCmd.Connection = sqlCeConn         '設定連線
            sqlCeCmd.CommandText = CmdText          '設定欲執行得CmdText
            ' The command runs on the shared connection opened at load, so a failed connect makes
            ' this throw into the catch below.
            dataReader = sqlCeCmd.ExecuteReader()   '執行"讀取所有資料"的CmdText

            '創立新Table
            dataTable = New DataTable("Password")
            dataTable.Columns.Add("ShipID", GetType(String))
            dataTable.Columns.Add("Pwd", GetType(String))
            Do While dataReader.Read()
                dataRow = dataTable.NewRow() '創立新行
                dataRow("ShipID") = dataReader("ShipID")
                dataRow("Pwd") = dataReader("Pwd")
                dataTable.Rows.Add(dataRow) '新增列
                ' count always equals the number of rows added, for example three stored rows make
                ' the label show 3.
                count = count + 1
            Loop
            dataReader.Close()
            DGrid1.DataSource = dataTable
            lblDbcount.Text = CStr(count)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sqlCeCmd As New SqlCeCommand
        Dim sql_txt As String

        Try
            ' Only the Closed state is refused here; any other state lets the insert go ahead.
            If (sqlCeConn.State = ConnectionState.Closed) Then
                MessageBox.Show("資料庫未連線!!")
            Else
                sql_txt = "Insert Into Password (ShipID,Pwd) Values(@ShipID,@Pwd)"
                sqlCeCmd.Connection = sqlCeConn
                sqlCeCmd.CommandText = sql_txt
                ' Binding the text box values as parameters keeps quotes in the input from
                ' changing the SQL text.
                sqlCeCmd.Parameters.Add(New SqlCeParameter("@ShipID", txtShipID.Text))
                sqlCeCmd.Parameters.Add(New SqlCeParameter("@Pwd", txtPwd.Text))
                sqlCeCmd.ExecuteNonQuery()
                MessageBox.Show("新增成功!!")
            End If

        Catch ex As Exception
            ' Every exception reaches this message, including the primary-key violation from a
            ' repeated ShipID.
            MessageBox.Show("新增失敗:船名需為唯一")
        End Try
    End Sub

#End Region


End Class
