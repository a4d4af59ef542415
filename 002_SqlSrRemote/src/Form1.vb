Imports System.Data.SqlClient
Partial Public Class Form1

    ''' <summary>
    ''' Holds the connection opened by Button1_Click, which uses it only to list database names.
    ''' Button2_Click closes it after each table display; every other handler opens its own
    ''' connection.
    ''' </summary>
    Dim connRemote As SqlClient.SqlConnection      '遠端ADOConnection 物件

    Public Sub New()
        MyBase.New()

        '此為 Windows Form 設計工具所需要。
        InitializeComponent()

    End Sub

    Public Shared Sub Main()
        ' Runs the Windows message loop on a new Form1 until that form closes.
        System.Windows.Forms.Application.Run(New Form1())
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Centres the form on the primary screen. For example, a 1920-pixel-wide screen and an
        ' 800-pixel-wide form give Left = (1920 - 800) / 2 = 560. The same arithmetic is applied
        ' to the height on the next line.
        Me.Left = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
        Me.Top = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
    End Sub

    ''' <summary>
    ''' Builds a connection string from the server, user and password boxes with no database key, so
    ''' the login's default database is used. It then fills comboBox1 with every database name on
    ''' the server. The other handlers read the chosen name from comboBox1.Text.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim connectString As String = ""
        Dim da As SqlClient.SqlDataAdapter = Nothing    '遠端ADO Adapter 物件
        Dim cmd As String
        Dim ds As DataSet
        Dim dt As DataTable
        Try
            connectString += "server=" + DataSource.Text + ";"
            connectString += "User Id=" + UserID.Text + ";"
            connectString += "Password=" + pwd.Text + ";"

            ' Closes any connection left open by an earlier click before the field is replaced
            ' with a new one.
            If connRemote IsNot Nothing Then connRemote.Close()
            connRemote = New SqlClient.SqlConnection(connectString)
            connRemote.Open()
        Catch ex As Exception
            MessageBox.Show("Connect Database Error : " + ex.Message)
            Return
        End Try

        MessageBox.Show("Connect to Remote DB successfully")

        ' The system catalogue view returns one column, name, so the nested loop below adds
        ' exactly one item per database. For example, four databases give four combo entries.
        cmd = "select name from master.dbo.sysdatabases"
        ' The connection is already open, so Fill runs on it directly.
        da = New SqlClient.SqlDataAdapter(cmd, connRemote)
        ds = New DataSet
        da.Fill(ds, "dbName")
        dt = ds.Tables("dbName")
        comboBox1.Items.Clear()
        For Each row As DataRow In dt.Rows
            For Each column As DataColumn In dt.Columns
                comboBox1.Items.Add(row(column).ToString)
            Next
        Next
        ' Selects the first name so comboBox1.Text is never blank after a listing. This line is
        ' outside the Try, so a query that returns no rows raises an exception here.
        comboBox1.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Shows every row of the table named in TextBox1 in the grid, with the row count in
    ''' lblDbcount. It uses its own connection, scoped to the database chosen in comboBox1. The
    ''' insert, delete and update handlers call it to refresh the view after they change data.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try

            Dim myda As SqlClient.SqlDataAdapter
            Dim myds As DataSet

            Dim connectStr As String
            connectStr += "server=" + DataSource.Text + ";"
            connectStr += "User Id=" + UserID.Text + ";"
            connectStr += "Password=" + pwd.Text + ";"
            connectStr += "database=" + comboBox1.Text + ";"
            ' Using disposes the connection even when Open or Fill throws, so a failed query
            ' leaves no connection open.
            Using connTest As New SqlClient.SqlConnection(connectStr)
                connTest.Open()

                ' The table name is pasted in as typed. For example, TextBox1 = "Orders" gives "
                ' Select * from Orders".
                Dim SQL As String = " Select * from " + TextBox1.Text
                myda = New SqlClient.SqlDataAdapter(SQL, connTest)
                myds = New DataSet
                myda.Fill(myds, "1a")


                ' Binding the DataTable itself lets the grid build its columns from whatever the
                ' query returned.
                DGrid1.DataSource = myds.Tables("1a")
                lblDbcount.Text = CStr(myds.Tables("1a").Rows.Count)

                connTest.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Runs whether or not the query succeeded. It also runs when another handler calls this
        ' method to refresh, so the listing connection never stays open past a table display.
        If connRemote IsNot Nothing Then
            connRemote.Close()
        End If

    End Sub

    Private Sub comboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBox1.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Works like Button2_Click but appends a WHERE condition. For example, TxBdataname = "Id = 5"
    ''' gives " Select * from Orders where Id = 5". This handler does not touch connRemote.
    ''' </summary>
    Private Sub BtnDataname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDataname.Click

        Dim myda As SqlClient.SqlDataAdapter
        Dim myds As DataSet
        Dim connectStr As String
        connectStr += "server=" + DataSource.Text + ";"
        connectStr += "User Id=" + UserID.Text + ";"
        connectStr += "Password=" + pwd.Text + ";"
        connectStr += "database=" + comboBox1.Text + ";"
        Try
            Using connTest As New SqlClient.SqlConnection(connectStr)
                connTest.Open()

                Dim SQL As String = " Select * from " + TextBox1.Text + " where " + TxBdataname.Text
                myda = New SqlClient.SqlDataAdapter(SQL, connTest)
                myds = New DataSet
                myda.Fill(myds, "1a")


                DGrid1.DataSource = myds.Tables("1a")
                lblDbcount.Text = CStr(myds.Tables("1a").Rows.Count)

                connTest.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub BtnAddData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnInsertData.Click
        Try
            Dim cmdSQL As SqlClient.SqlCommand
            Dim connectStr As String
            connectStr += "server=" + DataSource.Text + ";"
            connectStr += "User Id=" + UserID.Text + ";"
            connectStr += "Password=" + pwd.Text + ";"
            connectStr += "database=" + comboBox1.Text + ";"
            Using connTest As New SqlClient.SqlConnection(connectStr)
                connTest.Open()

                ' TxBaddData must supply the parenthesised value list itself. For example, "(1,
                ' 'A')" gives "Insert Into Orders Values (1, 'A')".
                Dim SQL As String = "Insert Into " + TextBox1.Text + " Values " + TxBaddData.Text
                cmdSQL = New SqlClient.SqlCommand(SQL, connTest)
                cmdSQL.ExecuteNonQuery()

                connTest.Close()
            End Using

            ' Reached only if the insert succeeded. It reloads the full table into the grid and,
            ' through Button2_Click, closes connRemote.
            Button2_Click(sender, e)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub BtnDeleteData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDeleteData.Click
        Dim cmdSQL As SqlClient.SqlCommand
        Dim connectStr As String
        connectStr += "server=" + DataSource.Text + ";"
        connectStr += "User Id=" + UserID.Text + ";"
        connectStr += "Password=" + pwd.Text + ";"
        connectStr += "database=" + comboBox1.Text + ";"
        Try
            Using connTest As New SqlClient.SqlConnection(connectStr)
                connTest.Open()

                ' TxBdeleteData supplies the condition without the WHERE keyword. For example, "Id
                ' = 5" gives "delete from Orders where Id = 5".
                Dim SQL As String = "delete from " + TextBox1.Text + " where " + TxBdeleteData.Text
                cmdSQL = New SqlClient.SqlCommand(SQL, connTest)
                cmdSQL.ExecuteNonQuery()

                connTest.Close()
            End Using

            ' Refreshes the grid only after a successful delete. A failure jumps straight to the
            ' message box.
            Button2_Click(sender, e)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub BtnChangeData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdateData.Click
        Dim cmdSQL As SqlClient.SqlCommand
        Dim connectStr As String
        connectStr += "server=" + DataSource.Text + ";"
        connectStr += "User Id=" + UserID.Text + ";"
        connectStr += "Password=" + pwd.Text + ";"
        connectStr += "database=" + comboBox1.Text + ";"
        Try
            Using connTest As New SqlClient.SqlConnection(connectStr)
                connTest.Open()
                ' TxBchangeData holds everything after SET, including any WHERE clause. For
                ' example, "Name = 'B' where Id = 1" changes one row, while "Name = 'B'" alone
                ' changes every row in the table.
                Dim SQL As String = "Update " + TextBox1.Text + " set " + TxBchangeData.Text
                cmdSQL = New SqlClient.SqlCommand(SQL, connTest)
                cmdSQL.ExecuteNonQuery()

                connTest.Close()
            End Using
            ' Refreshes the grid so the changed values are shown.
            Button2_Click(sender, e)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Private Sub BtnCreateTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCreateTable.Click
        Dim connectStr As String
        connectStr += "server=" + DataSource.Text + ";"
        connectStr += "User Id=" + UserID.Text + ";"
        connectStr += "Password=" + pwd.Text + ";"
        connectStr += "database=" + comboBox1.Text + ";"

        Try
            Using connTest As New SqlClient.SqlConnection(connectStr)
                connTest.Open()

                ' TxbID holds the column definitions placed inside the parentheses. For example,
                ' "Id int, Name nvarchar(50)" gives "CREATE TABLE Orders(Id int, Name
                ' nvarchar(50))".
                Dim SQL As String = "CREATE TABLE " + TextBox1.Text + "(" + TxbID.Text + ")"
                Dim cmdSQL As New SqlClient.SqlCommand(SQL, connTest)
                cmdSQL.ExecuteNonQuery()

                connTest.Close()
            End Using
            ' Shown only when CREATE TABLE ran without an exception.
            MessageBox.Show("create table success!")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub BtnCreateDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCreateDatabase.Click
        Try
            Dim cmdSQL As SqlClient.SqlCommand
            Dim connectStr As String = ""
            connectStr += "server=" + DataSource.Text + ";"
            connectStr += "User Id=" + UserID.Text + ";"
            connectStr += "Password=" + pwd.Text + ";"
            ' The connection string still names the database chosen in comboBox1, so Open fails if
            ' that database cannot be reached, even though CREATE DATABASE itself does not use it.
            connectStr += "database=" + comboBox1.Text + ";"
            Using connTest As New SqlClient.SqlConnection(connectStr)
                connTest.Open()


                ' TxbDatabaseName is used as the whole new name. The new database appears in
                ' comboBox1 only after Button1 lists the names again.
                Dim SQL As String = "CREATE DATABASE " + TxbDatabaseName.Text
                cmdSQL = New SqlClient.SqlCommand(SQL, connTest)
                cmdSQL.ExecuteNonQuery()

                connTest.Close()
            End Using
            MessageBox.Show("database create success!")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Drops the table named in TextBox1 from the database chosen in comboBox1. It does not refresh
    ''' the grid, so the grid keeps any rows it was already showing.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            Dim cmdSQL As SqlClient.SqlCommand
            Dim connectStr As String = ""
            connectStr += "server=" + DataSource.Text + ";"
            connectStr += "User Id=" + UserID.Text + ";"
            connectStr += "Password=" + pwd.Text + ";"
            connectStr += "database=" + comboBox1.Text + ";"
            Using connTest As New SqlClient.SqlConnection(connectStr)
                connTest.Open()
                ' For example, TextBox1 = "Orders" gives "DROP TABLE Orders", which removes the
                ' table's definition and all of its rows.
                Dim SQL As String = "DROP TABLE " + TextBox1.Text
                cmdSQL = New SqlClient.SqlCommand(SQL, connTest)
                cmdSQL.ExecuteNonQuery()

                connTest.Close()
            End Using
            MessageBox.Show("database delete success!")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
End Class
