<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PDA100
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PDA100))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.OpenLog = New System.Windows.Forms.MenuItem
        Me.ClearLog = New System.Windows.Forms.MenuItem
        Me.BtnExit = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.J60_03 = New System.Windows.Forms.TextBox
        Me.J60_01 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.J60_02 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.msg1 = New System.Windows.Forms.Label
        Me.J60_04 = New System.Windows.Forms.CheckBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.J60_05 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.J60_06 = New System.Windows.Forms.CheckBox
        Me.flength = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.J60_07 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.OpenLog)
        Me.MenuItem1.MenuItems.Add(Me.ClearLog)
        Me.MenuItem1.MenuItems.Add(Me.BtnExit)
        Me.MenuItem1.Text = "功能表"
        '
        'OpenLog
        '
        Me.OpenLog.Text = "開啟記錄檔"
        '
        'ClearLog
        '
        Me.ClearLog.Text = "清除記錄檔"
        '
        'BtnExit
        '
        Me.BtnExit.Text = "離開"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "存檔"
        '
        'J60_03
        '
        Me.J60_03.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.J60_03.Location = New System.Drawing.Point(124, 167)
        Me.J60_03.Name = "J60_03"
        Me.J60_03.ReadOnly = True
        Me.J60_03.Size = New System.Drawing.Size(90, 21)
        Me.J60_03.TabIndex = 2
        Me.J60_03.TabStop = False
        '
        'J60_01
        '
        Me.J60_01.BackColor = System.Drawing.Color.White
        Me.J60_01.Location = New System.Drawing.Point(97, 47)
        Me.J60_01.Name = "J60_01"
        Me.J60_01.Size = New System.Drawing.Size(117, 21)
        Me.J60_01.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(19, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(126, 19)
        Me.Label5.Text = "帳號最近更新日期"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(19, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 20)
        Me.Label4.Text = "主機 IP"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(8, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(224, 2)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 24)
        Me.Label1.Text = "系統設定"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(1, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(239, 20)
        Me.Label3.Text = "*欲連線，主機 IP、資料庫，請勿空白!!"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'J60_02
        '
        Me.J60_02.BackColor = System.Drawing.Color.White
        Me.J60_02.Location = New System.Drawing.Point(97, 72)
        Me.J60_02.Name = "J60_02"
        Me.J60_02.Size = New System.Drawing.Size(117, 21)
        Me.J60_02.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(19, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 20)
        Me.Label6.Text = "主機資料庫"
        '
        'msg1
        '
        Me.msg1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.msg1.Location = New System.Drawing.Point(35, 26)
        Me.msg1.Name = "msg1"
        Me.msg1.Size = New System.Drawing.Size(170, 20)
        Me.msg1.Text = "初次使用系統請先設定連線"
        Me.msg1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'J60_04
        '
        Me.J60_04.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.J60_04.Location = New System.Drawing.Point(19, 119)
        Me.J60_04.Name = "J60_04"
        Me.J60_04.Size = New System.Drawing.Size(23, 20)
        Me.J60_04.TabIndex = 8
        Me.J60_04.Visible = False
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
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(40, 121)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(195, 20)
        Me.Label7.Text = "上傳後是否自動刪除補貨資料"
        Me.Label7.Visible = False
        '
        'J60_05
        '
        Me.J60_05.BackColor = System.Drawing.Color.White
        Me.J60_05.Location = New System.Drawing.Point(124, 144)
        Me.J60_05.Name = "J60_05"
        Me.J60_05.Size = New System.Drawing.Size(90, 21)
        Me.J60_05.TabIndex = 18
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(19, 144)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(109, 20)
        Me.Label8.Text = "印表機MAC位址"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(160, 193)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 20)
        Me.Label9.Text = "啟動偵錯模式"
        '
        'J60_06
        '
        Me.J60_06.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.J60_06.Location = New System.Drawing.Point(139, 192)
        Me.J60_06.Name = "J60_06"
        Me.J60_06.Size = New System.Drawing.Size(20, 20)
        Me.J60_06.TabIndex = 30
        '
        'flength
        '
        Me.flength.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.flength.Location = New System.Drawing.Point(84, 192)
        Me.flength.Name = "flength"
        Me.flength.ReadOnly = True
        Me.flength.Size = New System.Drawing.Size(57, 21)
        Me.flength.TabIndex = 34
        Me.flength.TabStop = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(17, 193)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 20)
        Me.Label10.Text = "記錄檔大小"
        '
        'J60_07
        '
        Me.J60_07.BackColor = System.Drawing.Color.White
        Me.J60_07.Location = New System.Drawing.Point(19, 243)
        Me.J60_07.Name = "J60_07"
        Me.J60_07.Size = New System.Drawing.Size(213, 21)
        Me.J60_07.TabIndex = 47
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(19, 220)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(92, 20)
        Me.Label11.Text = "基本資料路徑"
        '
        'PDA100
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.J60_07)
        Me.Controls.Add(Me.flength)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.J60_06)
        Me.Controls.Add(Me.J60_05)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.J60_04)
        Me.Controls.Add(Me.msg1)
        Me.Controls.Add(Me.J60_02)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.J60_03)
        Me.Controls.Add(Me.J60_01)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Menu = Me.MainMenu1
        Me.Name = "PDA100"
        Me.Text = "PDA100"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents J60_03 As System.Windows.Forms.TextBox
    Friend WithEvents J60_01 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents J60_02 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents msg1 As System.Windows.Forms.Label
    Friend WithEvents J60_04 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents J60_05 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents J60_06 As System.Windows.Forms.CheckBox
    Friend WithEvents flength As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents OpenLog As System.Windows.Forms.MenuItem
    Friend WithEvents ClearLog As System.Windows.Forms.MenuItem
    Friend WithEvents J60_07 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents BtnExit As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
End Class
