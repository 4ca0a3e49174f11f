''' <summary>Tests of 下載人員 and 上傳, against the back-office server stand-in.</summary>
Module ServerTests

    ''' <summary>
    ''' The local J61 starts with only A001 while the server's V02 holds B002 and B003, so exactly
    ''' two J61 rows afterwards means the download replaced the table rather than adding to it. Both
    ''' sides store passwords through kmConvertPwd, so signing in with 5678 works only if B002's
    ''' stored password came across as it was.
    ''' </summary>
    Public Sub StaffDownloadReplacesJ61AndTheNewStaffCanLogIn()
        StaffDatabase()
        Dim server As String = BackOffice()
        ServerSql(server, "insert into V02 values ('1','B002','李大同',@p0,'S02')", kmConvertPwd("5678"))
        ServerSql(server, "insert into V02 values ('1','B003','陳小華',@p0,'S03')", kmConvertPwd("0000"))
        Dim shown As String = "", title As String = ""
        ' The main-menu step is queued before btnlogin is pressed, so it is next in the queue when
        ' the main menu appears; btnCancel closes login only after that step has logged out.
        [Then](Sub(f)
                   Dim l As login = CType(f, login)
                   l.MenuItem2.PerformClick()
                   shown = l.msg1.Text
                   l.TextBox1.Text = "B002"
                   l.TextBox2.Text = "5678"
                   [Then](Sub(m)
                              title = m.Text
                              Logout(CType(m, Form1))
                          End Sub)
                   l.btnlogin.PerformClick()
                   l.btnCancel.PerformClick()
               End Sub)
        BaseForm.Main()
        Check(Said("帳號資料更新完成!!") AndAlso shown = "帳號最近更新日期：" & Now.ToString("yyyy/MM/dd"), "download: " & shown)
        Check(String_ReturnCe("select count(*) from J61") = "2" AndAlso String_ReturnCe("select J61_12 from J61 where J61_01='B003'") = "S03", "J61 not replaced")
        ' title is set only when the main menu opened, so an empty title means the B002 login
        ' failed.
        Check(title = "使用者：李大同", "new staff login: " & title)
    End Sub

    Public Sub StaffDownloadWithTheServerDownKeepsJ61()
        StaffDatabase()
        ' FreePort's listener is already stopped, so nothing answers at this address and every
        ' connection to the server fails.
        Sql("update J60 set J60_01=@p0", "127.0.0.1," & FreePort())
        Dim usable As Boolean
        [Then](Sub(f)
                   Dim l As login = CType(f, login)
                   l.MenuItem2.PerformClick()
                   ' Read after MenuItem2 returns, so login must be enabled again once the failed
                   ' download is over.
                   usable = l.Enabled
                   l.btnCancel.PerformClick()
               End Sub)
        BaseForm.Main()
        Check(Said("連線失敗，請確認網路是否連線或主機IP、資料庫設定!!"), "messages " & String.Join("|", Messages))
        Check(usable AndAlso String_ReturnCe("select J61_01 from J61") = "A001", "login not usable or J61 changed")
    End Sub

    ''' <summary>
    ''' The two identical B002 rows make the insert break a UNIQUE rule. The test needs that error
    ''' shown in a message box and login left enabled, with its progress bar hidden.
    ''' </summary>
    Public Sub StaffDownloadWithARepeatedAccountLeavesLoginUsable()
        CreateJ60()
        ServerSql(BackOffice(), "insert into V02 values ('1','B002','李大同','','S02'), ('1','B002','李大同','','S02')")
        [Then](Sub(f)
                   Dim l As login = CType(f, login)
                   l.MenuItem2.PerformClick()
                   ' A failing Check here throws; RunStep keeps the failure and closes every
                   ' window, and Done reports it once Main returns.
                   Check(l.Enabled AndAlso Not l.ProgressBar1.Visible, "login left disabled")
                   l.btnCancel.PerformClick()
               End Sub)
        BaseForm.Main()
        Check(Messages.Exists(Function(t) t.Contains("UNIQUE")), "messages " & String.Join("|", Messages))
    End Sub

    ''' <summary>Opens 巡補作業 from the main menu and runs 上傳.</summary>
    Private Sub Upload()
        LoginThen(Sub(m)
                      m.PDA101.PerformClick()
                      Find(Of PDA101)().btnUpload.PerformClick()
                      Logout(m)
                  End Sub)
        BaseForm.Main()
    End Sub

    ''' <summary>
    ''' The server already has C01 lines numbered 1 and 2 for today and one numbered 7 for an older
    ''' day. The 23 local C01 lines must come out as 3 through 25, so numbering goes on after
    ''' today's lines and ignores the older one. C02 has no server lines and starts at 1.
    ''' </summary>
    Public Sub UploadSendsEveryLineNumberedOnFromTheServer()
        StaffDatabase()
        Dim server As String = BackOffice()
        Dim today As String = Now.ToString("yyyy/MM/dd")
        ServerSql(server, "insert into J35 (J35_01,J35_02,J35_50) values ('C01',@p0,1),('C01',@p0,2),('C01','2000/01/01',7)", today)
        Dim customers As New List(Of String)
        For i As Integer = 1 To 23
            customers.Add("C01")
        Next
        customers.Add("C02")
        customers.Add("C02")
        Lines(customers.ToArray())
        Upload()
        Check(Said("資料已上傳成功!!") AndAlso Find(Of PDA101)() Is Nothing, "messages " & String.Join("|", Messages))
        ' The seeded lines have no J35_03, so the filter keeps only the uploaded ones.
        Check(ServerSql(server, "select group_concat(J35_50) from J35 where J35_01='C01' and J35_02=@p0 and J35_03 is not null", today) = String.Join(",", Enumerable.Range(3, 23)), "C01 numbering " & ServerSql(server, "select group_concat(J35_50) from J35 where J35_01='C01'"))
        ' Lines gives line i the product "P" plus i in three digits and J66_52 = i + 1, so the
        ' 24th and 25th lines (i = 23 and 24) give P023/24 and P024/25. A001 is the staff member
        ' who logged in.
        Check(ServerSql(server, "select group_concat(J35_03 || '/' || J35_52 || '/' || J35_06 || '/' || J35_96 || '/' || J35_50) from J35 where J35_01='C02' and J35_02=@p0", today) = "P023/24/A001/A001/1,P024/25/A001/A001/2", "C02 lines " & ServerSql(server, "select group_concat(J35_03 || '/' || J35_52 || '/' || J35_06 || '/' || J35_50) from J35 where J35_01='C02'"))
        Check(String_ReturnCe("select count(*) from J66") = "0", "uploaded lines left in J66")
    End Sub

    Public Sub UploadWithNoLinesSaysSo()
        StaffDatabase()
        BackOffice()
        Lines()
        Upload()
        Check(Said("目前無補貨資料!!"), "messages " & String.Join("|", Messages))
    End Sub

    Public Sub UploadWithTheServerDownGoesThroughTheRadioSwitchAndFails()
        StaffDatabase()
        Sql("update J60 set J60_01=@p0", "127.0.0.1," & FreePort())
        ' With the file deleted, whatever it holds afterwards was written by this upload.
        File.Delete(Folder & "cmdswitch.txt")
        Lines("C01")
        Upload()
        Check(Find(Of PDA101)() Is Nothing, "巡補作業 not closed")
        Check(File.ReadAllText(Folder & "cmdswitch.txt") = "/FM -ON", "radio switch not turned back on")
        ' The unsent line must stay in J66, and no message box text may contain 上傳.
        Check(String_ReturnCe("select count(*) from J66") = "1" AndAlso Not Messages.Exists(Function(t) t.Contains("上傳")), "messages " & String.Join("|", Messages))
    End Sub

End Module
