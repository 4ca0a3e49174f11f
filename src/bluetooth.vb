' Runs a Windows Mobile form that loads order lines from a local SQL CE database, builds a text
' label from them, and sends it line by line over a Bluetooth serial link to a printer through
' UniServer.dll. The print handler validates the form, calls ChkConnect to load the Bluetooth port
' and open its COM handle, sends each copy, and on a send error tears the link down and
' reconnects. The handles live in shared fields, and the Finally block always releases them so the
' next print starts a fresh connection. The Bluetooth radio state is read at start-up, toggled
' through BthUtil.dll, and tracked by a SystemState change event.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.IO.Ports
Imports System.Data.SqlServerCe
Imports Microsoft.WindowsMobile.Status
Public Class bluetooth

    <DllImport("UniServer.dll")> _
    Public Shared Function uniLoadBTPort(ByVal szMacAddr As String, ByVal dwPortNum As UInt32) As IntPtr
    End Function

    <DllImport("UniServer.dll")> _
    Public Shared Function uniLoadBTPort2(ByVal szMacAddr As String, ByRef dwPortNum As UInt32) As IntPtr
    End Function

    <DllImport("UniServer.dll")> Public Shared Function _
        uniUnloadBTPort(ByVal hBTDevice As IntPtr) As UInt32
    End Function

    <DllImport("UniServer.dll")> Public Shared Function _
    uniOpenComport(ByVal dwComport As UInt32, ByVal dwBaudRate As UInt32) As IntPtr
    End Function

    <DllImport("UniServer.dll")> Public Shared Function _
        uniCloseComport(ByVal hComport As IntPtr) As UInt32
    End Function

    <DllImport("uniServer.dll")> Public Shared Function _
    uniComSend(ByVal hComport As IntPtr, ByVal lpBuffer As Byte(), ByVal dwNumberOfBytesToWrite As UInt32) As UInt32
    End Function
    ''' <summary>
    ''' Shared handles are zero when no link is open; ChkConnect and the cleanup code test against
    ''' IntPtr.Zero, so every close must also reset them to zero.
    ''' </summary>
    Public Shared hBt As IntPtr = IntPtr.Zero
    Public Shared hCom As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Filled by reference in uniLoadBTPort2 and then passed to uniOpenComport, so the COM port
    ''' opened is the one the Bluetooth load reported.
    ''' </summary>
    Public Shared PortNo As UInt32 = 0

    Dim StartupPath As String = String.Empty
    Dim PrintFile As String = String.Empty

    Public Sub New()
        MyBase.New()

        '此為 Windows Form 設計工具所需的呼叫。
        InitializeComponent()

        '在 InitializeComponent() 呼叫之後加入任何初始設定
        StartupPath = System.IO.Path.GetDirectoryName _
                     (System.Reflection.[Assembly].GetExecutingAssembly().Location)
        '載入標籤資料
        PrintFile = System.IO.Path.Combine(StartupPath, "Print.txt")
        ' If either file is missing, a message is shown and Application.Exit is called, but the
        ' rest of the constructor still runs.
        If File.Exists(PrintFile) = False Then
            MessageBox.Show("Print.txt檔不存在", "BluetoothPrintTest", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Application.Exit()
        End If
        If File.Exists(System.IO.Path.Combine(StartupPath, "Uniserver.dll")) = False Then
            MessageBox.Show("Uniserver.dll不存在", "BluetoothPrintTest", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Application.Exit()
        End If
        ' The printer MAC address comes from the J60 table's first J60_05 value and can be edited
        ' before printing.
        Me.address.Text = DataModule.String_ReturnCe("select J60_05 from J60 where 1=1")
        Me.txtCount.Text = "1"
        Me.txtDelay.Text = "3"
        Me.txtCount.Focus()
        Me.txtCount.SelectAll()
        Dim dwMode As RadioMode = RadioMode.PowerOff
        BthGetMode(dwMode)
        ' Only Connectable (1) counts as on; Discoverable (2) and PowerOff both fall to the off
        ' branch.
        If dwMode = RadioMode.Connectable Then
            btnBlue.Text = "關閉"
            Me.blueState.Text = "on"
        Else
            btnBlue.Text = "開啟"
            Me.blueState.Text = "off"
        End If

    End Sub

    ''' <summary>
    ''' 監控藍芽狀態
    ''' </summary>
    ''' <remarks></remarks>
    Friend WithEvents bsp As New SystemState(SystemProperty.BluetoothStatePowerOn)
    Enum RadioMode
        Connectable = 1
        Discoverable = 2
        PowerOff = 0
    End Enum
    Private Sub button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the J66/J63 rows once, validates the inputs, connects, then sends the same label
    ''' txtCount times. Every Exit Sub inside Try still runs Finally, which closes the link and
    ''' re-enables the controls.
    ''' </summary>
    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim SDA As SqlCeDataAdapter
        Dim strsql As String, intErr As UInt32

        Dim conn As SqlCeConnection
        Try
            '開啟資料庫連線
            conn = New SqlCeConnection(DataModule.ConnectStringCe())
            Dim ds As New DataSet
            If ds.Tables("J66S") IsNot Nothing Then
                ds.Tables("J66S").Clear()
            End If
            strsql = ""
            strsql = "SELECT J66_01, J66_02, J66_09, J66_51, convert(dec(9,0),J66_52) as J66_52, J63_02, J63_08,J63_04 ,J63_12  " & _
                     " FROM J66 WITH (NOLOCK)  " & _
                     " LEFT JOIN J63 WITH (NOLOCK) ON J66_02=J63_01  " & _
                     " WHERE 1=1 "
            ' The J66_01 filter and its parameter are added under the same condition, so the SQL
            ' and the parameter list always match.
            If Me.J66_01.Text.Trim <> "" Then
                strsql = strsql & " and J66_01 = @J66_01 "
            End If
            strsql = strsql & " ORDER BY J66_50 desc "

            conn.Open()
            SDA = New SqlCeDataAdapter(strsql, conn)
            If Me.J66_01.Text.Trim <> "" Then
                SDA.SelectCommand.Parameters.AddWithValue("@J66_01", Me.J66_01.Text.Trim)
            End If
            SDA.Fill(ds, "J66S")
            conn.Close()


            DataModule.quameBex_log(Now.ToString("yyyy/MM/dd") & " 客戶 " & Me.J66_01c.Text.Trim & " ***標籤列印作業開始***", 1)

            '.....Disable Button and Text
            Button1.Enabled = InlineAssignHelper(Button2.Enabled, InlineAssignHelper(Me.txtCount.Enabled, False))

            If Me.address.Text.Trim = String.Empty Then
                MessageBox.Show("請輸入MAC Address", "列印標籤", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                '.....Enabled Button and Text
                Button1.Enabled = InlineAssignHelper(Button2.Enabled, InlineAssignHelper(Me.txtCount.Enabled, True))
                '.....Enabled Button and Text
                Exit Sub
            End If
            ' The address must be exactly 12 characters, which is the MAC written without
            ' separators.
            If Me.address.Text.Length <> 12 Then
                MessageBox.Show("格式錯誤", "列印標籤", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                '.....Enabled Button and Text
                Button1.Enabled = InlineAssignHelper(Button2.Enabled, InlineAssignHelper(Me.txtCount.Enabled, True))
                '.....Enabled Button and Text
                Exit Sub
            End If

            If Me.txtCount.Text.Trim = String.Empty Then
                MessageBox.Show("請輸入列印張數", "列印標籤", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                '.....Enabled Button and Text
                Button1.Enabled = InlineAssignHelper(Button2.Enabled, InlineAssignHelper(Me.txtCount.Enabled, True))
                '.....Enabled Button and Text
                Exit Sub
            ElseIf Integer.Parse(Me.txtCount.Text) = 0 Then
                MessageBox.Show("列印張數不可為零", "列印標籤", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                '.....Enabled Button and Text
                Button1.Enabled = InlineAssignHelper(Button2.Enabled, InlineAssignHelper(Me.txtCount.Enabled, True))
                '.....Enabled Button and Text
                Exit Sub
            End If
            If Me.blueState.Text = "off" Then
                MsgBox("請先開啟藍芽!!")
                Exit Sub
            End If
            ' Returns early without printing when neither the Bluetooth port nor the COM port
            ' could be opened.
            If ChkConnect() = False Then
                Exit Sub
            End If
            Dim strPrint As String = String.Empty
            Using sr As StreamReader = New StreamReader(PrintFile, System.Text.Encoding.Default)
                strPrint = sr.ReadToEnd()
            End Using
            intErr = 0
            strPrint = strPrint.Replace("{J66_01c}", Me.J66_01c.Text.Trim & "　")
            Dim i As Integer, i1 As Integer, i2 As Integer, XaryStr As String(), h As Integer, CB As Byte()

            ' The loop variable can be decremented inside to retry a copy, so the counter is not a
            ' plain copy count.
            For i = 1 To Integer.Parse(Me.txtCount.Text)
                Application.DoEvents()
                ' The array has indexes 0 through 2500. The header fills 0 to 5, each row adds 5
                ' lines, and 2 closing lines follow, so at most 498 rows fit before an index
                ' overflows.
                ReDim XaryStr(2500)
                XaryStr(1) = "JOURNAL"
                XaryStr(2) = "SETMAG 1 2"
                XaryStr(3) = "T 55 2 150 0 範例商行"
                XaryStr(4) = "SETMAG 1 2"
                XaryStr(5) = "T 55 2 20 70 " & Me.J66_01c.Text.Trim & "　"
                i2 = 5
                ' Row positions start at 135 and rise by 30 per row. For example, three rows are
                ' placed at 135, 165 and 195.
                h = 135
                Dim h1 As Integer = 0
                For Each dr As DataRow In ds.Tables("J66S").Rows
                    i2 = i2 + 1
                    DataModule.quameBex_log(dr("J63_04").ToString.Trim & " ******", 1)
                    XaryStr(i2) = "SETMAG 1 1"
                    i2 = i2 + 1
                    XaryStr(i2) = "T 55 2 20 " & h.ToString.Trim & " " & dr("J63_04").ToString.Trim & "　"
                    i2 = i2 + 1
                    XaryStr(i2) = "T 55 2 110 " & h.ToString.Trim & " " & dr("J63_02").ToString.Trim & "　"
                    i2 = i2 + 1
                    XaryStr(i2) = "T 55 2 480 " & h.ToString.Trim & " " & dr("J66_52").ToString.Trim & "　"
                    i2 = i2 + 1
                    XaryStr(i2) = "T 55 2 530 " & h.ToString.Trim & " " & dr("J63_12").ToString.Trim & "　"
                    h = h + 30
                    h1 = h1 + 1
                Next
                ' The header figure grows with the row count: three rows give 3 × 36 + 180 = 288.
                ' It is written to slot 0 after the loop because the row count is only known then.
                h1 = h1 * 36 + 180
                XaryStr(0) = "! 0 200 200 " & h1.ToString & " 1"
                i2 = i2 + 1 : XaryStr(i2) = "SETMAG 0 0"
                i2 = i2 + 1 : XaryStr(i2) = "PRINT"

                ' Slots beyond the last filled index are Nothing and are skipped, so only the
                ' lines built above are sent, in index order.
                For i1 = 0 To XaryStr.Length - 1  '送打印
                    If XaryStr(i1) Is Nothing OrElse XaryStr(i1).Trim = String.Empty Then
                        Continue For
                    End If

                    ' Each line is encoded with the device default code page and ends in CRLF
                    ' before being sent. A 10 ms pause follows each send.
                    CB = System.Text.Encoding.Default.GetBytes(XaryStr(i1) + vbCrLf)
                    intErr = uniComSend(hCom, CB, CB.Length)
                    Threading.Thread.Sleep(10)
                    ' A non-zero result triggers a retry. With i decremented and the inner loop
                    ' left, the outer For increments i back, so the failed copy is sent again from
                    ' its first line. For example, a failure on copy 2 sets i to 1, and the next
                    ' pass prints copy 2 again.
                    If intErr <> 0 Then
                        i = i - 1
                        MessageBox.Show("列印出現問題，按下確認後將重新連線!")
                        If hCom <> IntPtr.Zero Then
                            uniCloseComport(hCom)
                            hCom = IntPtr.Zero
                        End If
                        ' Both handles are cleared before ChkConnect, because ChkConnect
                        ' reconnects only when hBt is zero.
                        If hBt <> IntPtr.Zero Then
                            uniUnloadBTPort(hBt)
                            hBt = IntPtr.Zero
                        End If
                        Threading.Thread.Sleep(300)
                        If ChkConnect() = False Then
                            Exit Sub
                        End If
                        Exit For
                    End If
                Next
            Next

            DataModule.quameBex_log(Now.ToString("yyyy/MM/dd") & " 客戶 " & Me.J66_01c.Text.Trim & " 列印完成", 0)
        Finally
            ' The COM handle is closed before the Bluetooth port is unloaded, and both are zeroed,
            ' so each print run ends disconnected.
            If hCom <> IntPtr.Zero Then
                uniCloseComport(hCom)
                hCom = IntPtr.Zero
            End If
            If hBt <> IntPtr.Zero Then
                uniUnloadBTPort(hBt)
                hBt = IntPtr.Zero
            End If
            If conn IsNot Nothing Then conn.Close()
            '.....Enabled Button and Text
            Button1.Enabled = InlineAssignHelper(Button2.Enabled, InlineAssignHelper(Me.txtCount.Enabled, True))
            '.....Enabled Button and Text
        End Try


        ' Reached only when the Try block finishes normally; an Exit Sub or an exception skips
        ' this log line.
        DataModule.quameBex_log("***標籤列印作業結束***", 2)


    End Sub

    ''' <summary>
    ''' Opens the link only when hBt is zero. Each open gets up to three attempts. If hBt is already
    ''' set, it returns True without checking hCom.
    ''' </summary>
    Private Function ChkConnect() As Boolean
        Cursor.Current = Cursors.WaitCursor
        If hBt = IntPtr.Zero Then  '怕人工拔掉USB
            For ii As Integer = 0 To 2
                hBt = uniLoadBTPort2(Me.address.Text, PortNo)
                If hBt <> IntPtr.Zero Then Exit For
            Next
            If hBt = IntPtr.Zero Then
                MessageBox.Show("Bluetooth open fial")
                Cursor.Current = Cursors.Default
                Return False
            End If

            For i As Integer = 0 To 2
                hCom = uniOpenComport(PortNo, 9600)
                If hCom <> IntPtr.Zero Then
                    Exit For
                End If
            Next

            ' If the COM open fails, the loaded Bluetooth port is unloaded too, so hBt and hCom
            ' are either both set or both zero.
            If hCom = IntPtr.Zero Then
                uniUnloadBTPort(hBt)
                hBt = IntPtr.Zero
                MessageBox.Show("Bluetooth open fial")
                Cursor.Current = Cursors.Default
                Return False
            End If
        End If
        Cursor.Current = Cursors.Default
        Return True
    End Function

    Private Sub textBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Accepts only digits and control keys such as backspace, by marking every other key as
        ' handled.
        e.Handled = Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Returns the value it assigns, so calls can be nested to set several targets in one
    ''' expression.
    ''' </summary>
    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        DataModule.DrawLabelOnPictureBox(Me.PictureBox1, e.Graphics)
    End Sub

    ''' <summary>
    ''' Decides the action from the current button caption. The caption and the state label are
    ''' updated later by bsp_changed when the radio state actually changes.
    ''' </summary>
    Private Sub btnBlue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlue.Click
        If Me.btnBlue.Text = "關閉" Then
            BthSetMode(RadioMode.PowerOff)
        Else
            BthSetMode(RadioMode.Connectable)
        End If
    End Sub
    ''' <summary>
    ''' 檢查藍芽裝置狀態
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="args"></param>
    ''' <remarks></remarks>
    Private Sub bsp_changed(ByVal sender As Object, ByVal args As ChangeEventArgs) Handles bsp.Changed
        ' A new value of 1 means the radio is powered on; any other value shows the off state.
        If (args.NewValue = 1) Then
            btnBlue.Text = "關閉"
            Me.blueState.Text = "on"
        Else
            btnBlue.Text = "開啟"
            Me.blueState.Text = "off"
        End If
    End Sub
    ''' <summary>
    ''' BthUtil.dll設定藍芽裝置狀態
    ''' </summary>
    ''' <param name="dwMode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DllImport("BthUtil.dll", SetLastError:=True)> _
    Public Shared Function BthSetMode(ByVal dwMode As RadioMode) As Int32
    End Function
    ''' <summary>
    ''' BthUtil.dll取得藍芽裝置狀態
    ''' </summary>
    ''' <param name="dwMode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DllImport("BthUtil.dll", SetLastError:=True)> _
    Public Shared Function BthGetMode(ByRef dwMode As RadioMode) As Int32
    End Function

    Private Sub txtCount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCount.KeyDown
        ' Enter starts printing directly, with Nothing passed for sender and event arguments.
        If e.KeyCode = Keys.Enter Then
            Call button1_Click(Nothing, Nothing)
        End If
    End Sub
End Class
