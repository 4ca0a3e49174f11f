Public Class cmartlog

    Public Sub New()
        MyBase.New()

        '    這個呼叫是 Windows Form 設計工具所需要的。
        InitializeComponent()

    End Sub

#Region " 自訂函數 "

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Shows the whole activity log that quameBex_log appends to; the box stays empty when the file
    ''' does not exist yet.
    ''' </summary>
    Private Sub cmartlog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sr As System.IO.StreamReader

        Me.log.Text = ""

        If System.IO.File.Exists("\Program Files\quameBex\cmartlog.txt") Then
            sr = System.IO.File.OpenText("\Program Files\quameBex\cmartlog.txt")
            Me.log.Text = sr.ReadToEnd
            sr.Close()
            sr.Dispose()
        End If

    End Sub

End Class
