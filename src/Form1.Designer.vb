Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    '覆寫 Dispose 以清除元件清單。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)

    End Sub

    '注意:  以下的程序是 Windows Form 設計工具所需的
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    Friend WithEvents MenuItem0 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem0 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.PDA101 = New System.Windows.Forms.Button
        Me.UserID = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.loginDate = New System.Windows.Forms.TextBox
        Me.UserID2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.DownLoad = New System.Windows.Forms.Button
        Me.BtnQry = New System.Windows.Forms.Button
        Me.PDA102 = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Message = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem0)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem4)
        '
        'MenuItem0
        '
        Me.MenuItem0.MenuItems.Add(Me.MenuItem1)
        Me.MenuItem0.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem0.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem0.Text = "系統維護"
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "系統設定"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "刪除補貨資料"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "初始資料庫"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "登出"
        '
        'PDA101
        '
        Me.PDA101.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.PDA101.Location = New System.Drawing.Point(9, 68)
        Me.PDA101.Name = "PDA101"
        Me.PDA101.Size = New System.Drawing.Size(113, 45)
        Me.PDA101.TabIndex = 1
        Me.PDA101.Text = "巡補作業"
        '
        'UserID
        '
        Me.UserID.Enabled = False
        Me.UserID.Location = New System.Drawing.Point(0, 0)
        Me.UserID.Name = "UserID"
        Me.UserID.Size = New System.Drawing.Size(61, 10)
        Me.UserID.Visible = False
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
        'loginDate
        '
        Me.loginDate.Location = New System.Drawing.Point(15, 244)
        Me.loginDate.Name = "loginDate"
        Me.loginDate.Size = New System.Drawing.Size(60, 21)
        Me.loginDate.TabIndex = 32
        Me.loginDate.Visible = False
        '
        'UserID2
        '
        Me.UserID2.Enabled = False
        Me.UserID2.Location = New System.Drawing.Point(61, 0)
        Me.UserID2.Name = "UserID2"
        Me.UserID2.Size = New System.Drawing.Size(61, 10)
        Me.UserID2.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Label5.ForeColor = System.Drawing.SystemColors.MenuText
        Me.Label5.Location = New System.Drawing.Point(47, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(148, 22)
        Me.Label5.Text = "巡補貨系統"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.ForeColor = System.Drawing.SystemColors.MenuText
        Me.Label4.Location = New System.Drawing.Point(19, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(202, 15)
        Me.Label4.Text = "示範公司"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DownLoad
        '
        Me.DownLoad.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.DownLoad.Location = New System.Drawing.Point(9, 135)
        Me.DownLoad.Name = "DownLoad"
        Me.DownLoad.Size = New System.Drawing.Size(113, 45)
        Me.DownLoad.TabIndex = 39
        Me.DownLoad.Text = "基本資料下載"
        '
        'BtnQry
        '
        Me.BtnQry.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.BtnQry.Location = New System.Drawing.Point(124, 135)
        Me.BtnQry.Name = "BtnQry"
        Me.BtnQry.Size = New System.Drawing.Size(113, 45)
        Me.BtnQry.TabIndex = 40
        Me.BtnQry.Text = "未上傳筆數"
        '
        'PDA102
        '
        Me.PDA102.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.PDA102.Location = New System.Drawing.Point(124, 68)
        Me.PDA102.Name = "PDA102"
        Me.PDA102.Size = New System.Drawing.Size(113, 45)
        Me.PDA102.TabIndex = 41
        Me.PDA102.Text = "價格查詢"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(47, 213)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(158, 20)
        Me.ProgressBar1.Value = 1
        Me.ProgressBar1.Visible = False
        '
        'Message
        '
        Me.Message.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Message.Location = New System.Drawing.Point(72, 186)
        Me.Message.Name = "Message"
        Me.Message.ReadOnly = True
        Me.Message.Size = New System.Drawing.Size(100, 21)
        Me.Message.TabIndex = 47
        Me.Message.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.Message)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.PDA102)
        Me.Controls.Add(Me.BtnQry)
        Me.Controls.Add(Me.DownLoad)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.UserID2)
        Me.Controls.Add(Me.loginDate)
        Me.Controls.Add(Me.UserID)
        Me.Controls.Add(Me.PDA101)
        Me.Controls.Add(Me.PictureBox1)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "使用者:尚未登入"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PDA101 As System.Windows.Forms.Button
    Friend WithEvents UserID As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    Friend WithEvents loginDate As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DownLoad As System.Windows.Forms.Button
    Friend WithEvents BtnQry As System.Windows.Forms.Button
    Friend WithEvents PDA102 As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents UserID2 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents Message As System.Windows.Forms.TextBox

#End Region


End Class
