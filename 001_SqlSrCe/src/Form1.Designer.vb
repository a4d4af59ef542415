Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents DGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents lblDbcount As System.Windows.Forms.Label
    Friend WithEvents txtShipID As System.Windows.Forms.TextBox
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Button3 As System.Windows.Forms.Button
    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtShipID = New System.Windows.Forms.TextBox
        Me.txtPwd = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.DGrid1 = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Button2 = New System.Windows.Forms.Button
        Me.lblDbcount = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(312, 24)
        Me.Button1.Size = New System.Drawing.Size(80, 32)
        Me.Button1.Text = "新增"
        '
        'txtShipID
        '
        Me.txtShipID.Location = New System.Drawing.Point(16, 32)
        Me.txtShipID.Size = New System.Drawing.Size(120, 22)
        Me.txtShipID.Text = "CT1_003000"
        '
        'txtPwd
        '
        Me.txtPwd.Location = New System.Drawing.Point(168, 32)
        Me.txtPwd.Size = New System.Drawing.Size(112, 22)
        Me.txtPwd.Text = "12345678"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.Text = "船名"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(168, 8)
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.Text = "密碼"
        '
        'DGrid1
        '
        Me.DGrid1.Location = New System.Drawing.Point(24, 104)
        Me.DGrid1.Size = New System.Drawing.Size(264, 168)
        Me.DGrid1.TableStyles.Add(Me.DataGridTableStyle1)
        Me.DGrid1.Text = "DGrid1"
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn1)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn2)
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.MappingName = "ShipID"
        Me.DataGridTextBoxColumn1.NullText = "(null)"
        Me.DataGridTextBoxColumn1.Width = 100
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.MappingName = "Pwd"
        Me.DataGridTextBoxColumn2.NullText = "(null)"
        Me.DataGridTextBoxColumn2.Width = 100
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(312, 104)
        Me.Button2.Size = New System.Drawing.Size(80, 32)
        Me.Button2.Text = "查詢"
        '
        'lblDbcount
        '
        Me.lblDbcount.Location = New System.Drawing.Point(64, 80)
        Me.lblDbcount.Size = New System.Drawing.Size(80, 16)
        Me.lblDbcount.Text = "Label3"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 80)
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.Text = "筆數:"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(312, 192)
        Me.Button3.Size = New System.Drawing.Size(80, 32)
        Me.Button3.Text = "Creat "
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(418, 288)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblDbcount)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.DGrid1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPwd)
        Me.Controls.Add(Me.txtShipID)
        Me.Controls.Add(Me.Button1)
        Me.Text = "Form1"

    End Sub

End Class
