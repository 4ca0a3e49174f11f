Partial Class PDA102
    Inherits System.Windows.Forms.Form

    '覆寫 Dispose 以清除元件清單。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents btnExit As System.Windows.Forms.MenuItem
    Friend WithEvents BtnQuery As System.Windows.Forms.MenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Grid1 As System.Windows.Forms.DataGrid
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents J63_04 As System.Windows.Forms.TextBox
    Friend WithEvents J63_22 As System.Windows.Forms.TextBox
    Friend WithEvents J63_08 As System.Windows.Forms.TextBox
    Friend WithEvents btnOpWin As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents J63_02 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents J64_05 As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PDA102))
    Me.MainMenu1 = New System.Windows.Forms.MainMenu
    Me.BtnQuery = New System.Windows.Forms.MenuItem
    Me.btnExit = New System.Windows.Forms.MenuItem
    Me.PictureBox1 = New System.Windows.Forms.PictureBox
    Me.Grid1 = New System.Windows.Forms.DataGrid
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.J64_05 = New System.Windows.Forms.ComboBox
    Me.J63_02 = New System.Windows.Forms.TextBox
    Me.Label7 = New System.Windows.Forms.Label
    Me.Label1 = New System.Windows.Forms.Label
    Me.J63_04 = New System.Windows.Forms.TextBox
    Me.J63_22 = New System.Windows.Forms.TextBox
    Me.J63_08 = New System.Windows.Forms.TextBox
    Me.btnOpWin = New System.Windows.Forms.PictureBox
    Me.Label5 = New System.Windows.Forms.Label
    Me.Label4 = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.Label6 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'MainMenu1
    '
    Me.MainMenu1.MenuItems.Add(Me.BtnQuery)
    Me.MainMenu1.MenuItems.Add(Me.btnExit)
    '
    'BtnQuery
    '
    Me.BtnQuery.Text = "查詢"
    '
    'btnExit
    '
    Me.btnExit.Text = "返回"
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
    'Grid1
    '
    Me.Grid1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
    Me.Grid1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Grid1.Location = New System.Drawing.Point(0, 164)
    Me.Grid1.Name = "Grid1"
    Me.Grid1.RowHeadersVisible = False
    Me.Grid1.Size = New System.Drawing.Size(240, 104)
    Me.Grid1.TabIndex = 18
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.J64_05)
    Me.Panel1.Controls.Add(Me.J63_02)
    Me.Panel1.Controls.Add(Me.Label7)
    Me.Panel1.Controls.Add(Me.Label1)
    Me.Panel1.Controls.Add(Me.J63_04)
    Me.Panel1.Controls.Add(Me.J63_22)
    Me.Panel1.Controls.Add(Me.J63_08)
    Me.Panel1.Controls.Add(Me.btnOpWin)
    Me.Panel1.Controls.Add(Me.Label5)
    Me.Panel1.Controls.Add(Me.Label4)
    Me.Panel1.Controls.Add(Me.Label3)
    Me.Panel1.Controls.Add(Me.Label6)
    Me.Panel1.Controls.Add(Me.Label2)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel1.Location = New System.Drawing.Point(0, 0)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(240, 164)
    '
    'J64_05
    '
    Me.J64_05.Items.Add("01")
    Me.J64_05.Items.Add("02")
    Me.J64_05.Location = New System.Drawing.Point(84, 35)
    Me.J64_05.Name = "J64_05"
    Me.J64_05.Size = New System.Drawing.Size(103, 22)
    Me.J64_05.TabIndex = 59
    '
    'J63_02
    '
    Me.J63_02.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
    Me.J63_02.Location = New System.Drawing.Point(84, 57)
    Me.J63_02.Name = "J63_02"
    Me.J63_02.Size = New System.Drawing.Size(103, 24)
    Me.J63_02.TabIndex = 49
    '
    'Label7
    '
    Me.Label7.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
    Me.Label7.Location = New System.Drawing.Point(10, 59)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(72, 20)
    Me.Label7.Text = "品　　名"
    Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label1
    '
    Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
    Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
    Me.Label1.Location = New System.Drawing.Point(0, 0)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(240, 24)
    Me.Label1.Text = "價格查詢"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'J63_04
    '
    Me.J63_04.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
    Me.J63_04.Location = New System.Drawing.Point(84, 104)
    Me.J63_04.Name = "J63_04"
    Me.J63_04.Size = New System.Drawing.Size(103, 24)
    Me.J63_04.TabIndex = 51
    '
    'J63_22
    '
    Me.J63_22.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
    Me.J63_22.Location = New System.Drawing.Point(84, 80)
    Me.J63_22.Name = "J63_22"
    Me.J63_22.Size = New System.Drawing.Size(103, 24)
    Me.J63_22.TabIndex = 50
    '
    'J63_08
    '
    Me.J63_08.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
    Me.J63_08.Location = New System.Drawing.Point(84, 128)
    Me.J63_08.Name = "J63_08"
    Me.J63_08.Size = New System.Drawing.Size(103, 24)
    Me.J63_08.TabIndex = 52
    '
    'btnOpWin
    '
    Me.btnOpWin.Image = CType(resources.GetObject("btnOpWin.Image"), System.Drawing.Image)
    Me.btnOpWin.Location = New System.Drawing.Point(195, 35)
    Me.btnOpWin.Name = "btnOpWin"
    Me.btnOpWin.Size = New System.Drawing.Size(24, 24)
    Me.btnOpWin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.btnOpWin.Visible = False
    '
    'Label5
    '
    Me.Label5.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
    Me.Label5.Location = New System.Drawing.Point(10, 104)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(72, 20)
    Me.Label5.Text = "貨　　號"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label4
    '
    Me.Label4.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
    Me.Label4.Location = New System.Drawing.Point(10, 81)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(72, 20)
    Me.Label4.Text = "卡　　號"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label3
    '
    Me.Label3.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
    Me.Label3.Location = New System.Drawing.Point(10, 35)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(72, 20)
    Me.Label3.Text = "單價類別"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label6
    '
    Me.Label6.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
    Me.Label6.Location = New System.Drawing.Point(10, 130)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(72, 20)
    Me.Label6.Text = "條　　碼"
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.SystemColors.HotTrack
    Me.Label2.Enabled = False
    Me.Label2.Location = New System.Drawing.Point(8, 25)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(224, 2)
    '
    'PDA102
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.ClientSize = New System.Drawing.Size(240, 268)
    Me.Controls.Add(Me.Grid1)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.PictureBox1)
    Me.KeyPreview = True
    Me.Menu = Me.MainMenu1
    Me.Name = "PDA102"
    Me.Text = "PDA102"
    Me.Panel1.ResumeLayout(False)
    Me.ResumeLayout(False)

    End Sub

End Class
