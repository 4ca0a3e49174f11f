<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class query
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
    Private mainMenu1 As System.Windows.Forms.MainMenu

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(query))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.Msg2 = New System.Windows.Forms.Label
        Me.Msg = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.YN = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.txt1 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Msg2
        '
        Me.Msg2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.Msg2.Location = New System.Drawing.Point(14, 42)
        Me.Msg2.Name = "Msg2"
        Me.Msg2.Size = New System.Drawing.Size(223, 29)
        Me.Msg2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Msg
        '
        Me.Msg.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.Msg.Location = New System.Drawing.Point(14, 82)
        Me.Msg.Name = "Msg"
        Me.Msg.Size = New System.Drawing.Size(223, 39)
        Me.Msg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Button2.Location = New System.Drawing.Point(33, 174)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 33)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "確定"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.Location = New System.Drawing.Point(139, 174)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(76, 33)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "取消"
        '
        'YN
        '
        Me.YN.Enabled = False
        Me.YN.Location = New System.Drawing.Point(17, 10)
        Me.YN.Name = "YN"
        Me.YN.Size = New System.Drawing.Size(26, 20)
        Me.YN.Text = "N"
        Me.YN.Visible = False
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
        'txt1
        '
        Me.txt1.Location = New System.Drawing.Point(33, 135)
        Me.txt1.Name = "txt1"
        Me.txt1.Size = New System.Drawing.Size(171, 21)
        Me.txt1.TabIndex = 9
        '
        'query
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.txt1)
        Me.Controls.Add(Me.YN)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Msg)
        Me.Controls.Add(Me.Msg2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Menu = Me.mainMenu1
        Me.Name = "query"
        Me.Text = "query"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Msg2 As System.Windows.Forms.Label
    Friend WithEvents Msg As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents YN As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txt1 As System.Windows.Forms.TextBox
End Class
