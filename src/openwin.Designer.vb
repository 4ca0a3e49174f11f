<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class openwin
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(openwin))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.Key2 = New System.Windows.Forms.TextBox
        Me.Grid1 = New System.Windows.Forms.DataGrid
        Me.Key = New System.Windows.Forms.Label
        Me.Key3 = New System.Windows.Forms.Label
        Me.MutiSelect = New System.Windows.Forms.Label
        Me.YN = New System.Windows.Forms.Label
        Me.RowIndex1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "確定"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "取消"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 18)
        Me.Label1.Text = "查詢"
        '
        'Key2
        '
        Me.Key2.Location = New System.Drawing.Point(45, 3)
        Me.Key2.Name = "Key2"
        Me.Key2.Size = New System.Drawing.Size(190, 21)
        Me.Key2.TabIndex = 0
        '
        'Grid1
        '
        Me.Grid1.AllowSorting = False
        Me.Grid1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Grid1.Location = New System.Drawing.Point(0, 28)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.RowHeadersVisible = False
        Me.Grid1.Size = New System.Drawing.Size(240, 240)
        Me.Grid1.TabIndex = 1
        '
        'Key
        '
        Me.Key.Enabled = False
        Me.Key.Name = "Key"
        Me.Key.Visible = False
        '
        'Key3
        '
        Me.Key3.Enabled = False
        Me.Key3.Name = "Key3"
        Me.Key3.Visible = False
        '
        'MutiSelect
        '
        Me.MutiSelect.Enabled = False
        Me.MutiSelect.Name = "MutiSelect"
        Me.MutiSelect.Text = "N"
        Me.MutiSelect.Visible = False
        '
        'YN
        '
        Me.YN.Enabled = False
        Me.YN.Name = "YN"
        Me.YN.Text = "N"
        Me.YN.Visible = False
        '
        'RowIndex1
        '
        Me.RowIndex1.Enabled = False
        Me.RowIndex1.Name = "RowIndex1"
        Me.RowIndex1.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(240, 268)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'openwin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.Key2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Key)
        Me.Controls.Add(Me.Key3)
        Me.Controls.Add(Me.MutiSelect)
        Me.Controls.Add(Me.YN)
        Me.Controls.Add(Me.RowIndex1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Menu = Me.MainMenu1
        Me.Name = "openwin"
        Me.Text = "openwin"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Key2 As System.Windows.Forms.TextBox
    Friend WithEvents Grid1 As System.Windows.Forms.DataGrid
    Friend WithEvents Key As System.Windows.Forms.Label
    Friend WithEvents Key3 As System.Windows.Forms.Label
    Friend WithEvents MutiSelect As System.Windows.Forms.Label
    Friend WithEvents YN As System.Windows.Forms.Label
    Friend WithEvents RowIndex1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
