' Runs a handheld order-entry screen where the user picks a customer, scans or looks up items, and
' enters quantities and remarks. Each line is stored in a local SQL Server CE table J66, keyed by
' customer and item. Customer and barcode fields fill in names, price class and item numbers from
' local tables J62, J63 and J64 when they lose focus or on Enter. A save either inserts a new line
' with the next sequence number or updates the existing one, and the grid of the customer's lines
' is reloaded after changes. Upload copies the lines into table J35 on a remote SQL Server named
' in J60, running an external program to bring up a network connection when the server cannot be
' reached, and may then delete the uploaded local lines.
Imports System.Data.SqlServerCe
Imports Microsoft.WindowsCE.Forms
Imports System.IO
Imports System
Imports System.Math
Imports System.Threading
Imports System.Net
Imports System.Data
Imports System.Data.DataTable
Imports System.Data.SqlClient
Public Class PDA101
    ''' <summary>
    ''' Tracks which lookup field is active: "PDA101_J62_01" for the customer or "PDA101_J63_08" for
    ''' the barcode. It is set by those fields' GotFocus handlers and by the lookup buttons, and
    ''' passed to the lookup dialog as its key.
    ''' </summary>
    Dim Status As String = ""
    ''' <summary>
    ''' Holds the customer code as it was when the field got focus. LostFocus compares against it,
    ''' so the J62 lookups run only when the code has changed.
    ''' </summary>
    Dim J62_01o As String = ""
    Dim J62_02o As String = ""
    ''' <summary>
    ''' Holds the barcode as it was at focus, so the item lookup runs only for a changed barcode.
    ''' After an Enter-driven lookup it is updated, so the same barcode is not looked up again.
    ''' </summary>
    Dim J63_08o As String = ""
    ''' <summary>
    ''' Is "Y" only between Enter in the barcode field and that field's LostFocus. A successful
    ''' lookup then moves focus to the quantity box, and every lookup path resets it to "N".
    ''' </summary>
    Dim isEnter As String = ""
    ''' <summary>
    ''' Is "Y" when the item came from a scan or a lookup dialog, and "N" when it was loaded by
    ''' clicking a grid row. With "N", BtnSave_Click skips the J64 price lookup and always takes the
    ''' update path.
    ''' </summary>
    Dim isEnterA As String = ""
    ''' <summary>
    ''' Holds a flag read from J60 at load. When it is "Y", UploadJ66 deletes each uploaded line
    ''' from J66.
    ''' </summary>
    Dim J60_04 As String = ""
    ''' <summary>
    ''' Holds the remote server address and database name. btnUpload_Click reads both from J60 and
    ''' uses them to build the connection strings there and in UploadJ66.
    ''' </summary>
    Dim IP As String = ""
    Dim DBname As String = ""
    ''' <summary>
    ''' Is False while the lookup dialog's checked items are saved one by one. Each insert then
    ''' skips the grid reload, and a single RefreshGrid runs after the batch.
    ''' </summary>
    Dim IsRefreshGrid As Boolean
    Dim IsCHK As Boolean
    ''' <summary>
    ''' Is the J66_50 sequence number for the next inserted line. RefreshGrid sets it to 1 when the
    ''' customer has no lines, otherwise to the highest existing value plus 1.
    ''' </summary>
    Dim MAXCNT As Integer

    Public Sub New()
        MyBase.New()
        '此為 Windows Form 設計工具所需的呼叫。
        InitializeComponent()

        '在 InitializeComponent() 呼叫之後加入任何初始設定。
    End Sub

    Private Sub PDA101_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim conn As New SqlCeConnection(ConnectStringCe)
        Dim cmd As SqlCeCommand
        conn.Open()
        cmd = New SqlCeCommand("", conn)
        ' The code treats a True result as the table being absent. Without J63 no barcode can be
        ' resolved, so the screen closes. Otherwise J66 and the grid style are built first,
        ' because the first RefreshGrid needs both.
        If ChkTableExists("J63", cmd) Then
            MsgBox("查無基本資料，請先點選基本資料下載!!")
            conn.Close()
            ' Closed once Show has finished: under Mono a Load that closes its form fails the Show.
            BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        Else
            conn.Close()
            IsRefreshGrid = True
            IsCHK = True
            CreateJ66()
            CreateGrid()
            ' Passing True loads an empty result with the full column set, so the grid shows its
            ' styled columns before any customer is chosen.
            RefreshGrid(True)
            J60_04 = String_ReturnCe("select J60_04 from J60 where 1=1 ")
            J62_01.Focus()
            J66_52.Text = "0"
        End If
    End Sub
    '*****************************建立出貨資料存放的Table
    Sub CreateJ66()
        Dim conn As New SqlCeConnection(ConnectStringCe)
        Dim cmd As SqlCeCommand
        conn.Open()
        cmd = New SqlCeCommand("", conn)
        ' J66 is created only when it is absent, so lines kept on the device survive restarts
        ' until uploaded. The unique index on (J66_01, J66_02) allows one line per customer and
        ' item, and saves check for an existing line first and update it instead.
        If ChkTableExists("J66", cmd) Then
            cmd.CommandText = ("create table J66 ( " & _
               " J66_01  nvarchar(8)   , J66_02  nvarchar(20)  , J66_09  nvarchar(30)  , J66_50  int , J66_51  decimal(11,3) , J66_52  decimal(9,0)  " & _
               ", J66_96  nvarchar(8)   , J66_97  datetime      , J66_98  nvarchar(8)   , J66_99  datetime       )" & _
               " ")
            cmd.ExecuteNonQuery()

            cmd.CommandText = ("CREATE UNIQUE INDEX J66_K ON J66 (J66_01,J66_02) " & _
               " ")
            cmd.ExecuteNonQuery()

        End If
        conn.Close()
    End Sub
    Sub CreateGrid()
        ' The order in which columns are added fixes the indexes Grid1_Click reads: 0 name, 1
        ' quantity, 2 unit, 3 price, 4 barcode, 5 item number, 6 remark.
        Dim tb As DataGridTableStyle
        Dim tsP1, tsP2, tsP3, tsP4, tsP5, tsP6, tsP7 As New DataGridTextBoxColumn
        tsP1.Format = ""
        tsP1.FormatInfo = Nothing
        tsP1.HeaderText = "品名"
        tsP1.MappingName = "J63_02"
        ' Widths are shares of a 240-pixel design width, scaled to the real screen; on a 480-pixel
        ' screen, 140/240 gives 280 pixels. The visible columns add up to 330/240 of the screen
        ' width.
        tsP1.Width = 140 / 240 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        tsP2.Format = ""
        tsP2.FormatInfo = Nothing
        tsP2.HeaderText = "數量"
        tsP2.MappingName = "J66_52"
        tsP2.Width = 20 / 240 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        tsP3.Format = ""
        tsP3.FormatInfo = Nothing
        tsP3.HeaderText = "單位"
        tsP3.MappingName = "J63_12"
        tsP3.Width = 20 / 240 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        tsP4.Format = ""
        tsP4.FormatInfo = Nothing
        tsP4.HeaderText = "單價"
        tsP4.MappingName = "J66_51"
        tsP4.Width = 55 / 240 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        tsP5.Format = ""
        tsP5.FormatInfo = Nothing
        tsP5.HeaderText = "條碼"
        tsP5.MappingName = "J63_08"
        ' Width 0 hides the barcode and item number but keeps them in the style, so Grid1_Click
        ' can still read them by index.
        tsP5.Width = 0
        tsP6.Format = ""
        tsP6.FormatInfo = Nothing
        tsP6.HeaderText = "品號"
        tsP6.MappingName = "J66_02"
        tsP6.Width = 0
        tsP7.Format = ""
        tsP7.FormatInfo = Nothing
        tsP7.HeaderText = "備註"
        tsP7.MappingName = "J66_09"
        tsP7.Width = 95 / 240 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        tb = New DataGridTableStyle
        tb.GridColumnStyles.Add(tsP1)
        tb.GridColumnStyles.Add(tsP2)
        tb.GridColumnStyles.Add(tsP3)
        tb.GridColumnStyles.Add(tsP4)
        tb.GridColumnStyles.Add(tsP5)
        tb.GridColumnStyles.Add(tsP6)
        tb.GridColumnStyles.Add(tsP7)
        ' Must match the table name RefreshGrid fills ("J66B") for this style to apply to the
        ' bound table.
        tb.MappingName = "J66B"
        Grid1.TableStyles.Add(tb)

    End Sub
    Private Sub RefreshGrid(ByVal Load As Boolean)
        Try
            Dim ad As SqlCeDataAdapter
            Dim conn As New SqlCeConnection(ConnectStringCe)
            Dim str As String
            Dim ds As New DataSet
            If (ds.Tables("J66B") IsNot Nothing) Then ds.Tables("J66B").Clear()
            str = ""
            ' Joins item name, barcode and unit from J63 onto the current customer's lines. A line
            ' whose item is not in J63 still appears, with empty J63 columns.
            str = "SELECT J66_01, J66_02, J66_09, J66_50, J66_51, J66_52, J63_02, J63_08, J63_12 " & _
                   " FROM J66 WITH (NOLOCK) " & _
                   " LEFT JOIN J63 WITH (NOLOCK) ON J66_02=J63_01 " & _
                   " WHERE 1=1 "
            If Load Then
                ' The condition 1=2 matches no row, so only the column schema comes back.
                str = str & " AND 1=2 "
            Else
                ' Doubling single quotes keeps a quote inside the SQL literal; for example, A'1
                ' becomes 'A''1'.
                str = str & " and J66_01 = '" & J62_01.Text.Trim.Replace("'", "''") & "' "
            End If
            ' Shows the newest lines first, since J66_50 grows with each insert.
            str = str & " ORDER BY J66_50 desc "
            conn.Open()
            ad = New SqlCeDataAdapter(str, conn)
            ad.Fill(ds, "J66B")
            Grid1.DataSource = ds.Tables("J66B")
            conn.Close()
            MAXCNT = 1
            If ds.Tables("J66B").Rows.Count = 0 Then
            Else
                ' Once the customer has lines, the customer field and its lookup button are
                ' locked, so new lines cannot be filed under another code.
                J62_01.ReadOnly = True
                btnOpWin.Visible = False
                J62_01.Enabled = False
                ' For example, existing J66_50 values 1, 2 and 5 give MAXCNT 6.
                MAXCNT = CInt(String_ReturnCe("SELECT MAX(J66_50) FROM  J66 WITH (NOLOCK) WHERE 1=1 and J66_01 = '" & J62_01.Text.Trim.Replace("'", "''") & "' ")) + 1
                ' ROWs holds the row last clicked in the grid, and that selection is restored
                ' after the reload; its text is converted to an index implicitly.
                If ROWs.Text.Trim = "" Then
                Else
                    Grid1.Select(ROWs.Text.Trim)
                    Grid1.CurrentRowIndex = ROWs.Text.Trim
                End If
            End If

        Catch ex As Exception
            ' Errors are only logged, and the grid keeps whatever it showed before.
            quameBex_log("PDA101：" & ex.Message.Trim, 0)
        End Try

    End Sub
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        DrawLabelOnPictureBox(PictureBox1, e.Graphics)
    End Sub
    Private Sub J66_52_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles J66_52.LostFocus
        ' A blank quantity becomes "0". Text that will not convert to Decimal, such as "1a", shows
        ' a prompt and returns focus to the box.
        If J66_52.Text.Trim = "" Then
            J66_52.Text = "0"
        End If
        Try
            Dim a As Decimal = J66_52.Text.Trim
        Catch ex As Exception
            MsgBox("請輸入數字!!")
            J66_52.Focus()
        End Try
        ResetInputMethod()

    End Sub
    ''' <summary>
    ''' Clears only the item fields after a save, update or delete; the customer fields stay, so the
    ''' next scan goes to the same customer.
    ''' </summary>
    Public Sub ClearITEM()
        J63_08.Text = ""
        J66_52.Text = "0"
        J66_09.Text = ""
        J63_01.Text = ""
        J63_02.Text = ""
    End Sub
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        If J62_01.Text.Trim = "" Then
            MsgBox("客戶代號不可空白!!")
            J62_01.Focus()
            Exit Sub
        End If
        ' Is called by the Save button, by SaveData on Enter, and once per checked row from the
        ' lookup dialog. J63_01 must already hold the item number, which SaveData, Grid1_Click or
        ' the dialog sets.
        If J63_08.Text.Trim = "" Then
            MsgBox("條碼不可空白!!")
            J63_08.Focus()
            Exit Sub
        End If
        Dim CHKcust As String = ""
        Dim CHKJ63_01 As String = ""
        CHKcust = J62_01.Text.Trim
        CHKJ63_01 = J63_01.Text.Trim
        If CHKJ63_01.Trim = "" Then
            MsgBox("查無此品名!!")
        Else
            Dim J64_51C As String = J64_51.Text.Trim
            ' For scanned or dialog-picked items, the unit price is read from J64 for this item
            ' and the customer's price class in J62_24A. A grid-loaded line keeps the price shown
            ' in J64_51.
            If isEnterA = "Y" Then
                J64_51C = String_ReturnCe("select J64_51 from J64 where J64_01='" & CHKJ63_01.Trim.Replace("'", "''") & "' and J64_05='" & J62_24A.Text.Trim.Replace("'", "''") & "'")
            End If
            Try
                ' Normalises the price as a decimal. A blank or non-numeric price, or no J64 row,
                ' becomes "0", so the non-empty price check below always passes.
                J64_51C = CDec(J64_51C).ToString
            Catch ex As Exception
                J64_51C = "0"
            End Try


            If CHKcust.Trim <> "" And CHKJ63_01.Trim <> "" And J64_51C.Trim <> "" Then
                Try
                    Dim b As String = ""
                    ' An existing line for this customer and item goes to BtnUpd, which changes
                    ' only quantity and remark, since the unique index would reject a second
                    ' insert. A grid-loaded line ("N") always takes this update path.
                    If isEnterA = "Y" Then
                        b = String_ReturnCe("select J66_01 from J66 where J66_01='" & CHKcust.Trim.Replace("'", "''") & "' and J66_02='" & CHKJ63_01.Trim.Replace("'", "''") & "'")
                    Else
                        b = "yes"
                    End If

                    If b.Trim <> "" Then
                        BtnUpd()
                        Exit Sub
                    End If
                    Dim conn As New SqlCeConnection(ConnectStringCe)
                    Dim cmd As SqlCeCommand
                    conn.Open()
                    cmd = New SqlCeCommand("", conn)
                    ' J66_97 takes the current time from the database engine, while J66_98 and
                    ' J66_99 are left empty.
                    cmd.CommandText = ("insert J66(" & _
                                 "J66_01,J66_02,J66_09,J66_50" & _
                                 ",J66_51,J66_52" & _
                                 ",J66_96,J66_97" & _
                                 ") select @J66_01,@J66_02,@J66_09,@J66_50" & _
                                 ",@J66_51,@J66_52" & _
                                 ",@J66_96,getdate() " & _
                                 " ")
                    cmd.Parameters.Clear()
                    cmd.Parameters.Add("@J66_01", SqlDbType.NVarChar).Value = CHKcust.Trim
                    cmd.Parameters.Add("@J66_02", SqlDbType.NVarChar).Value = CHKJ63_01.Trim
                    cmd.Parameters.Add("@J66_09", SqlDbType.NVarChar).Value = J66_09.Text.Trim
                    cmd.Parameters.Add("@J66_50", SqlDbType.Int).Value = MAXCNT
                    cmd.Parameters.Add("@J66_51", SqlDbType.NVarChar).Value = J64_51C.Trim

                    cmd.Parameters.Add("@J66_52", SqlDbType.NVarChar).Value = J66_52.Text.Trim
                    cmd.Parameters.Add("@J66_96", SqlDbType.NVarChar).Value = Form1.UserID.Text
                    Try
                        ' The Finally block closes the connection even when the insert fails. The
                        ' outer Catch then shows the failure message, and the fields stay filled.
                        cmd.ExecuteNonQuery()
                    Finally
                        conn.Close()
                    End Try
                    If IsRefreshGrid Then
                        RefreshGrid(False)
                    End If
                    ClearITEM()
                    J63_08.Focus()
                Catch ex As Exception
                    MsgBox("存檔失敗")
                End Try

            End If
        End If

    End Sub

    Sub BtnUpd()
        If J62_01.Text.Trim = "" Then
            MsgBox("客戶代號不可空白!!")
            J62_01.Focus()
            Exit Sub
        End If
        If J63_08.Text.Trim = "" Then
            MsgBox("條碼不可空白!!")
            J63_08.Focus()
            Exit Sub
        End If
        Dim CHKcust As String = ""
        ' Repeats the save checks, then confirms that the line exists before updating it. The key
        ' comes from J62_01 and J63_01, and the new quantity and remark pass to DataChang as @Key1
        ' and @key2.
        CHKcust = String_ReturnCe("select J66_01 from J66 where J66_01='" & J62_01.Text.Trim.Replace("'", "''") & "' and J66_02='" & J63_01.Text.Trim.Replace("'", "''") & "'")
        If CHKcust.Trim = "" Then
            MsgBox("查無此資料，請用儲存方式新增資料。")
            Exit Sub
        End If
        Try
            DataChang("UPDATE J66 SET J66_52=@Key1,J66_09=@key2 WHERE J66_01='" & J62_01.Text.Trim.Replace("'", "''") & "' AND J66_02='" & J63_01.Text.Trim.Replace("'", "''") & "'", J66_52.Text.Trim, J66_09.Text.Trim, "")
            RefreshGrid(False)
            ClearITEM()
            J63_08.Focus()
        Catch ex As Exception
            MsgBox("修改失敗")
        End Try
    End Sub
    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click
        If J62_01.Text.Trim = "" Then
            MsgBox("客戶代號不可空白!!")
            J62_01.Focus()
            Exit Sub
        End If
        If J63_08.Text.Trim = "" Then
            MsgBox("條碼不可空白!!")
            J63_08.Focus()
            Exit Sub
        End If
        Dim CHKcust As String = ""
        ' Deletion targets the line keyed by the current customer and item number, so J63_01 must
        ' hold the item of the line shown.
        CHKcust = String_ReturnCe("select J66_01 from J66 where J66_01='" & J62_01.Text.Trim.Replace("'", "''") & "' and J66_02='" & J63_01.Text.Trim.Replace("'", "''") & "'")
        If CHKcust.Trim = "" Then
            MsgBox("查無此資料，無法刪除資料。")
            Exit Sub
        End If

        Try
            Dim frm2 As New request
            frm2.Msg.Text = "確定要刪除該筆資料? "
            frm2.Msg3.Text = J63_02.Text.Trim & " / 數量：" & J66_52.Text.Trim
            frm2.ShowDialog()
            ' The request dialog leaves "Y" in YN on confirm. The grid is reloaded and the fields
            ' cleared whether or not the user confirmed.
            If frm2.YN.Text.Trim = "Y" Then
                DataChang("delete J66 where J66_01='" & J62_01.Text.Trim.Replace("'", "''") & "' and J66_02='" & J63_01.Text.Trim.Replace("'", "''") & "'", "", "", "")
            End If
            frm2.Dispose()
            RefreshGrid(False)
            ClearITEM()
            J63_08.Focus()
        Catch ex As Exception
            MsgBox("刪除失敗")
        End Try


    End Sub

    Private Sub btnOpWin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpWin2.Click, btnOpWin.Click
        isEnterA = "Y"
        ' The sender must be a PictureBox, because the cast would fail otherwise; btnOpWin opens
        ' the customer lookup and btnOpWin2 the item lookup.
        If CType(sender, PictureBox).Name = "btnOpWin" Then
            If Status = "PDA101_J62_01" Then
            Else
                Status = "PDA101_J62_01"
                J62_01.Focus()
            End If
        ElseIf CType(sender, PictureBox).Name = "btnOpWin2" Then
            If Status = "PDA101_J63_08" Then
            Else
                Status = "PDA101_J63_08"
                J63_08.Focus()
            End If
            ' Item lookup needs a customer with a price class, since the dialog receives J62_24A
            ' in Key3 and each saved item takes its price by that class.
            If J62_01.Text.Trim = "" Then
                MsgBox("請先輸入客戶!!")
                J62_01.Focus()
                Exit Sub
            End If
            If J62_24A.Text.Trim = "" Then
                MsgBox("查無此客戶 or 查無此客戶之單價類別")
                J62_01.Focus()
                Exit Sub
            End If
        End If

        Dim frm2 As New openwin
        ' Key tells the dialog what to list, and Key2 pre-filters by the text already typed.
        ' MutiSelect "Y" lets several items be checked.
        frm2.Key.Text = Status
        If Status = "PDA101_J62_01" Then
            If J62_01.Text.Trim <> "" Then
                frm2.Key2.Text = J62_01.Text.Trim
            End If
        End If
        If Status = "PDA101_J63_08" Then
            If J63_08.Text.Trim <> "" Then
                frm2.Key2.Text = J63_08.Text.Trim
            End If
            If J62_24A.Text.Trim <> "" Then
                frm2.Key3.Text = J62_24A.Text.Trim
            End If
            frm2.MutiSelect.Text = "Y"
        End If
        frm2.ShowDialog()
        '如果確認
        If frm2.YN.Text.Trim = "Y" Then
            Me.Refresh()
            ' The form stays disabled while the selections are applied, which blocks input during
            ' the saves.
            Me.Enabled = False
            Dim i As Integer = 0
            If Status = "PDA101_J63_08" Then
                ' Each row checked with "V" in column 0 is copied into the item fields and saved
                ' through BtnSave_Click. Dialog columns 6, 1, 5 and 7 hold item number, name,
                ' barcode and price, and the grid reload waits until all are saved.
                IsRefreshGrid = False
                For i = 0 To CType(frm2.Grid1.DataSource, DataTable).Rows.Count - 1
                    If frm2.Grid1(i, 0).ToString.Trim = "V" Then
                        J63_01.Text = frm2.Grid1(i, 6).ToString.Trim
                        J63_02.Text = frm2.Grid1(i, 1).ToString.Trim
                        J63_08.Text = frm2.Grid1(i, 5).ToString.Trim
                        J64_51.Text = frm2.Grid1(i, 7).ToString.Trim
                        BtnSave_Click(sender, e)
                    End If
                Next
                IsRefreshGrid = True
                J63_01.Focus()
            ElseIf Status = "PDA101_J62_01" Then
                Dim RowIndex1 As Integer = 0
                If frm2.RowIndex1.Text.Trim <> "" Then
                    ' The dialog returns the chosen row index as text; columns 0 to 2 of that row
                    ' give the customer code, name and price class.
                    RowIndex1 = CType(frm2.RowIndex1.Text, Integer)
                    Select Case Status
                        Case "PDA101_J62_01"
                            J62_01.Text = frm2.Grid1(RowIndex1, 0).ToString.Trim
                            J62_02.Text = frm2.Grid1(RowIndex1, 1).ToString.Trim
                            J62_24A.Text = frm2.Grid1(RowIndex1, 2).ToString.Trim
                            J62_01.Focus()
                    End Select
                End If
            End If
            RefreshGrid(False)
            Me.Enabled = True
        End If
        frm2.Dispose()
    End Sub
    Private Sub J62_01_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles J62_01.GotFocus
        Status = "PDA101_J62_01"
        ' The recorded value lets J62_01_LostFocus tell whether the code changed.
        J62_01o = J62_01.Text.Trim
        SetInputMethod(sender)
    End Sub
    Private Sub J63_08_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles J63_08.GotFocus
        Status = "PDA101_J63_08"
        J63_08o = J63_08.Text.Trim
        SetInputMethod(sender)
    End Sub
    Private Sub J66_09_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles J66_09.GotFocus
        SetInputMethod(sender)
    End Sub
    Private Sub SetInputMethod(ByVal sender As Object)
        Try
            ' Picks the on-screen input method by its display name: full-screen handwriting for
            ' customer, name and remark, and Zhuyin for barcode and quantity. When no name
            ' matches, the current method stays; any error, such as a sender that is not a
            ' TextBox, is ignored.
            Select Case CType(sender, TextBox).Name
                Case J62_01.Name, J62_02.Name, J66_09.Name
                    Dim iptMethod As InputMethod
                    For Each iptMethod In InputPanel1.InputMethods

                        If iptMethod.Name = "全螢幕手寫" Then
                            InputPanel1.CurrentInputMethod = iptMethod
                        End If
                    Next
                Case J63_08.Name, J66_52.Name

                    Dim iptMethod As InputMethod
                    For Each iptMethod In InputPanel1.InputMethods
                        If iptMethod.Name = "注音" Then
                            InputPanel1.CurrentInputMethod = iptMethod
                        End If
                    Next

            End Select
        Catch ex As Exception

        End Try

    End Sub

    Private Sub J62_01_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles J62_01.LostFocus
        ' A blank code clears name and price class. A changed code reloads both from J62, and they
        ' come back empty for an unknown code, which SaveData later rejects. The grid then shows
        ' that customer's lines.
        If J62_01.Text.Trim = "" Then
            J62_24A.Text = ""
            J62_02.Text = ""
            Exit Sub
        End If
        If J62_01o <> J62_01.Text.Trim Then
            J62_24A.Text = String_ReturnCe("select J62_24A from J62 where J62_01='" & J62_01.Text.Trim.Replace("'", "''") & "'")
            J62_02.Text = String_ReturnCe("select J62_02 from J62 where J62_01='" & J62_01.Text.Trim.Replace("'", "''") & "'")
        End If
        RefreshGrid(False)
        ResetInputMethod()
    End Sub
    Private Sub J63_08_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles J63_08.LostFocus
        ' When the barcode has changed, it is looked up in J63. A barcode entered without a
        ' customer, or with no J63 match, is cleared and focus returns, so it must be scanned
        ' again.
        If J63_08.Text.Trim = "" Then
            J63_02.Text = ""
            J63_01.Text = ""
        Else
            If J63_08o <> J63_08.Text.Trim Then
                If J62_01.Text.Trim = "" Then
                    MsgBox("請先輸入客戶代號!!")
                    J63_08.Text = ""
                    J63_08.Focus()
                    isEnter = "N"
                    Exit Sub
                End If
                J63_02.Text = ""
                J63_02.Text = String_ReturnCe("select J63_02 from J63 where J63_08='" & J63_08.Text.Trim.Replace("'", "''") & "'")
                If J63_02.Text.Trim = "" Then
                    MsgBox("查無該條碼之品名!!")
                    J63_08.Text = ""
                    J63_08.Focus()
                    isEnter = "N"
                    Exit Sub
                End If
                ' Only after Enter does it record the barcode as handled and move on to the
                ' quantity.
                If isEnter = "Y" Then
                    J63_08o = J63_08.Text.Trim
                    J66_52.Focus()
                End If
            End If
            isEnter = "N"
            ResetInputMethod()
        End If
    End Sub
    Private Sub J66_09_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles J66_09.LostFocus
        ResetInputMethod()
    End Sub
    Sub ResetInputMethod()
        ' When a method other than Zhuyin is active, this disables the input panel and switches
        ' back to Zhuyin. If Zhuyin is already current, the panel is left as it is.
        If InputPanel1.CurrentInputMethod.Name <> "注音" Then
            InputPanel1.Enabled = False
            Dim iptMethod As InputMethod
            For Each iptMethod In InputPanel1.InputMethods

                If iptMethod.Name = "注音" Then
                    InputPanel1.CurrentInputMethod = iptMethod
                End If
            Next

        End If

    End Sub
    Private Sub J62_01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles J62_01.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter runs the customer lookup at once; moving focus to the barcode field then fires
            ' LostFocus again with the same comparison.
            J62_01_LostFocus(sender, e)
            J63_08.Focus()
        End If
    End Sub
    Private Sub J63_08_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles J63_08.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Both flags are set before focus moves, so the barcode LostFocus triggered by the
            ' move sees isEnter "Y". isEnterA marks the item as scanned for BtnSave_Click.
            isEnterA = "Y"
            isEnter = "Y"
            J66_52.Focus()
        End If
    End Sub
    Private Sub J66_52_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles J66_52.KeyDown
        If e.KeyCode = Keys.Enter Then
            SaveData(sender, e)
        End If
    End Sub
    Private Sub J66_09_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles J66_09.KeyDown
        If e.KeyCode = Keys.Enter Then
            SaveData(sender, e)
        End If
    End Sub
    Public Sub SaveData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Re-reads the item number from the barcode, so a line typed without leaving the barcode
        ' field still has J63_01. It refuses to save while the customer name is empty, that is,
        ' when the code was not found in J62.
        J63_01.Text = String_ReturnCe("select J63_01 from J63 where J63_08='" & J63_08.Text.Trim.Replace("'", "''") & "'")
        If J62_02.Text.Trim = "" Then
            MsgBox("查無此客戶!!")
            J62_01.Focus()
            Exit Sub
        End If
        BtnSave_Click(sender, e)
    End Sub
    Private Sub J62_01_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles J62_01.TextChanged
        ' Assigning Text moves the caret to the start, so it is put back at the end for continued
        ' typing; for example, "ab1" is shown as "AB1".
        J62_01.Text = J62_01.Text.ToUpper()
        J62_01.SelectionStart = J62_01.Text.Length
        J62_01.ScrollToCaret()
    End Sub
    Private Sub Grid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Click
        Try
            ' Loads the clicked line into the edit fields, so Enter in quantity or remark updates
            ' it. Focus leaves the barcode field before its text is replaced, so that field's
            ' LostFocus runs against the old value; ROWs keeps the row for RefreshGrid to
            ' reselect.
            J66_09.Focus()
            Grid1.Enabled = False
            Dim m As Integer = Grid1.CurrentRowIndex
            Grid1.Select(m)
            isEnterA = "N"
            J63_01.Text = Grid1.Item(m, 5).ToString.Trim
            J63_02.Text = Grid1.Item(m, 0).ToString.Trim
            J63_08.Text = Grid1.Item(m, 4).ToString.Trim
            J66_52.Text = Grid1.Item(m, 1).ToString.Trim
            J66_09.Text = Grid1.Item(m, 6).ToString.Trim
            J64_51.Text = Grid1.Item(m, 3).ToString.Trim
            J66_52.Focus()
            Grid1.Enabled = True
            ROWs.Text = m.ToString
        Catch ex As Exception
            Grid1.Enabled = True
        End Try

    End Sub
    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        Dim frm2 As New bluetooth
        ' Opens the bluetooth form modally with the customer code, the customer name and a count
        ' of 1.
        frm2.J66_01.Text = J62_01.Text.Trim
        frm2.J66_01c.Text = J62_02.Text.Trim
        frm2.txtCount.Text = "1"
        frm2.ShowDialog()
        ' Left to the finalizer, the screen's Dispose under Mono lays out its disposed owner and fails.
        frm2.Dispose()
    End Sub

    Private Sub J66_52_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles J66_52.GotFocus
        ' Selecting all lets the new quantity overwrite the "0" placeholder.
        J66_52.SelectAll()
    End Sub

    '上傳
    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        Dim i As Integer = 0
        Try
            ' The count comes back as text and is converted to Integer. A failure, such as a
            ' missing J66, shows the no-data message instead.
            i = String_ReturnCe("select count(*) from J66 where 1=1 ")
            If i <= 0 Then
                MsgBox("目前無補貨資料!!")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("查無資料，請先至巡補作業新增!!")
            Exit Sub
        End Try
        Me.Enabled = False

        Message.Visible = True
        IP = String_ReturnCe("select J60_01 from J60 where 1=1 ")
        DBname = String_ReturnCe("select J60_02 from J60 where 1=1 ")
        Dim isNet As Boolean = True
        ' The 3-second connection timeout keeps the reachability test short; a failed open marks
        ' the server as unreachable.
        Dim sqlConnection1 As New SqlConnection("Data Source=" & IP & ";Initial Catalog=" & DBname & ";Persist Security Info=True;User ID=sa;Password=YOUR_PASSWORD;Connection Timeout=3")
        Try
            Message.Text = "檢查網路連線.."
            sqlConnection1.Open()
            sqlConnection1.Close()
        Catch ex As Exception
            isNet = False
        End Try

        If isNet Then
            Message.Text = "資料上傳.."
            UploadJ66()
        Else
            '呼叫網路電話3G網路連結
            Dim proc As System.Diagnostics.Process
            Dim procInfo As System.Diagnostics.ProcessStartInfo
            proc = New System.Diagnostics.Process
            procInfo = New System.Diagnostics.ProcessStartInfo
            ' Runs the external switch program with "/FM -OFF" and waits 10 seconds before testing
            ' the network. The same program runs with "/FM -ON" once the upload attempt ends.
            procInfo.Arguments = "/FM -OFF"
            procInfo.FileName = "\Program Files\quameBex\CmdSwitch.exe"

            proc.StartInfo = procInfo
            proc.Start()
            Message.Text = "啟動3G網路.."
            Thread.Sleep(10000)
            Dim i1 As Integer = 0
            ' Makes up to four HTTP GET attempts, each with a 2-second pause, a 10-second timeout
            ' and a further 2-second pause after a failure. With the first 10 seconds, the wait
            ' can reach about 66 seconds. The first response ends the loop and allows the upload.
            While i1 < 4
                Try
                    i1 = i1 + 1

                    Message.Text = "建立連線.."
                    Dim wrq As WebRequest = WebRequest.Create("Http://google.com")
                    Thread.Sleep(2000)
                    Message.Text = "連線中.."
                    Dim myReq As System.Net.HttpWebRequest = wrq
                    Me.Enabled = True
                    myReq.Timeout = 10000
                    myReq.Method = "GET"

                    Dim myResp As System.Net.WebResponse = myReq.GetResponse()
                    isNet = True
                    myResp.Close()
                    Exit While
                Catch ex As Exception
                    Message.Text = "連線異常.."
                    Thread.Sleep(2000)
                    Continue While
                End Try


            End While
            Me.Enabled = False
            If isNet = False Then
                Message.Text = "上傳失敗.."
            Else
                '上傳
                Message.Text = "資料上傳.."
                UploadJ66()
                Message.Text = "上傳成功.."
            End If
            Me.Enabled = False
            Message.Text = "關閉3G連線.."

            Dim proc2 As System.Diagnostics.Process
            Dim procInfo2 As System.Diagnostics.ProcessStartInfo


            proc2 = New System.Diagnostics.Process
            procInfo2 = New System.Diagnostics.ProcessStartInfo
            procInfo2.Arguments = "/FM -ON"
            procInfo2.FileName = "\Program Files\quameBex\CmdSwitch.exe"
            proc2.StartInfo = procInfo2
            proc2.Start()
            Thread.Sleep(5000)

        End If
        Message.Visible = False
        Me.Enabled = True
        ' The screen closes after every upload attempt that got past the count check, whether or
        ' not the upload succeeded.
        Me.Close()
    End Sub
    '上傳
    Sub UploadJ66()
        ' Uploads J66 customer by customer into the remote J35 table. Each batch commits on its
        ' own, so a failure part way leaves earlier batches on the server and, with J60_04 "Y",
        ' already removed from J66.
        quameBex_log("訂貨資料上傳開始", 0)
        Dim sqlConnection1 As New SqlConnection("Data Source=" & IP & ";Initial Catalog=" & DBname & ";Persist Security Info=True;User ID=sa;Password=YOUR_PASSWORD")
        Dim conn As New SqlCeConnection(ConnectStringCe)
        Dim sDEL As String = ""
        Dim sDELi As Integer = 0
        Dim sSQL As String = ""
        Try
            Dim rowX As DataRow
            ' This yyyy/MM/dd text is both the J35_02 value and the key for numbering, so J35_50
            ' numbering continues separately for each customer and date.
            Dim add_date As String = Now.ToString("yyyy/MM/dd")
            Dim tbH As DataTable
            Dim ds As New DataSet
            If (ds.Tables("Header") IsNot Nothing) Then ds.Tables("Header").Clear()

            Dim ad As SqlCeDataAdapter
            Dim str As String = ""
            str = "SELECT J66_01 " & _
                   " FROM J66 WITH (NOLOCK) " & _
                   " WHERE 1=1 " & _
                   " GROUP BY J66_01 " & _
                   " ORDER BY J66_01 "
            conn.Open()
            ad = New SqlCeDataAdapter(str, conn)
            ad.Fill(ds, "Header")
            tbH = ds.Tables("Header")
            If tbH.Rows.Count = 0 Then
                MsgBox("查無資料，請先至巡補作業新增")
                Me.Enabled = True
                Exit Sub
            End If
            Dim tb As DataTable
            sqlConnection1.Open()
            sDEL = "" '判斷發現同品號刪除SQL語法
            For Each rowX In tbH.Rows
                Dim sql As String = ""
                sql = rowX("J66_01").ToString.Trim
                If sql.Trim = "" Then
                Else
                    If (ds.Tables("J66") IsNot Nothing) Then ds.Tables("J66").Clear()
                    str = "SELECT J66_01,J66_02,J66_09,J66_52" & _
                         " FROM J66 WITH (NOLOCK) " & _
                         " WHERE J66_01='" & sql.Trim.Replace("'", "''") & "' " & _
                         " ORDER BY J66_01 "
                    Dim ad1 As New SqlCeDataAdapter(str, conn)
                    If (ds.Tables("J66") IsNot Nothing) Then ds.Tables("J66").Clear()
                    ad1.Fill(ds, "J66")
                    tb = ds.Tables("J66")

                    ProgressBar1.Visible = True
                    ProgressBar1.Maximum = 100
                    ProgressBar1.Value = 0
                    ProgressBar1.Maximum = tb.Rows.Count

                    Dim J35_50 As String = "1"
                    ' Gets the starting number from the server. For example, an existing maximum
                    ' of 5 for this customer today gives 6, and the following lines take 7, 8 and
                    ' so on; with no rows it is 1.
                    Dim command11 As SqlCommand = New SqlCommand("SELECT ISNULL(Max(J35_50),0)+1 FROM J35 WITH (NOLOCK) WHERE J35_01='" & sql.Replace("'", "''") & "' AND J35_02='" & add_date & "'", sqlConnection1)
                    Dim sdr11 As SqlDataReader = command11.ExecuteReader()
                    If sdr11.Read() Then
                        J35_50 = sdr11.Item(0).ToString
                    End If
                    sdr11.Close()
                    Dim command As SqlCommand = New SqlCommand("", sqlConnection1)
                    Dim rowS As DataRow
                    For Each rowS In tb.Rows
                        sDELi = sDELi + 1
                        ' Up to 20 INSERT statements are joined with semicolons and sent as one
                        ' command.
                        sSQL = sSQL & " INSERT J35 (J35_01,J35_02,J35_03,J35_06,J35_09,J35_50,J35_52,J35_96,J35_97)" & _
                               " values ('" & rowS("J66_01").ToString.Trim.Replace("'", "''") & "'" & _
                               ",'" & add_date & "'" & _
                               ",'" & rowS("J66_02").ToString.Trim.Replace("'", "''") & "'" & _
                               ",'" & (UserID.Text.Trim.Replace("'", "''")) & "'" & _
                               ",'" & rowS("J66_09").ToString.Trim.Replace("'", "''") & "'" & _
                               ",'" & (J35_50) & "'" & _
                               ",'" & rowS("J66_52").ToString.Trim.Replace("'", "''") & "'" & _
                               ",'" & (UserID.Text.Trim.Replace("'", "''")) & "'" & _
                               ",CONVERT(VARCHAR,GETDATE(),120)) ; "
                        ' With J60_04 "Y", each queued line's key joins an OR list. Those lines
                        ' are deleted from J66 only after their batch has executed on the server.
                        If J60_04 = "Y" Then
                            If sDEL = "" Then
                                sDEL = "(J66_01='" & rowS("J66_01").ToString.Trim.Replace("'", "''") & "'" & _
                                       " AND J66_02='" & rowS("J66_02").ToString.Trim.Replace("'", "''") & "')"
                            Else
                                sDEL = sDEL & " or (J66_01='" & rowS("J66_01").ToString.Trim.Replace("'", "''") & "'" & _
                                       " AND J66_02='" & rowS("J66_02").ToString.Trim.Replace("'", "''") & "')"
                            End If
                        End If

                        ' A full batch of 20 is sent, then its local lines are deleted. For
                        ' example, 45 lines go out as 20, 20, then 5 after the loop.
                        If sDELi = 20 Then
                            command.CommandText = sSQL
                            command.ExecuteNonQuery()
                            If sDEL <> "" Then
                                DataChang("DELETE J66 WHERE " & sDEL, "", "", "")
                                sDEL = ""
                            End If
                            sSQL = ""
                            sDELi = 0
                        End If
                        J35_50 = (CType(J35_50, Integer) + 1).ToString
                        ProgressBar1.Value += 1
                    Next
                    If sSQL <> "" Then
                        command.CommandText = sSQL
                        command.ExecuteNonQuery()
                    End If
                    If sDEL <> "" Then
                        DataChang("DELETE J66 WHERE " & sDEL, "", "", "")
                    End If
                    sSQL = ""
                    sDELi = 0
                End If
            Next
            ProgressBar1.Visible = False
            MsgBox("資料已上傳成功!!")
            quameBex_log("資料已上傳成功", 0)
            conn.Close()
            sqlConnection1.Close()
        Catch ex As Exception
            ' Logs the exception together with the statements still queued, that is, the batch
            ' being built or sent.
            Me.Enabled = True
            ProgressBar1.Visible = False
            MsgBox("資料上傳失敗!!")
            quameBex_log("資料上傳失敗:" & ex.ToString, 0)
            quameBex_log("SQL語法:" & sSQL, 0)
            conn.Close()
            sqlConnection1.Close()
        End Try
    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Dim frm2 As New request
        frm2.Msg2.Text = "確定是否返回??"
        frm2.ShowDialog()
        ' Closes only when the request dialog returns "Y".
        If frm2.YN.Text.Trim = "Y" Then
            Me.Close()
        End If
    End Sub

End Class
