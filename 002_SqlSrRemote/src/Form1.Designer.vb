Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '覆寫 Dispose 以清除元件清單。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents pwd As System.Windows.Forms.TextBox
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents UserID As System.Windows.Forms.TextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents DataSource As System.Windows.Forms.TextBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents comboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxBdataname As System.Windows.Forms.TextBox
    Friend WithEvents BtnDataname As System.Windows.Forms.Button
    Friend WithEvents BtnInsertData As System.Windows.Forms.Button
    Friend WithEvents BtnDeleteData As System.Windows.Forms.Button
    Friend WithEvents TxBaddData As System.Windows.Forms.TextBox
    Friend WithEvents TxBdeleteData As System.Windows.Forms.TextBox
    Friend WithEvents BtnUpdateData As System.Windows.Forms.Button
    Friend WithEvents TxBchangeData As System.Windows.Forms.TextBox
    Friend WithEvents BtnCreateTable As System.Windows.Forms.Button
    Friend WithEvents DataGridTextBoxColumn3 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn4 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn5 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents TxbID As System.Windows.Forms.TextBox
    Friend WithEvents BtnCreateDatabase As System.Windows.Forms.Button
    Friend WithEvents TxbDatabaseName As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents DGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents lblDbcount As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Label3 As System.Windows.Forms.Label

    '注意: 以下的程序為 Windows Form 設計工具所需要的
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button
        Me.DGrid1 = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn4 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn5 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Button2 = New System.Windows.Forms.Button
        Me.lblDbcount = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.pwd = New System.Windows.Forms.TextBox
        Me.label4 = New System.Windows.Forms.Label
        Me.UserID = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.DataSource = New System.Windows.Forms.TextBox
        Me.label2 = New System.Windows.Forms.Label
        Me.comboBox1 = New System.Windows.Forms.ComboBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxBdataname = New System.Windows.Forms.TextBox
        Me.BtnDataname = New System.Windows.Forms.Button
        Me.BtnInsertData = New System.Windows.Forms.Button
        Me.BtnDeleteData = New System.Windows.Forms.Button
        Me.TxBaddData = New System.Windows.Forms.TextBox
        Me.TxBdeleteData = New System.Windows.Forms.TextBox
        Me.BtnUpdateData = New System.Windows.Forms.Button
        Me.TxBchangeData = New System.Windows.Forms.TextBox
        Me.BtnCreateTable = New System.Windows.Forms.Button
        Me.TxbID = New System.Windows.Forms.TextBox
        Me.BtnCreateDatabase = New System.Windows.Forms.Button
        Me.TxbDatabaseName = New System.Windows.Forms.TextBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(285, 228)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(251, 32)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "connect"
        '
        'DGrid1
        '
        Me.DGrid1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.DGrid1.Location = New System.Drawing.Point(15, 192)
        Me.DGrid1.Name = "DGrid1"
        Me.DGrid1.Size = New System.Drawing.Size(264, 310)
        Me.DGrid1.TabIndex = 3
        Me.DGrid1.TableStyles.Add(Me.DataGridTableStyle1)
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn1)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn2)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn3)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn4)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn5)
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.Format = ""
        Me.DataGridTextBoxColumn1.FormatInfo = Nothing
        Me.DataGridTextBoxColumn1.MappingName = "ShipID"
        Me.DataGridTextBoxColumn1.Width = 100
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.Format = ""
        Me.DataGridTextBoxColumn2.FormatInfo = Nothing
        Me.DataGridTextBoxColumn2.MappingName = "Pwd"
        Me.DataGridTextBoxColumn2.Width = 100
        '
        'DataGridTextBoxColumn3
        '
        Me.DataGridTextBoxColumn3.Format = ""
        Me.DataGridTextBoxColumn3.FormatInfo = Nothing
        Me.DataGridTextBoxColumn3.MappingName = "1"
        '
        'DataGridTextBoxColumn4
        '
        Me.DataGridTextBoxColumn4.Format = ""
        Me.DataGridTextBoxColumn4.FormatInfo = Nothing
        Me.DataGridTextBoxColumn4.MappingName = "2"
        '
        'DataGridTextBoxColumn5
        '
        Me.DataGridTextBoxColumn5.Format = ""
        Me.DataGridTextBoxColumn5.FormatInfo = Nothing
        Me.DataGridTextBoxColumn5.MappingName = "3"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(285, 364)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(251, 28)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Show all data in data table"
        '
        'lblDbcount
        '
        Me.lblDbcount.Location = New System.Drawing.Point(107, 173)
        Me.lblDbcount.Name = "lblDbcount"
        Me.lblDbcount.Size = New System.Drawing.Size(80, 16)
        Me.lblDbcount.Text = "0"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 173)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.Text = "Number:"
        '
        'pwd
        '
        Me.pwd.Location = New System.Drawing.Point(107, 72)
        Me.pwd.Name = "pwd"
        Me.pwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.pwd.Size = New System.Drawing.Size(172, 23)
        Me.pwd.TabIndex = 14
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(26, 72)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(75, 20)
        Me.label4.Text = "password :"
        '
        'UserID
        '
        Me.UserID.Location = New System.Drawing.Point(107, 41)
        Me.UserID.Name = "UserID"
        Me.UserID.Size = New System.Drawing.Size(172, 23)
        Me.UserID.TabIndex = 13
        Me.UserID.Text = "sa"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(27, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 20)
        Me.Label1.Text = "User ID :"
        '
        'DataSource
        '
        Me.DataSource.Location = New System.Drawing.Point(107, 12)
        Me.DataSource.Name = "DataSource"
        Me.DataSource.Size = New System.Drawing.Size(172, 23)
        Me.DataSource.TabIndex = 12
        Me.DataSource.Text = "Target_IP\SQLEXPRESS,1433"
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(15, 12)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(90, 20)
        Me.label2.Text = "Data Source :"
        '
        'comboBox1
        '
        Me.comboBox1.Location = New System.Drawing.Point(107, 107)
        Me.comboBox1.Name = "comboBox1"
        Me.comboBox1.Size = New System.Drawing.Size(172, 23)
        Me.comboBox1.TabIndex = 18
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(107, 141)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(172, 23)
        Me.TextBox1.TabIndex = 24
        Me.TextBox1.Text = "a1"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(28, 140)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 20)
        Me.Label5.Text = "Data table:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(26, 107)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 20)
        Me.Label6.Text = "Data Base :"
        '
        'TxBdataname
        '
        Me.TxBdataname.Location = New System.Drawing.Point(413, 409)
        Me.TxBdataname.Name = "TxBdataname"
        Me.TxBdataname.Size = New System.Drawing.Size(123, 23)
        Me.TxBdataname.TabIndex = 33
        Me.TxBdataname.Text = " id= 1"
        '
        'BtnDataname
        '
        Me.BtnDataname.Location = New System.Drawing.Point(285, 400)
        Me.BtnDataname.Name = "BtnDataname"
        Me.BtnDataname.Size = New System.Drawing.Size(122, 32)
        Me.BtnDataname.TabIndex = 35
        Me.BtnDataname.Text = "find data name is "
        '
        'BtnInsertData
        '
        Me.BtnInsertData.Location = New System.Drawing.Point(285, 330)
        Me.BtnInsertData.Name = "BtnInsertData"
        Me.BtnInsertData.Size = New System.Drawing.Size(122, 28)
        Me.BtnInsertData.TabIndex = 36
        Me.BtnInsertData.Text = "Insert data"
        '
        'BtnDeleteData
        '
        Me.BtnDeleteData.Location = New System.Drawing.Point(285, 438)
        Me.BtnDeleteData.Name = "BtnDeleteData"
        Me.BtnDeleteData.Size = New System.Drawing.Size(122, 28)
        Me.BtnDeleteData.TabIndex = 37
        Me.BtnDeleteData.Text = "delete data"
        '
        'TxBaddData
        '
        Me.TxBaddData.Location = New System.Drawing.Point(413, 335)
        Me.TxBaddData.Name = "TxBaddData"
        Me.TxBaddData.Size = New System.Drawing.Size(123, 23)
        Me.TxBaddData.TabIndex = 38
        Me.TxBaddData.Text = "(6,900)"
        '
        'TxBdeleteData
        '
        Me.TxBdeleteData.Location = New System.Drawing.Point(413, 443)
        Me.TxBdeleteData.Name = "TxBdeleteData"
        Me.TxBdeleteData.Size = New System.Drawing.Size(123, 23)
        Me.TxBdeleteData.TabIndex = 39
        Me.TxBdeleteData.Text = " id= 6"
        '
        'BtnUpdateData
        '
        Me.BtnUpdateData.Location = New System.Drawing.Point(285, 472)
        Me.BtnUpdateData.Name = "BtnUpdateData"
        Me.BtnUpdateData.Size = New System.Drawing.Size(122, 28)
        Me.BtnUpdateData.TabIndex = 40
        Me.BtnUpdateData.Text = "Update data"
        '
        'TxBchangeData
        '
        Me.TxBchangeData.Location = New System.Drawing.Point(413, 477)
        Me.TxBchangeData.Name = "TxBchangeData"
        Me.TxBchangeData.Size = New System.Drawing.Size(123, 23)
        Me.TxBchangeData.TabIndex = 41
        Me.TxBchangeData.Text = "tel=555 where id=1"
        '
        'BtnCreateTable
        '
        Me.BtnCreateTable.Location = New System.Drawing.Point(285, 295)
        Me.BtnCreateTable.Name = "BtnCreateTable"
        Me.BtnCreateTable.Size = New System.Drawing.Size(122, 29)
        Me.BtnCreateTable.TabIndex = 42
        Me.BtnCreateTable.Text = "create table"
        '
        'TxbID
        '
        Me.TxbID.Location = New System.Drawing.Point(285, 266)
        Me.TxbID.Name = "TxbID"
        Me.TxbID.Size = New System.Drawing.Size(251, 23)
        Me.TxbID.TabIndex = 43
        Me.TxbID.Text = "ID nvarchar(50),tel nvarchar(50)"
        '
        'BtnCreateDatabase
        '
        Me.BtnCreateDatabase.Location = New System.Drawing.Point(285, 192)
        Me.BtnCreateDatabase.Name = "BtnCreateDatabase"
        Me.BtnCreateDatabase.Size = New System.Drawing.Size(122, 30)
        Me.BtnCreateDatabase.TabIndex = 51
        Me.BtnCreateDatabase.Text = "create data base"
        '
        'TxbDatabaseName
        '
        Me.TxbDatabaseName.Location = New System.Drawing.Point(413, 199)
        Me.TxbDatabaseName.Name = "TxbDatabaseName"
        Me.TxbDatabaseName.Size = New System.Drawing.Size(122, 23)
        Me.TxbDatabaseName.TabIndex = 52
        Me.TxbDatabaseName.Text = "testsql"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(414, 295)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(122, 29)
        Me.Button3.TabIndex = 54
        Me.Button3.Text = "Delete table"
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(542, 517)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.TxbDatabaseName)
        Me.Controls.Add(Me.BtnCreateDatabase)
        Me.Controls.Add(Me.TxbID)
        Me.Controls.Add(Me.BtnCreateTable)
        Me.Controls.Add(Me.TxBchangeData)
        Me.Controls.Add(Me.BtnUpdateData)
        Me.Controls.Add(Me.TxBdeleteData)
        Me.Controls.Add(Me.TxBaddData)
        Me.Controls.Add(Me.BtnDeleteData)
        Me.Controls.Add(Me.BtnInsertData)
        Me.Controls.Add(Me.BtnDataname)
        Me.Controls.Add(Me.TxBdataname)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.comboBox1)
        Me.Controls.Add(Me.pwd)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.UserID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataSource)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblDbcount)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.DGrid1)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Form1"
        Me.Text = "SQL_client_demo"
        Me.ResumeLayout(False)

    End Sub

End Class
