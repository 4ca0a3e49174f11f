''' <summary>
''' Plays the user at the program's modal windows, so that no test waits on one: every message box
''' is read and closed, and each other modal window gets the next step that the test queued with
''' Then. A failure inside a step is kept, every window is closed, and Done reports it.
''' </summary>
Module Ui
    Public Const Folder As String = "/program files/quamebex/"
    Public Const Database As String = Folder & "cmartmb.sdf"
    Public Const LogFile As String = Folder & "cmartlog.txt"

    ''' <summary>The texts of the message boxes closed so far.</summary>
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Steps As New Queue(Of Action(Of Form))
    Private ReadOnly Seen As New HashSet(Of Form)
    Private ReadOnly Failures As New List(Of String)
    Private WithEvents Watch As New Timer With {.Interval = 30}

    Sub Reset()
        For Each f As Form In OpenForms()
            f.Close()
        Next
        quameBex.My.MyProject.Forms.Form1 = Nothing
        Messages.Clear() : Steps.Clear() : Seen.Clear() : Failures.Clear()
        File.Delete(Database)
        File.Delete(LogFile)
        Watch.Start()
    End Sub

    Sub Done()
        If Steps.Count > 0 Then Failures.Add(Steps.Count & " step(s) never reached")
        If Failures.Count > 0 Then Throw New Exception(String.Join("; ", Failures))
    End Sub

    ''' <summary>What to do with the next modal window that is not a message box.</summary>
    Sub [Then](ByVal stepAction As Action(Of Form))
        Steps.Enqueue(stepAction)
    End Sub

    ''' <summary>Answers the next confirmation (request) with 確定 ("Y") or 取消 ("N").</summary>
    Sub Answer(ByVal yn As String)
        [Then](Sub(f)
                   Dim r As request = CType(f, request)
                   If yn = "Y" Then r.Button2.PerformClick() Else r.Button1.PerformClick()
               End Sub)
    End Sub

    Sub Check(ByVal condition As Boolean, ByVal what As String)
        If Not condition Then Throw New Exception(what)
    End Sub

    ''' <summary>True when a message box said exactly this.</summary>
    Function Said(ByVal text As String) As Boolean
        Return Messages.Contains(text)
    End Function

    Function OpenForms() As List(Of Form)
        Return Application.OpenForms.Cast(Of Form)().ToList()
    End Function

    Function Find(Of T As Form)() As T
        Return OpenForms().OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>Raises a control's own event, as a tap or a key would.</summary>
    Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
    End Sub

    Sub Press(ByVal c As Control, ByVal key As Keys)
        If Not c.Focused Then c.Focus()
        Raise(c, "OnKeyDown", New KeyEventArgs(key))
    End Sub

    Sub Tap(ByVal c As Control)
        Raise(c, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Runs SQL on the local database, with @p0, @p1 … bound to the values.</summary>
    Sub Sql(ByVal text As String, ByVal ParamArray values As Object())
        Dim conn As New SqlCeConnection(ConnectStringCe)
        conn.Open()
        Try
            Dim cmd As New SqlCeCommand(text, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>The settings database as the first run leaves it, with staff A001/1234 (王小明).</summary>
    Sub StaffDatabase()
        CreateJ60()
        Sql("create table J61 (J61_00 nvarchar(1), J61_00A nvarchar(1), J61_01 nvarchar(8), J61_02 nvarchar(10), J61_03 nvarchar(12), J61_12 nvarchar(8))")
        Sql("insert J61 values('1','1','A001','王小明',@p0,'S01')", kmConvertPwd("1234"))
    End Sub

    ''' <summary>Customers C01 客戶甲 (price class 01) and C02 客戶乙 (class 02), one unuploaded line for each code given, and an empty product table J63.</summary>
    Sub Lines(ByVal ParamArray customerOfEachLine As String())
        Sql("create table J62 (J62_01 nvarchar(8), J62_02 nvarchar(50), J62_22 nvarchar(120), J62_24A nvarchar(8), J62_41 nvarchar(08))")
        Sql("insert J62 (J62_01,J62_02,J62_24A) values ('C01','客戶甲','01')")
        Sql("insert J62 (J62_01,J62_02,J62_24A) values ('C02','客戶乙','02')")
        Sql("create table J63 (J63_01 nvarchar(20), J63_02 nvarchar(60), J63_04 nvarchar(8), J63_08 nvarchar(16), J63_12 nvarchar(6), J63_22 nvarchar(10))")
        Sql("create table J66 (J66_01 nvarchar(8), J66_02 nvarchar(20), J66_09 nvarchar(30), J66_50 int, J66_51 decimal(11,3), J66_52 decimal(9,0), J66_96 nvarchar(8), J66_97 datetime, J66_98 nvarchar(8), J66_99 datetime)")
        For i As Integer = 0 To customerOfEachLine.Length - 1
            Sql("insert J66 (J66_01,J66_02,J66_50,J66_51,J66_52) values (@p0,@p1,@p2,10,@p3)", customerOfEachLine(i), "P" & i.ToString("000"), i + 1, i + 1)
        Next
    End Sub

    Private Server As Process
    Private ServerPath As String

    ''' <summary>
    ''' Serves tests/data (I06.txt, I04.txt, V34.txt) on 127.0.0.1 with Python's static file server,
    ''' once a run, and returns the folder's address for 基本資料路徑.
    ''' </summary>
    Function BasicDataPath() As String
        If Server Is Nothing Then
            Dim port As Integer = FreePort()
            Dim data As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../data"))
            Server = Process.Start(New ProcessStartInfo("python3", "-m http.server " & port & " --bind 127.0.0.1 --directory """ & data & """") With {.UseShellExecute = False, .RedirectStandardError = True})
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Server.Kill()
            ServerPath = "http://127.0.0.1:" & port & "/"
            WaitFor(port)
        End If
        Return ServerPath
    End Function

    Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function

    Sub WaitFor(ByVal port As Integer)
        For i As Integer = 1 To 100
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                    Return
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Throw New Exception("nothing listens on port " & port)
    End Sub

    Private BackOfficeServer As Process
    Private BackOfficePort As Integer
    Private Catalogs As Integer

    ''' <summary>
    ''' Starts the back-office server stand-in once a run and points 系統設定 at it, with a catalog of
    ''' the test's own; returns that catalog's database file.
    ''' </summary>
    Function BackOffice() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "quamebex-backoffice")
        If BackOfficeServer Is Nothing Then
            BackOfficePort = FreePort()
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
            Dim exe As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/TdsServer/bin/Debug/net48/TdsServer.exe"))
            BackOfficeServer = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & BackOfficePort & " """ & folder & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() BackOfficeServer.Kill()
            WaitFor(BackOfficePort)
        End If
        Catalogs += 1
        Sql("update J60 set J60_01=@p0, J60_02=@p1", "127.0.0.1," & BackOfficePort, "shop" & Catalogs)
        ' The stand-in makes V02 and J35 at the first login to a catalog.
        Using c As New SqlClient.SqlConnection("Data Source=127.0.0.1," & BackOfficePort & ";Initial Catalog=shop" & Catalogs & ";User ID=sa;Password=test")
            c.Open()
        End Using
        Return Path.Combine(folder, "shop" & Catalogs & ".db")
    End Function

    ''' <summary>Runs SQL on a back-office database file, as the README's sqlite3 does; returns column 0 of the first row.</summary>
    Function ServerSql(ByVal db As String, ByVal text As String, ByVal ParamArray values As Object()) As String
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & db)
            conn.Open()
            Dim cmd As New Mono.Data.Sqlite.SqliteCommand(text, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return Convert.ToString(cmd.ExecuteScalar())
        End Using
    End Function

    ''' <summary>Points 基本資料路徑 at the test data and runs 基本資料下載 from the main menu.</summary>
    Sub Download(ByVal m As Form1)
        Sql("update J60 set J60_07=@p0", BasicDataPath())
        Answer("Y")
        m.DownLoad.PerformClick()
    End Sub

    ''' <summary>登出, confirmed.</summary>
    Sub Logout(ByVal m As Form1)
        Answer("Y")
        m.MenuItem4.PerformClick()
    End Sub

    ''' <summary>Opens 巡補作業 from the main menu and enters the customer's code, as a user does.</summary>
    Function Replenishment(ByVal m As Form1, ByVal customer As String) As PDA101
        m.PDA101.PerformClick()
        Dim p As PDA101 = Find(Of PDA101)()
        Type(p.J62_01, customer)
        Press(p.J62_01, Keys.Enter)
        Return p
    End Function

    ''' <summary>Types into a box the way a user does: focus first, then the text.</summary>
    Sub Type(ByVal c As Control, ByVal text As String)
        c.Focus()
        c.Text = text
    End Sub

    ''' <summary>Logs in through the login screen as A001 and hands the main menu to the step.</summary>
    Sub LoginThen(ByVal mainMenu As Action(Of Form1))
        [Then](Sub(f)
                   Dim l As login = CType(f, login)
                   l.TextBox1.Text = "A001"
                   l.TextBox2.Text = "1234"
                   [Then](Sub(m) mainMenu(CType(m, Form1)))
                   l.btnlogin.PerformClick()
                   l.btnCancel.PerformClick()
               End Sub)
    End Sub

    Private Sub RunStep(ByVal stepAction As Action(Of Form), ByVal f As Form)
        Try
            stepAction(f)
        Catch ex As Exception
            Failures.Add(f.Name & ": " & ex.ToString())
            For Each o As Form In OpenForms()
                o.Enabled = True
                o.Close()
            Next
        End Try
    End Sub

    Private Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watch.Tick
        ' Only the newest modal window can be the one that waits for the user.
        Dim f As Form = OpenForms().LastOrDefault(Function(o) o.Modal AndAlso o.Visible)
        If f IsNot Nothing AndAlso Seen.Add(f) Then
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.Close()
            ElseIf Steps.Count = 0 Then
                Failures.Add("no step for " & f.Name)
                f.Close()
            Else
                ' Run after this tick, so that the timer goes on ticking for the windows the step opens.
                Dim stepAction As Action(Of Form) = Steps.Dequeue()
                f.BeginInvoke(New MethodInvoker(Sub() RunStep(stepAction, f)))
            End If
        End If
    End Sub
End Module
