''' <summary>
''' Yes or no dialog like query but with no text box: YN starts as "N" on load and becomes "Y" only
''' through Button2.
''' </summary>
Public Class request

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        YN.Text = "Y"
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        YN.Text = "N"
        Me.Close()
    End Sub
    Private Sub request_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Because of this reset, a window closed by its title bar still leaves "N".
        YN.Text = "N"
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        DataModule.DrawLabelOnPictureBox(PictureBox1, e.Graphics)
    End Sub
End Class
