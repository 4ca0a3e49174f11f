''' <summary>Tests of the activity log, login and the main menu.</summary>
Module LoginTests

    ''' <summary>
    ''' Account and password are entered by pressing Enter in each box rather than clicking the
    ''' login button; for account A001 with password 1234 the main menu's title must name the user.
    ''' </summary>
    Public Sub EnterInThePasswordLogsInWithTheUsersName()
        StaffDatabase()
        Dim title As String = ""
        [Then](Sub(f)
                   Dim l As login = CType(f, login)
                   l.TextBox1.Text = "A001"
                   Press(l.TextBox1, Keys.Enter)
                   l.TextBox2.Text = "1234"
                   ' Set up before the Enter in the password box, the step that is expected to
                   ' open the main menu.
                   [Then](Sub(m)
                              title = m.Text
                              Logout(CType(m, Form1))
                          End Sub)
                   Press(l.TextBox2, Keys.Enter)
                   l.btnCancel.PerformClick()
               End Sub)
        BaseForm.Main()
        Check(title = "使用者：王小明", "main menu title " & title)
    End Sub

    ''' <summary>
    ''' An unknown account and then a known account with the wrong password are tried on one login
    ''' screen; each must give exactly its own message, in that order, and leave its own line in the
    ''' log file.
    ''' </summary>
    Public Sub UnknownAccountAndWrongPasswordEachGetTheirMessageAndLogLine()
        StaffDatabase()
        [Then](Sub(f)
                   Dim l As login = CType(f, login)
                   l.TextBox1.Text = "Z999"
                   l.TextBox2.Text = "1234"
                   l.btnlogin.PerformClick()
                   l.TextBox1.Text = "A001"
                   l.TextBox2.Text = "4321"
                   l.btnlogin.PerformClick()
                   l.btnCancel.PerformClick()
               End Sub)
        BaseForm.Main()
        Check(String.Join("|", Messages) = "帳號輸入錯誤!!|密碼輸入錯誤!!", "messages " & String.Join("|", Messages))
        Dim log As String = File.ReadAllText(LogFile)
        ' Each log entry is expected to end with CRLF right after the message text.
        Check(log.Contains("帳號輸入錯誤" & vbCrLf) AndAlso log.Contains("密碼輸入錯誤" & vbCrLf), "log " & log)
    End Sub

    ''' <summary>
    ''' A confirmed MenuItem2 produces the delete action that must then appear in the log as the
    ''' user's name followed by 手動刪除補貨; MenuItem1 opens the PDA100 screen, whose size label is read
    ''' before the log is shown and cleared.
    ''' </summary>
    Public Sub ActionsAreLoggedWithTheUserAndTheLogIsShownAndCleared()
        StaffDatabase()
        Lines("C01")
        Dim shown As String = "", size As String = ""
        LoginThen(Sub(m)
                      Answer("Y")
                      m.MenuItem2.PerformClick()
                      m.MenuItem1.PerformClick()
                      Dim s As PDA100 = Find(Of PDA100)()
                      size = s.flength.Text
                      [Then](Sub(f)
                                 shown = CType(f, cmartlog).log.Text
                                 CType(f, cmartlog).MenuItem1.PerformClick()
                             End Sub)
                      s.OpenLog.PerformClick()
                      Answer("Y")
                      s.ClearLog.PerformClick()
                      ' After clearing, the file may keep at most two bytes and the size label
                      ' must read 0KB.
                      Check(s.flength.Text = "0KB" AndAlso New FileInfo(LogFile).Length <= 2, "log not cleared")
                      s.BtnExit.PerformClick()
                      Logout(m)
                  End Sub)
        BaseForm.Main()
        Check(shown.Contains(" 王小明 手動刪除補貨" & vbCrLf), "log shown: " & shown)
        ' The size label is expected to be the shown text's length times two bytes, in KB rounded
        ' by CInt: 1000 characters give 2000/1024 ≈ 1.95, shown as 2KB; 0KB is also accepted.
        Check(size = CInt(shown.Length * 2 / 1024).ToString & "KB" OrElse size = "0KB", "size " & size)
        Check(Said("清除記錄檔完成!!"), "no 清除記錄檔完成")
    End Sub

    ''' <summary>
    ''' Each confirmation on the main menu must act only on Y: N to delete keeps all three J66 lines
    ''' and Y removes them, N to initialise keeps the database file and Y removes it, and N to log
    ''' out leaves the menu visible.
    ''' </summary>
    Public Sub MainMenuCountsDeletesInitialisesAndLogsOutOnlyWhenConfirmed()
        StaffDatabase()
        Lines("C01", "C01", "C02")
        Dim stillOpen As Boolean
        LoginThen(Sub(m)
                      ' Opening the menu is expected to report unsent counts per customer: two
                      ' lines for 客戶甲 (C01) and one for 客戶乙 (C02), as made by the Lines call
                      ' above.
                      Check(Messages.Exists(Function(t) t.Contains("客戶甲:2" & vbCrLf) AndAlso t.Contains("客戶乙:1" & vbCrLf)), "counts on opening: " & String.Join("|", Messages))
                      Messages.Clear()
                      m.BtnQry.PerformClick()
                      Check(Messages.Exists(Function(t) t.Contains("客戶甲:2" & vbCrLf)), "counts on 未上傳筆數")
                      Answer("N")
                      m.MenuItem2.PerformClick()
                      Check(String_ReturnCe("select count(*) from J66") = "3", "deleted after cancel")
                      Answer("Y")
                      m.MenuItem2.PerformClick()
                      Check(String_ReturnCe("select count(*) from J66") = "0" AndAlso Said("刪除補貨資料完成!!"), "not deleted")
                      Answer("N")
                      m.MenuItem3.PerformClick()
                      Check(File.Exists(Database), "database removed after cancel")
                      Answer("Y")
                      m.MenuItem3.PerformClick()
                      Check(Not File.Exists(Database) AndAlso Said("初始資料庫完成!!"), "database kept")
                      Answer("N")
                      m.MenuItem4.PerformClick()
                      ' Read right after the refused log-out and before Logout, so it reflects
                      ' only the N answer.
                      stillOpen = m.Visible
                      Logout(m)
                  End Sub)
        BaseForm.Main()
        Check(stillOpen, "logged out after cancel")
    End Sub

End Module
