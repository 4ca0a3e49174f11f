' A settings form that shows the single J60 row in its controls, saves edits back to it, and
' manages a text log file. On load it flags a missing local database file, makes sure the J60
' table exists, fills each control with one query per column, and shows the log size in kilobytes.
' Saving updates the row keyed '1' and then closes the form. Clearing the log asks for
' confirmation in a request dialog, empties the file and shows its size again.
Imports System.IO
Public Class PDA100
    Dim ds As New DataSet

    Private Sub PDA100_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The warning label only appears when the database file is missing; the reads below still
        ' run either way.
        If System.IO.File.Exists("\program files\quamebex\cmartmb.sdf") = False Then
            msg1.Visible = True
        Else
            msg1.Visible = False
        End If

        ' The table is created before any select. If any read fails, the error is swallowed and
        ' later controls keep their defaults.
        DataModule.CreateJ60()
        Try
            J60_01.Text = DataModule.String_ReturnCe("select J60_01 from J60 where 1=1 ")
            J60_02.Text = DataModule.String_ReturnCe("select J60_02 from J60 where 1=1 ")
            ' Convert style 111 formats the date as yyyy/mm/dd. This field is read here but never
            ' written back on save.
            J60_03.Text = DataModule.String_ReturnCe("select convert(nvarchar,J60_03,111) from J60 where 1=1 ")
            ' The box is checked only for the exact value "Y"; any other value, including empty,
            ' leaves it unchecked.
            Me.J60_04.Checked = DataModule.String_ReturnCe("select J60_04 from J60 where 1=1 ") = "Y"
            J60_05.Text = DataModule.String_ReturnCe("select J60_05 from J60 where 1=1 ")
            Me.J60_06.Checked = DataModule.String_ReturnCe("select J60_06 from J60 where 1=1 ") = "Y"
            J60_07.Text = DataModule.String_ReturnCe("select J60_07 from J60 where 1=1 ")

        Catch ex As Exception

        End Try
        If System.IO.File.Exists("\Program Files\quameBex\cmartlog.txt") Then
            Dim fi As IO.FileInfo
            fi = New IO.FileInfo("\Program Files\quameBex\cmartlog.txt")
            ' Bytes are divided by 1024 and CInt rounds the result, so 1536 bytes gives 1.5, which
            ' shows as 2KB.
            flength.Text = CInt(fi.Length / 1024).ToString.Trim + "KB"
        Else
            flength.Text = "0KB"
        End If
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' The first three values are bound as parameters, while J60_05 to J60_07 are inlined with
        ' single quotes doubled. Checkboxes are stored as "Y" or "N".
        DataModule.DataChang("update J60 set J60_01=@key1,J60_02=@key2,J60_04=@key3,J60_05='" + J60_05.Text.Trim.Replace("'", "''") + "',J60_06='" + IIf(Me.J60_06.Checked, "Y", "N") + "',J60_07='" + J60_07.Text.Trim.Replace("'", "''") + "' where J60_00='1' ", J60_01.Text.Trim, J60_02.Text.Trim, IIf(Me.J60_04.Checked, "Y", "N"))
        MsgBox("存檔完成!!")
        J60_01.Text = DataModule.String_ReturnCe("select J60_01 from J60 where 1=1 ")
        J60_02.Text = DataModule.String_ReturnCe("select J60_02 from J60 where 1=1 ")
        Me.J60_04.Checked = DataModule.String_ReturnCe("select J60_04 from J60 where 1=1 ") = "Y"
        Me.J60_06.Checked = DataModule.String_ReturnCe("select J60_06 from J60 where 1=1 ") = "Y"
        J60_07.Text = DataModule.String_ReturnCe("select J60_07 from J60 where 1=1 ")
        Me.Close()

    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        DataModule.DrawLabelOnPictureBox(PictureBox1, e.Graphics)
    End Sub

    Private Sub ClearLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearLog.Click
        Dim rq As New request
        rq.Msg.Text = "確定要清除記錄檔?"
        rq.ShowDialog()
        ' The dialog reports consent through its YN text, and only "Y" proceeds.
        If rq.YN.Text.Trim = "Y" Then
            ' Passing False for append overwrites the file, truncating it to empty.
            Dim Sr1 As New System.IO.StreamWriter("\Program Files\quameBex\cmartlog.txt", False, System.Text.Encoding.Unicode)
            Sr1.Write("")
            Sr1.Close()
            Sr1.Dispose()
            MsgBox("清除記錄檔完成!!")
            If System.IO.File.Exists("\Program Files\quameBex\cmartlog.txt") Then
                Dim fi As IO.FileInfo
                fi = New IO.FileInfo("\Program Files\quameBex\cmartlog.txt")
                flength.Text = CInt(fi.Length / 1024).ToString.Trim + "KB"
            Else
                flength.Text = "0KB"
            End If
        End If
        ' The dialog is disposed whether or not the user confirmed.
        rq.Dispose()
    End Sub

    Private Sub OpenLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenLog.Click
        Dim log As New cmartlog
        log.ShowDialog()
        log.Dispose()

    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub
End Class
