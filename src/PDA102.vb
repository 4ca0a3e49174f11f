' Looks up item records in the local SQL Server Compact database by category, barcode, card
' number, item number or name, and lists them in a grid. On load the form checks the J63 table
' through DataModule, builds the grid's column styles and binds an empty result. The query button
' then rebuilds a filtered SELECT from whichever text boxes are filled. Each text box's GotFocus
' handler records the active field in Status, which the lookup button uses to pick what to send to
' openwin and which box receives the chosen value. Focusing any field except category also
' switches the input panel to handwriting.
Imports System.Data.SqlServerCe

Public Class PDA102

    ''' <summary>
    ''' Holds "PDA102_" plus the name of the text box that last got focus. While it is empty,
    ''' btnOpWin sends an empty key and no Select Case branch matches.
    ''' </summary>
    Dim Status As String = ""

    Public Sub New()
        MyBase.New()

        '此為 Windows Form 設計工具所需的呼叫。
        InitializeComponent()
    End Sub

    Private Sub PDA102_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This connection serves only the table check and is closed on both branches before the
        ' grid is set up.
        Dim cn As New SqlCeConnection(DataModule.ConnectStringCe)
        cn.Open()
        Dim cmd As New SqlCeCommand("", cn)

        ' When ChkTableExists returns True, the form shows the download-first message and closes
        ' without building the grid.
        If DataModule.ChkTableExists("J63", cmd) = True Then
            MsgBox("查無基本資料，請先點選基本資料下載!!")
            cn.Close()
            ' Closed once Show has finished: under Mono a Load that closes its form fails the Show.
            BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Exit Sub
        Else
            cn.Close()
        End If
        ' CreateGrid runs first so the "J63B" table style is registered before RefreshGrid binds
        ' the table.
        CreateGrid()
        RefreshGrid(True)
        If CType(Grid1.DataSource, DataTable).Rows.Count > 0 Then
            Dim targetCell As DataGridCell
            ' Column 1 is targeted because column 0, J63_01, has zero width and is hidden.
            targetCell.ColumnNumber = 1
            targetCell.RowNumber = 0
            Grid1.CurrentCell = targetCell
        End If
        ' Focusing J64_05 fires its GotFocus handler, which sets Status so the lookup button
        ' targets the category field. The box is then prefilled with "01".
        J64_05.Focus()
        J64_05.Text = "01"
    End Sub

    Sub CreateGrid()

        Dim J63_01 As New DataGridTextBoxColumn()
        Dim J63_02 As New DataGridTextBoxColumn()
        Dim J63_04 As New DataGridTextBoxColumn()
        Dim J63_08 As New DataGridTextBoxColumn()
        Dim J63_12 As New DataGridTextBoxColumn()
        Dim J63_22 As New DataGridTextBoxColumn()
        Dim J64_05 As New DataGridTextBoxColumn()
        Dim J64_51 As New DataGridTextBoxColumn()
        With J63_01
            .Format = ""
            .FormatInfo = Nothing
            .HeaderText = ""
            .MappingName = "J63_01"
            ' Zero width keeps the J63_01 key in the bound data but out of view.
            .Width = 0
        End With

        With J63_02
            .Format = ""
            .FormatInfo = Nothing
            .HeaderText = "品名"
            .MappingName = "J63_02"
            ' Widths are 96ths of the primary screen width, so on a 240-pixel screen 52/96 gives
            ' 130 pixels. The seven visible columns add up to 178/96, so the grid is wider than
            ' the screen and scrolls horizontally.
            .Width = CInt(52 / 96 * Screen.PrimaryScreen.Bounds.Width)
        End With
        With J64_51
            .Format = ""
            .FormatInfo = Nothing
            .HeaderText = "單價"
            .MappingName = "J64_51"
            .Width = CInt(22 / 96 * Screen.PrimaryScreen.Bounds.Width)
        End With
        With J63_12
            .Format = ""
            .FormatInfo = Nothing
            .HeaderText = "單位"
            .MappingName = "J63_12"
            .Width = CInt(12 / 96 * Screen.PrimaryScreen.Bounds.Width)
        End With
        With J63_04
            .Format = ""
            .FormatInfo = Nothing
            .HeaderText = "貨號"
            .MappingName = "J63_04"
            .Width = CInt(20 / 96 * Screen.PrimaryScreen.Bounds.Width)
        End With

        With J63_22
            .Format = ""
            .FormatInfo = Nothing
            .HeaderText = "卡號"
            .MappingName = "J63_22"
            .Width = CInt(22 / 96 * Screen.PrimaryScreen.Bounds.Width)
        End With
        With J63_08
            .Format = ""
            .FormatInfo = Nothing
            .HeaderText = "條碼"
            .MappingName = "J63_08"
            .Width = CInt(38 / 96 * Screen.PrimaryScreen.Bounds.Width)
        End With
        With J64_05
            .Format = ""
            .FormatInfo = Nothing
            .HeaderText = "類別"
            .MappingName = "J64_05"
            .Width = CInt(12 / 96 * Screen.PrimaryScreen.Bounds.Width)
        End With
        ' The order of the Add calls sets the display order, which differs from the SELECT column
        ' order.
        Dim tsd_1 As New DataGridTableStyle()
        tsd_1.GridColumnStyles.Add(J63_01)
        tsd_1.GridColumnStyles.Add(J63_02)
        tsd_1.GridColumnStyles.Add(J64_51)
        tsd_1.GridColumnStyles.Add(J63_12)
        tsd_1.GridColumnStyles.Add(J63_04)
        tsd_1.GridColumnStyles.Add(J63_22)
        tsd_1.GridColumnStyles.Add(J63_08)
        tsd_1.GridColumnStyles.Add(J64_05)
        ' This must match the table name "J63B" used by Fill in RefreshGrid, or the DataGrid
        ' ignores this style and shows default columns.
        tsd_1.MappingName = "J63B"
        Grid1.TableStyles.Add(tsd_1)

    End Sub

    ''' <summary>
    ''' Each call builds a new DataSet and rebinds Grid1 to its "J63B" table.
    ''' </summary>
    Private Sub RefreshGrid(ByVal Load As Boolean)

        Dim cn As New SqlCeConnection(DataModule.ConnectStringCe)
        Dim dtadapter1 As SqlCeDataAdapter
        Dim sqlstring As String = ""
        Dim ds As New DataSet()
        Dim cmd As New SqlCeCommand("", cn)
        If Not ds.Tables("J63B") Is Nothing Then
            ds.Tables("J63B").Clear()
        End If
        sqlstring = ""
        ' The LEFT JOIN keeps J63 rows that have no J64 match, leaving J64_05 and J64_51 null for
        ' them.
        sqlstring = "SELECT J63_01, J63_02, J63_04, J63_08, J63_12, J63_22, J64_05, J64_51  FROM J63 WITH (NOLOCK) " & _
                    " LEFT JOIN J64 WITH (NOLOCK) ON J63_01=J64_01 " & _
                    " WHERE 1=1 "
        ' With Load set, "1=2" returns no rows, but Fill still creates the J63B table with the
        ' selected columns, so the grid shows empty headers.
        If Load Then
            sqlstring += " AND 1=2 "
        Else
            ' Each non-empty box adds an ANDed LIKE whose parameter value is wrapped in %, giving
            ' a substring match. For example, J63_04 "12" and J64_05 "01" keep only rows whose
            ' J63_04 contains 12 and whose J64_05 contains 01.
            If J64_05.Text.Trim <> "" Then
                sqlstring += " and J64_05 like @J64_05 "
                cmd.Parameters.AddWithValue("@J64_05", "%" + J64_05.Text.Trim + "%")
            End If
            If J63_08.Text.Trim <> "" Then
                sqlstring += " and J63_08 like @J63_08 "
                cmd.Parameters.AddWithValue("@J63_08", "%" + J63_08.Text.Trim + "%")
            End If
            If J63_22.Text.Trim <> "" Then
                sqlstring += " and J63_22 like @J63_22 "
                cmd.Parameters.AddWithValue("@J63_22", "%" + J63_22.Text.Trim + "%")
            End If
            If J63_04.Text.Trim <> "" Then
                sqlstring += " and J63_04 like @J63_04 "
                cmd.Parameters.AddWithValue("@J63_04", "%" + J63_04.Text.Trim + "%")
            End If
            If J63_02.Text.Trim <> "" Then
                sqlstring += " and J63_02 like @J63_02 "
                cmd.Parameters.AddWithValue("@J63_02", "%" + J63_02.Text.Trim + "%")
            End If
        End If
        ' Results are sorted by name, with J63_01 breaking ties.
        sqlstring += " ORDER BY J63_02,J63_01 "
        cmd.CommandText = sqlstring
        cn.Open()
        dtadapter1 = New SqlCeDataAdapter(cmd)
        dtadapter1.Fill(ds, "J63B")
        Grid1.DataSource = ds.Tables("J63B")
        cn.Close()
    End Sub


    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        DataModule.DrawLabelOnPictureBox(PictureBox1, e.Graphics)

    End Sub

    ''' <summary>
    ''' Key carries the field id from Status, and Key2 carries that field's trimmed text as a
    ''' starting value when it is not empty.
    ''' </summary>
    Private Sub btnOpWin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpWin.Click
        Dim openwin1 As New openwin()
        openwin1.Key.Text = Status
        If Status = "PDA102_J64_05" Then
            If J64_05.Text.Trim <> "" Then openwin1.Key2.Text = J64_05.Text.Trim
        End If
        If Status = "PDA102_J63_08" Then
            If J63_08.Text.Trim <> "" Then openwin1.Key2.Text = J63_08.Text.Trim
        End If
        If Status = "PDA102_J63_22" Then
            If J63_22.Text.Trim <> "" Then openwin1.Key2.Text = J63_22.Text.Trim
        End If
        If Status = "PDA102_J63_04" Then
            If J63_04.Text.Trim <> "" Then openwin1.Key2.Text = J63_04.Text.Trim
        End If
        If Status = "PDA102_J63_02" Then
            If J63_02.Text.Trim <> "" Then openwin1.Key2.Text = J63_02.Text.Trim
        End If

        openwin1.ShowDialog()

        ' The value is copied only when openwin reports "Y". RowIndex1 gives the row, and each
        ' field reads its own column index from openwin's grid.
        If openwin1.YN.Text.Trim = "Y" Then
            Me.Refresh()
            Me.Enabled = False
            Dim i As Integer = 0
            If openwin1.RowIndex1.Text.Trim <> "" Then
                ' The RowIndex1 text is converted implicitly to Integer.
                i = openwin1.RowIndex1.Text
                Select Case Status
                    Case "PDA102_J64_05"
                        J64_05.Text = openwin1.Grid1.Item(i, 1).ToString.Trim
                    Case "PDA102_J63_08"
                        J63_08.Text = openwin1.Grid1.Item(i, 2).ToString.Trim
                    Case "PDA102_J63_22"
                        J63_22.Text = openwin1.Grid1.Item(i, 3).ToString.Trim
                    Case "PDA102_J63_04"
                        J63_04.Text = openwin1.Grid1.Item(i, 4).ToString.Trim
                    Case "PDA102_J63_02"
                        J63_02.Text = openwin1.Grid1.Item(i, 0).ToString.Trim
                End Select
            End If
            Me.Enabled = True


        End If
        ' A new openwin is created on every click, so each one is disposed here.
        openwin1.Dispose()
    End Sub

    Private Sub J63_08_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles J63_08.GotFocus
        Status = "PDA102_J63_08"
        SetInputMethod(sender)
    End Sub
    Private Sub J64_05_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles J64_05.GotFocus
        Status = "PDA102_J64_05"
    End Sub
    Private Sub J63_22_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles J63_22.GotFocus
        Status = "PDA102_J63_22"
        SetInputMethod(sender)
    End Sub
    Private Sub J63_04_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles J63_04.GotFocus
        Status = "PDA102_J63_04"
        SetInputMethod(sender)
    End Sub
    Private Sub J63_02_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles J63_02.GotFocus
        Status = "PDA102_J63_02"
        SetInputMethod(sender)
    End Sub
    ''' <summary>
    ''' Only the four listed boxes switch methods. The loop keeps the last method whose name
    ''' matches. Any exception, including a sender that is not a TextBox, is swallowed so the focus
    ''' change goes on.
    ''' </summary>
    Private Sub SetInputMethod(ByVal sender As Object)
        Try
            Select Case CType(sender, TextBox).Name
                Case Me.J63_08.Name, Me.J63_22.Name, Me.J63_04.Name, Me.J63_02.Name
                    Dim im As Microsoft.WindowsCE.Forms.InputMethod

                    For Each im In Me.InputPanel1.InputMethods
                        If im.Name = "全螢幕手寫" Then
                            Me.InputPanel1.CurrentInputMethod = im
                        End If
                    Next im
                    Me.InputPanel1.Enabled = True
            End Select

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Not called in this file. If the current method is not "注音", it disables the panel and
    ''' selects the method of that name. If no method has that name, the current one stays.
    ''' </summary>
    Public Sub ResetInputMethod()
        Dim im2 As Microsoft.WindowsCE.Forms.InputMethod

        If Me.InputPanel1.CurrentInputMethod.Name <> "注音" Then
            Me.InputPanel1.Enabled = False

            For Each im2 In Me.InputPanel1.InputMethods
                If im2.Name = "注音" Then
                    Me.InputPanel1.CurrentInputMethod = im2
                End If
            Next im2
        End If
    End Sub

    ''' <summary>
    ''' Enter in the category, name or item-number box runs the same query as the button. The
    ''' barcode and card boxes are not wired to this handler.
    ''' </summary>
    Private Sub J64_05_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles J64_05.KeyDown, J63_02.KeyDown, J63_04.KeyDown
        If e.KeyCode = Keys.Enter Then
            BtnQuery_Click(sender, e)
        End If
    End Sub

    Private Sub BtnQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnQuery.Click
        ' The non-short-circuit And evaluates all five checks. A query with no criteria is refused
        ' here, so an unfiltered listing is not run from this path.
        If J64_05.Text.Trim = "" And J63_02.Text.Trim = "" And J63_22.Text.Trim = "" And J63_04.Text.Trim = "" And J63_08.Text.Trim = "" Then
            MsgBox("請至少一項查詢條件")
            Exit Sub
        End If
        RefreshGrid(False)
        ' Focus moves to the results so they can be scrolled right away.
        Grid1.Focus()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

End Class
