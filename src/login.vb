' Windows Mobile login form that checks an account and password against a local SQL Server CE copy
' of the personnel table J61 and opens the main form on success. It can refresh that copy from a
' server view over SqlClient. On load, the form sends the user to the download screen if the local
' database file is missing. Otherwise it shows the date of the last refresh, which is kept in J60.
' Closing the form, by cancel or otherwise, writes the battery suspend timeout to the registry.
Imports System.Net
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.IO
Imports Microsoft.WindowsMobile.Status
Imports Microsoft.Win32
Public Class login

    Public Sub New()
        MyBase.New()


        InitializeComponent()

    End Sub

    Private Sub btnlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlogin.Click
        loginIn() '登入
    End Sub
    ''' <summary>
    ''' Shows its own error message and log entry for failures and returns 0 or 3; on success it
    ''' returns 2 without a message and leaves the account's J61_02 value in user_name for loginIn.
    ''' </summary>
    Function Verify() As Integer
        '驗證帳號與密碼
        Dim conn As SqlCeConnection
        Dim dr1 As SqlCeDataReader

        Dim cmd1 As SqlCeCommand
        Dim ss As String
        Dim errCode As Integer = 0      '2：帳號名稱與密碼皆正確
        Try
            ' The account is looked up alone first, so a missing account is reported apart from a
            ' wrong password. An empty result leaves errCode at 0.
            ss = String_ReturnCe("select J61_01 from J61 where J61_01='" & TextBox1.Text.Trim.Replace("'", "''") & "' ")

            If ss <> "" Then
                conn = New SqlCeConnection(ConnectStringCe()) 'new connection object  
                ' The second query matches the account and the password together, so a row here
                ' means both are right. The password is passed through kmConvertPwd before it is
                ' compared with J61_03.
                cmd1 = New SqlCeCommand("select J61_02 from J61 where J61_01=@J61_01 and J61_03=@J61_03 ", conn)
                cmd1.Parameters.Add("@J61_01", SqlDbType.NVarChar).Value = TextBox1.Text.Trim
                cmd1.Parameters.Add("@J61_03", SqlDbType.NVarChar).Value = kmConvertPwd(TextBox2.Text.Trim)
                conn.Open()   ' open connection  
                dr1 = cmd1.ExecuteReader()
                If dr1.Read() Then
                    user_name.Text = dr1.Item(0).ToString
                    dr1.Close()
                    conn.Close()
                    Return 2
                Else
                    errCode = 3
                    dr1.Close()
                    conn.Close()
                End If
            End If

        Catch ex As Exception
            ' The exception is swallowed, and errCode keeps whatever value it had reached. So a
            ' failure before the password check is reported below as a wrong account, and a later
            ' one as a wrong password.
            If conn IsNot Nothing Then conn.Close()
        End Try
        If errCode = 0 Then
            MsgBox("帳號輸入錯誤!!", MsgBoxStyle.OkOnly, Nothing)  ' 0：帳號輸入錯誤!!
            quameBex_log("帳號輸入錯誤", 0)
            Return 0
        Else
            MsgBox("密碼輸入錯誤!!", MsgBoxStyle.OkOnly, Nothing)  ' 3：密碼輸入錯誤!!
            quameBex_log("密碼輸入錯誤", 0)
            Return 3
        End If

    End Function
    ''' <summary>
    ''' Verify's numeric result is kept as text in the status label, and that label is what the
    ''' check below reads; any value other than "1" or "2" leaves the form as it is.
    ''' </summary>
    Public Sub loginIn()
        status.Text = Verify().ToString
        If status.Text.Trim = "1" Or status.Text.Trim = "2" Then
            quameBex_log(user_name.Text.Trim & " 登入系統", 4)
            'show form
            Dim f As Form1 = Form1
            f.Text = "使用者：" & user_name.Text
            f.UserID.Text = TextBox1.Text.Trim
            ' The filter J61_00='1' matches the rows written by the download, which sets J61_00 to
            ' "1" for every row.
            f.UserID2.Text = String_ReturnCe("select J61_12 from J61 where J61_00='1' and J61_01='" & f.UserID.Text.Trim.Replace("'", "''") & "'")
            f.ShowDialog()
            ' ShowDialog blocks until the main form closes; only then are the inputs and labels
            ' cleared for the next login.
            TextBox1.Text = ""
            TextBox2.Text = ""
            user_name.Text = ""
            status.Text = ""
            InputPanel1.Enabled = False
        End If
    End Sub
    Private Sub login_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The file path is fixed. Without the local database there is no J61 to check against, so
        ' the download form is opened modally first.
        If Not File.Exists("\program files\quamebex\cmartmb.sdf") Then
            '判斷是否有LOCAL檔，沒有就請先下載人員檔
            msg1.Text = "* 初次使用系統請先下載人員檔"
            Dim pda As New PDA100
            pda.ShowDialog()
        Else
            TextBox1.Focus()
            ' Convert style 111 formats J60_03 as yyyy/mm/dd.
            msg1.Text = "帳號最近更新日期：" & String_ReturnCe("select convert(nvarchar,J60_03,111) from J60 where J60_00='1'")
        End If

    End Sub
    
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            TextBox2.Focus()   '如果輸入帳號，按enter跳到密碼輸入
        End If

    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            loginIn()        ' 登入
        End If
    End Sub

    ''' <summary>
    ''' Sets status to "0" so no logged-in state remains. The registry write is wrapped in an empty
    ''' catch, so a missing key or access error does not stop the forms from closing.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        status.Text = "0"
        Try
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Power\Timeouts", True)
            key.SetValue("BattSuspendTimeout", 300)  '單位為秒(1200秒=20分鐘)
        Catch ex As Exception
        End Try
        BaseForm.Close()
        Me.Close()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim pda As New PDA100
        pda.Show()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        quameBex_log("帳號資料更新開始", 0)
        ' The form stays disabled during the download. The connection-failure branch and the
        ' local write's Finally enable it again before leaving.
        Me.Enabled = False
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 0

        Dim conn2 As SqlConnection 'SQL Connection Object
        Dim conn1 As SqlCeConnection
        Dim Icmd1 As SqlClient.SqlDataAdapter
        Dim ds As New DataSet()   'ADO.NET DataSet object to hold records
        Dim ip, db As String
        ' The server address and database name come from the local J60 table. The login name and
        ' password come from the application settings.
        ip = String_ReturnCe("select J60_01 from J60 where 1=1 ")
        db = String_ReturnCe("select J60_02 from J60 where 1=1 ")


        conn2 = New SqlConnection("Data Source=" & ip & ";Initial Catalog=" & db & ";Persist Security Info=True;User ID=" & ConfigurationManager.AppSettings("ServerUser") & ";Password=" & ConfigurationManager.AppSettings("ServerPassword"))    ' make connection string
        Try
            conn2.Open()   ' 試著連線
            Icmd1 = New SqlClient.SqlDataAdapter("select V02_00A,V02_01,V02_02,V02_03,V02_12 from V02 ", conn2)   ' the sql command query you want Data Select to be in this step
            Icmd1.Fill(ds, "V02")  ' move the data back to local table

        Catch ex As Exception
            conn2.Close()
            Me.Enabled = True
            ProgressBar1.Visible = False
            ProgressBar1.Value = 1
            MsgBox("連線失敗，請確認網路是否連線或主機IP、資料庫設定!!", MsgBoxStyle.OkOnly, Nothing)
            quameBex_log("連線失敗，請確認網路是否連線或主機IP、資料庫設定", 0)
            Exit Sub
        End Try
        ' The server connection is closed before any local write, so the rest of the method works
        ' only on the DataSet filled above.
        conn2.Close()

        conn1 = New SqlCeConnection(ConnectStringCe())
        ' Only SqlCeException is caught here; the Finally still re-enables the form and releases
        ' the connection for any other exception.
        Try
            conn1.Open()
            Dim cmd1 As New SqlCeCommand("", conn1)
            '更新資料 Write the local table
            If ChkTableExists("J61", cmd1) Then
                cmd1.CommandText = "create table J61 (  J61_00  nvarchar(1)  , J61_00A nvarchar(1)  , J61_01  nvarchar(8)  , J61_02  nvarchar(10) , J61_03  nvarchar(12) , J61_12  nvarchar(8)   ) "
                cmd1.ExecuteNonQuery()
                cmd1.CommandText = "CREATE UNIQUE INDEX J61_K ON J61 (J61_00,J61_01)  "
                cmd1.ExecuteNonQuery()
                ' 如有該table則將裡面的資料歸零
            Else
                cmd1.CommandText = "DELETE J61 "
                cmd1.ExecuteNonQuery()
            End If
            ' The bar's maximum is the row count, and each insert adds one. For example, 250 rows
            ' fill the bar at 250; with zero rows the loop does nothing and J61 stays empty.
            ProgressBar1.Maximum = ds.Tables("V02").Rows.Count
            cmd1.CommandText = "insert J61 values(@J61_00,@J61_00A,@J61_01,@J61_02,@J61_03,@J61_12) "
            Dim dr As DataRow
            For Each dr In ds.Tables("V02").Rows  ' for each row return back
                '更新資料 Write the local table
                cmd1.Parameters.Clear()
                cmd1.Parameters.Add("@J61_00", SqlDbType.NVarChar).Value = "1"
                cmd1.Parameters.Add("@J61_00A", SqlDbType.NVarChar).Value = dr("V02_00A").ToString.Trim
                cmd1.Parameters.Add("@J61_01", SqlDbType.NVarChar).Value = dr("V02_01").ToString.Trim
                cmd1.Parameters.Add("@J61_02", SqlDbType.NVarChar).Value = dr("V02_02").ToString.Trim
                cmd1.Parameters.Add("@J61_03", SqlDbType.NVarChar).Value = dr("V02_03").ToString.Trim
                cmd1.Parameters.Add("@J61_12", SqlDbType.NVarChar).Value = dr("V02_12").ToString.Trim
                cmd1.ExecuteNonQuery()
                ProgressBar1.Value += 1  ' 進度顯示
            Next

            '更新結束回頭更改最近資料日期
            cmd1.CommandText = "update J60 set J60_03=getdate() "
            cmd1.ExecuteNonQuery()

            ProgressBar1.Visible = False
            Me.Enabled = True
            MsgBox("帳號資料更新完成!!", MsgBoxStyle.OkOnly, Nothing)
            msg1.Text = "帳號最近更新日期：" & String_ReturnCe("select convert(nvarchar,J60_03,111) from J60 where J60_00='1'")
            quameBex_log("帳號資料更新完成", 0)
            ' Invalidating the picture box raises its Paint event, which redraws it through
            ' DrawLabelOnPictureBox.
            PictureBox1.Invalidate()
        Catch ex As SqlCeException
            ShowCEErrors(ex)
        Finally
            ProgressBar1.Visible = False
            Me.Enabled = True
            conn1.Close()
            ds.Clear()
            conn1.Dispose()
            GC.Collect()
        End Try

    End Sub


    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint

        DrawLabelOnPictureBox(PictureBox1, e.Graphics)
    End Sub

    Private Sub login_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Up Then
        End If
        If e.KeyCode = Keys.Down Then
        End If
        If e.KeyCode = Keys.Left Then
        End If
        If e.KeyCode = Keys.Right Then
        End If
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub

 
    ''' <summary>
    ''' Starts the executable at this fixed path with fixed arguments and does not wait for it to
    ''' exit.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim myProcess As New Process
        Dim myProcessStartInfo As New ProcessStartInfo
        myProcessStartInfo.Arguments = "/FM -ON"
        myProcessStartInfo.FileName = "\Program Files\quameBex\CmdSwitch.exe"
        myProcess.StartInfo = myProcessStartInfo
        myProcess.Start()
    End Sub

    ''' <summary>
    ''' The first address is tried with the WiFi error text. If it fails or does not answer "OK",
    ''' the second address is tried with the GPRS text. Each result is shown in a message box.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim Req1 As WebRequest
        Dim Req2 As WebRequest
        Req1 = WebRequest.Create("http://downloads.example/download/quameBex/%E4%B8%BB%E7%A8%8B%E5%BC%8F/")
        Req2 = WebRequest.Create("http://downloads.example/download/quameBex/")
        Dim resp As HttpWebResponse
        Req1.Credentials = CredentialCache.DefaultCredentials
        Try
            resp = Req1.GetResponse()
        Catch ex As Exception
            MsgBox("Error : " & ex.Message & vbCrLf & "En WiFi")
        End Try
        ' resp stays Nothing when the first request threw, so that case falls into the second
        ' attempt.
        If resp IsNot Nothing AndAlso resp.StatusDescription.ToUpper = "OK" Then
            MsgBox(resp.StatusDescription & " " & resp.ResponseUri.AbsoluteUri)
        Else
            Req2.Credentials = CredentialCache.DefaultCredentials
            If resp IsNot Nothing Then resp.Close()
            Try
                resp = Req2.GetResponse()
            Catch ex As Exception
                MsgBox("Error : " & ex.Message & vbCrLf & "En GPRS")
                Exit Sub
            End Try
            If resp.StatusDescription.ToUpper = "OK" Then
                MsgBox("XX" & resp.StatusDescription & " " & resp.ResponseUri.AbsoluteUri)
            Else
                MsgBox("No se conecta ni WiFi ni GPRS")
            End If
        End If
        resp.Close()
    End Sub

    ''' <summary>
    ''' UseShellExecute is False, so the browser executable is run directly with the page address as
    ''' its argument.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim myProcess As New Process
        Dim myProcessStartInfo As New ProcessStartInfo
        myProcessStartInfo.Arguments = "http://downloads.example/download/quameBex/%E4%B8%BB%E7%A8%8B%E5%BC%8F/"
        myProcessStartInfo.FileName = "\Windows\iexplore.exe"
        myProcessStartInfo.UseShellExecute = False
        myProcess.StartInfo = myProcessStartInfo
        myProcess.Start()
    End Sub

    Private Sub login_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

    End Sub

    ''' <summary>
    ''' Writes the same 300-second timeout as the cancel button. Any close of the form therefore
    ''' leaves this value in place, and errors are ignored.
    ''' </summary>
    Private Sub login_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Power\Timeouts", True)
            key.SetValue("BattSuspendTimeout", 300)  '單位為秒(1200秒=20分鐘)
        Catch ex As Exception
        End Try
    End Sub

 
End Class
