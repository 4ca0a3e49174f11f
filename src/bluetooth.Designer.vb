Partial Class bluetooth
    Inherits System.Windows.Forms.Form

    '覆寫 dispose 以清除元件清單。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents user_name As System.Windows.Forms.Label
    Friend WithEvents address As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCount As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDelay As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Button1 As System.Windows.Forms.MenuItem
    Friend WithEvents Button2 As System.Windows.Forms.MenuItem
    Friend WithEvents J66_01 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents J66_01c As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnBlue As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents blueState As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(bluetooth))
        Me.user_name = New System.Windows.Forms.Label
        Me.address = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtCount = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDelay = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.Button1 = New System.Windows.Forms.MenuItem
        Me.Button2 = New System.Windows.Forms.MenuItem
        Me.J66_01 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.J66_01c = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnBlue = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.blueState = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'user_name
        '
        Me.user_name.Location = New System.Drawing.Point(3, 0)
        Me.user_name.Name = "user_name"
        Me.user_name.Size = New System.Drawing.Size(100, 20)
        Me.user_name.Visible = False
        '
        'address
        '
        Me.address.BackColor = System.Drawing.Color.Gainsboro
        Me.address.Location = New System.Drawing.Point(104, 189)
        Me.address.Name = "address"
        Me.address.ReadOnly = True
        Me.address.Size = New System.Drawing.Size(94, 21)
        Me.address.TabIndex = 34
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 189)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 20)
        Me.Label1.Text = "印表機MAC位址"
        '
        'txtCount
        '
        Me.txtCount.Location = New System.Drawing.Point(69, 132)
        Me.txtCount.Name = "txtCount"
        Me.txtCount.Size = New System.Drawing.Size(29, 21)
        Me.txtCount.TabIndex = 37
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 133)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 20)
        Me.Label2.Text = "張      數"
        '
        'txtDelay
        '
        Me.txtDelay.Location = New System.Drawing.Point(41, 235)
        Me.txtDelay.Name = "txtDelay"
        Me.txtDelay.Size = New System.Drawing.Size(29, 21)
        Me.txtDelay.TabIndex = 42
        Me.txtDelay.Visible = False
        '
        'Label3
        '
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(6, 236)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 20)
        Me.Label3.Text = "間隔"
        Me.Label3.Visible = False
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
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.Button1)
        Me.MainMenu1.MenuItems.Add(Me.Button2)
        '
        'Button1
        '
        Me.Button1.Text = "列印"
        '
        'Button2
        '
        Me.Button2.Text = "離開"
        '
        'J66_01
        '
        Me.J66_01.BackColor = System.Drawing.Color.Gainsboro
        Me.J66_01.Location = New System.Drawing.Point(69, 36)
        Me.J66_01.Name = "J66_01"
        Me.J66_01.ReadOnly = True
        Me.J66_01.Size = New System.Drawing.Size(85, 21)
        Me.J66_01.TabIndex = 49
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 20)
        Me.Label4.Text = "客戶代號"
        '
        'J66_01c
        '
        Me.J66_01c.BackColor = System.Drawing.Color.Gainsboro
        Me.J66_01c.Location = New System.Drawing.Point(69, 60)
        Me.J66_01c.Name = "J66_01c"
        Me.J66_01c.ReadOnly = True
        Me.J66_01c.Size = New System.Drawing.Size(160, 21)
        Me.J66_01c.TabIndex = 52
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 20)
        Me.Label5.Text = "客戶名稱"
        '
        'btnBlue
        '
        Me.btnBlue.Location = New System.Drawing.Point(140, 162)
        Me.btnBlue.Name = "btnBlue"
        Me.btnBlue.Size = New System.Drawing.Size(58, 21)
        Me.btnBlue.TabIndex = 64
        Me.btnBlue.Text = "btnBlue"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 164)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 20)
        Me.Label7.Text = "目前藍芽狀態"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.HotTrack
        Me.Label8.Enabled = False
        Me.Label8.Location = New System.Drawing.Point(9, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(224, 2)
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(3, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(237, 24)
        Me.Label9.Text = "列印"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'blueState
        '
        Me.blueState.BackColor = System.Drawing.Color.Gainsboro
        Me.blueState.Location = New System.Drawing.Point(104, 162)
        Me.blueState.Name = "blueState"
        Me.blueState.ReadOnly = True
        Me.blueState.Size = New System.Drawing.Size(30, 21)
        Me.blueState.TabIndex = 77
        '
        'bluetooth
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.blueState)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnBlue)
        Me.Controls.Add(Me.J66_01c)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.J66_01)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDelay)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCount)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.address)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.user_name)
        Me.Controls.Add(Me.PictureBox1)
        Me.Menu = Me.MainMenu1
        Me.Name = "bluetooth"
        Me.Text = "bluetooth"
        Me.ResumeLayout(False)

    End Sub
End Class
