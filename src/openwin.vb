''' <summary>
''' The lookup window. Key names the list, Key2 filters it and Key3 is the customer's price class.
''' With MutiSelect "Y" a tap ticks or unticks a row; otherwise it picks the row. 確定 sets YN to
''' "Y" and RowIndex1 to the picked row.
''' </summary>
Public Class openwin

    Private Sub openwin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        YN.Text = "N"
        RefreshGrid()
        Key2.Focus()
    End Sub

    ''' <summary>
    ''' PDA101_J62_01 lists customers: 0 J62_01, 1 J62_02, 2 J62_24A. PDA101_J63_08 lists products
    ''' with their price in class Key3: 0 the tick, 1 J63_02, 2 J63_12, 3 J63_04, 4 J63_22, 5 J63_08,
    ''' 6 J63_01, 7 J64_51. Key2 matches any part of the code or barcode, or of the name.
    ''' </summary>
    Sub RefreshGrid()
        Dim conn As New SqlCeConnection(ConnectStringCe)
        Dim cmd As New SqlCeCommand("", conn)
        Select Case Key.Text.Trim
            Case "PDA101_J62_01"
                cmd.CommandText = "SELECT J62_01 AS 客戶代號, J62_02 AS 客戶名稱, J62_24A AS 單價類別 FROM J62 WHERE J62_01 LIKE @Key2 OR J62_02 LIKE @Key2 ORDER BY J62_01 "
            Case "PDA101_J63_08"
                cmd.CommandText = "SELECT '' AS 選, J63_02 AS 品名, J63_12 AS 單位, J63_04 AS 貨號, J63_22 AS 卡號, J63_08 AS 條碼, J63_01 AS 品號, J64_51 AS 單價 " & _
                                  " FROM J63 LEFT JOIN J64 ON J63_01=J64_01 AND J64_05=@Key3 " & _
                                  " WHERE J63_08 LIKE @Key2 OR J63_02 LIKE @Key2 ORDER BY J63_02, J63_01 "
                cmd.Parameters.AddWithValue("@Key3", Key3.Text.Trim)
            Case Else
                Exit Sub
        End Select
        cmd.Parameters.AddWithValue("@Key2", "%" & Key2.Text.Trim & "%")
        Dim ds As New DataSet
        Try
            conn.Open()
            Dim ad As New SqlCeDataAdapter(cmd)
            ad.Fill(ds, "List")
            Grid1.DataSource = ds.Tables("List")
        Catch ex As Exception
            quameBex_log("openwin：" & ex.Message.Trim, 0)
        Finally
            conn.Close()
        End Try
    End Sub

    Private Sub Key2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Key2.KeyDown
        If e.KeyCode = Keys.Enter Then
            RefreshGrid()
        End If
    End Sub

    Private Sub Grid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid1.MouseUp
        Dim hit As DataGrid.HitTestInfo = Grid1.HitTest(e.X, e.Y)
        If hit.Type <> DataGrid.HitTestType.Cell Then Exit Sub
        Grid1.CurrentRowIndex = hit.Row
        Grid1.Select(hit.Row)
        If MutiSelect.Text.Trim = "Y" Then
            Grid1(hit.Row, 0) = IIf(Grid1(hit.Row, 0).ToString = "V", "", "V")
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        YN.Text = "Y"
        If Grid1.CurrentRowIndex >= 0 Then RowIndex1.Text = Grid1.CurrentRowIndex.ToString
        Me.Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        YN.Text = "N"
        Me.Close()
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        DrawLabelOnPictureBox(PictureBox1, e.Graphics)
    End Sub
End Class
