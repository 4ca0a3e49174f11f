''' <summary>
''' Dialog that records a yes or no answer as "Y" or "N" in YN and then closes; YN is set to "N" on
''' load, so closing the window any other way leaves "N".
''' </summary>
Public Class query

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        YN.Text = "Y"
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        YN.Text = "N"
        Me.Close()
    End Sub

    Private Sub query_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        YN.Text = "N"
        txt1.Focus()

    End Sub
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        DataModule.DrawLabelOnPictureBox(PictureBox1, e.Graphics)
    End Sub


    Private Sub txt1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt1.KeyDown
        ' Pressing Enter in txt1 confirms the same way as Button2, setting "Y" and closing.
        If e.KeyCode() = Keys.Enter Then
            Button2_Click(sender, e)
        End If
    End Sub
End Class
