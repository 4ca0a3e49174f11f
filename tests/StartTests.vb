''' <summary>Tests of the start, the first run and 系統設定.</summary>
Module StartTests

    Public Sub StartShowsLoginWithItsPicture()
        StaffDatabase()
        Dim shown As String = ""
        [Then](Sub(f)
                   Dim l As login = CType(f, login)
                   ' Checked inside the step because the picture can only be seen while login is
                   ' open.
                   Check(l.PictureBox1.Image IsNot Nothing, "login has no picture")
                   shown = l.msg1.Text
                   l.btnCancel.PerformClick()
               End Sub)
        BaseForm.Main()
        Check(shown.StartsWith("帳號最近更新日期："), "login said " & shown)
    End Sub

    Public Sub StartWithAnUnreadableDatabaseStillShowsLogin()
        ' 1024 x characters cannot be opened as a database, yet login must still appear, with
        ' nothing after the prefix.
        File.WriteAllText(Database, New String("x"c, 1024))
        Dim shown As String = Nothing
        [Then](Sub(f)
                   shown = CType(f, login).msg1.Text
                   CType(f, login).btnCancel.PerformClick()
               End Sub)
        BaseForm.Main()
        Check(shown = "帳號最近更新日期：", "login said " & shown)
    End Sub

    ''' <summary>
    ''' Nothing is set up after Reset deleted the database, so this is a first run and the settings
    ''' screen opens before login.
    ''' </summary>
    Public Sub FirstRunOpensSettingsAndCreatesTheDatabase()
        Dim server As String = "", path As String = "", logOn As Boolean
        ' Steps run in the order their windows appear, so this one must meet PDA100 and the next
        ' one login; the other way round, the casts would fail.
        [Then](Sub(f)
                   Dim s As PDA100 = CType(f, PDA100)
                   server = s.J60_01.Text
                   path = s.J60_07.Text
                   logOn = s.J60_06.Checked
                   s.BtnExit.PerformClick()
               End Sub)
        Dim notice As String = ""
        [Then](Sub(f)
                   notice = CType(f, login).msg1.Text
                   CType(f, login).btnCancel.PerformClick()
               End Sub)
        BaseForm.Main()
        Check(File.Exists(Database), "no database")
        Check(notice = "* 初次使用系統請先下載人員檔", "login said " & notice)
        Check(server = "203.0.113.40,5613" AndAlso path.EndsWith("/Download/") AndAlso logOn, "settings shown: " & server & " " & path)
        ' Exactly one row, so the first run seeds J60 once and does not add a second row.
        Check(String_ReturnCe("select count(*) from J60 where J60_00='1'") = "1", "J60 not seeded once")
    End Sub

    Public Sub SettingsAreSavedAndShownAgain()
        StaffDatabase()
        Dim again As PDA100 = Nothing
        [Then](Sub(f)
                   Dim l As login = CType(f, login)
                   l.MenuItem1.PerformClick()
                   Dim s As PDA100 = Find(Of PDA100)()
                   s.J60_01.Text = "127.0.0.1,14330"
                   s.J60_02.Text = "shopdat"
                   s.J60_05.Text = "0012F3A4B5C6"
                   s.J60_06.Checked = False
                   s.J60_07.Text = "http://127.0.0.1:8000/"
                   ' MenuItem2 saves and closes the screen, so reopening it must read the values
                   ' back from J60.
                   s.MenuItem2.PerformClick()
                   l.MenuItem1.PerformClick()
                   again = Find(Of PDA100)()
                   Check(again IsNot s, "the saved screen stayed open")
                   Check(again.J60_01.Text = "127.0.0.1,14330" AndAlso again.J60_02.Text = "shopdat" AndAlso again.J60_05.Text = "0012F3A4B5C6" AndAlso again.J60_07.Text = "http://127.0.0.1:8000/", "not saved: " & again.J60_01.Text & " " & again.J60_05.Text)
                   Check(Not again.J60_06.Checked, "debug log not saved")
                   again.BtnExit.PerformClick()
                   l.btnCancel.PerformClick()
               End Sub)
        BaseForm.Main()
        Check(Said("存檔完成!!"), "no 存檔完成")
    End Sub

End Module
