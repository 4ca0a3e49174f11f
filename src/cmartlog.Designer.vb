<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cmartlog
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    '    Windows Form 設計工具所需要的
    Private components As System.ComponentModel.IContainer

    '    注意: 以下為 Windows Form 設計工具所需要的程式
    '    可以用 Windows Form 設計工具來進行修改。
    '    請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.log = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "離開"
        '
        'log
        '
        Me.log.AcceptsTab = True
        Me.log.Dock = System.Windows.Forms.DockStyle.Fill
        Me.log.Location = New System.Drawing.Point(0, 0)
        Me.log.MaxLength = 0
        Me.log.Multiline = True
        Me.log.Name = "log"
        Me.log.ReadOnly = True
        Me.log.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.log.Size = New System.Drawing.Size(240, 268)
        Me.log.TabIndex = 0
        Me.log.WordWrap = False
        '
        'cmartlog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.log)
        Me.Menu = Me.mainMenu1
        Me.Name = "cmartlog"
        Me.Text = "cmartlog"
        Me.ResumeLayout(False)

    End Sub

    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents log As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem

End Class
