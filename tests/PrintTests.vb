''' <summary>Tests of 列印, through the Bluetooth printer and radio stand-ins.</summary>
Module PrintTests
    ''' <summary>
    ''' Label is the file named after this address, read back to see what was printed.
    ''' </summary>
    Private Const Mac As String = "0012F3A4B5C6"
    Private Const Label As String = Folder & "printer-" & Mac & ".txt"

    ''' <summary>Opens 列印 from 巡補作業 for customer C01, with its two lines, and the radio off.</summary>
    Private Sub PrintScreenThen(ByVal screen As Action(Of bluetooth))
        StaffDatabase()
        Lines("C01", "C01", "C02")
        ' P000 and P001 supply the product code, name and unit that the printed lines show.
        Sql("insert J63 (J63_01,J63_02,J63_04,J63_12) values ('P000','可口可樂','A-100','瓶'), ('P001','舒跑','A-200','罐')")
        ' Every J60 row gets the printer address, which the print screen is expected to show in
        ' its address box.
        Sql("update J60 set J60_05=@p0", Mac)
        ' Deleted first so that output from an earlier run cannot satisfy the checks.
        File.Delete(Label)
        File.WriteAllText(Folder & "bthmode.txt", "0")
        LoginThen(Sub(m)
                      Dim p As PDA101 = Replenishment(m, "C01")
                      [Then](Sub(f) screen(CType(f, bluetooth)))
                      p.BtnPrint.PerformClick()
                      p.Close()
                      Logout(m)
                  End Sub)
        BaseForm.Main()
    End Sub

    ''' <summary>Lets the screen's timers run until the condition holds, for three seconds at most.</summary>
    Private Sub WaitUntil(ByVal condition As Func(Of Boolean), ByVal what As String)
        Dim until As Date = Now.AddSeconds(3)
        While Not condition()
            If Now > until Then Throw New Exception(what)
            ' DoEvents lets the screen's timers, such as the SystemState poll every 250 ms, tick
            ' while the test waits on the same thread.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Public Sub PrintSendsTheCustomersLabelOncePerCopy()
        Dim shown As String = ""
        PrintScreenThen(Sub(b)
                            shown = b.J66_01.Text & "/" & b.J66_01c.Text & "/" & b.address.Text & "/" & b.txtCount.Text & "/" & b.blueState.Text
                            b.btnBlue.PerformClick()
                            ' Both the state label and the button caption must change, so the
                            ' screen has seen the radio switch and not just the button press.
                            WaitUntil(Function() b.blueState.Text = "on" AndAlso b.btnBlue.Text = "關閉", "radio not on")
                            b.txtCount.Text = "2"
                            ' Two copies are sent while the radio is on; the radio is then turned
                            ' off and awaited before the screen is closed.
                            b.Button1.PerformClick()
                            b.btnBlue.PerformClick()
                            WaitUntil(Function() b.blueState.Text = "off", "radio not off")
                            b.Button2.PerformClick()
                        End Sub)
        Check(shown = "C01/客戶甲/" & Mac & "/1/off", "print screen showed " & shown)
        ' One expected copy: 舒跑 comes before 可口可樂, at heights 135 and 165, each text followed by a
        ' full-width space, and with a count of 2 the whole copy must appear exactly twice.
        Dim copy As String = String.Join(vbCrLf, "! 0 200 200 252 1", "JOURNAL", "SETMAG 1 2", "T 55 2 150 0 範例商行", "SETMAG 1 2", "T 55 2 20 70 客戶甲　",
                                         "SETMAG 1 1", "T 55 2 20 135 A-200　", "T 55 2 110 135 舒跑　", "T 55 2 480 135 2　", "T 55 2 530 135 罐　",
                                         "SETMAG 1 1", "T 55 2 20 165 A-100　", "T 55 2 110 165 可口可樂　", "T 55 2 480 165 1　", "T 55 2 530 165 瓶　",
                                         "SETMAG 0 0", "PRINT", "")
        Check(File.ReadAllText(Label) = copy & copy, "printed: " & File.ReadAllText(Label))
        Check(File.ReadAllText(LogFile).Contains("客戶 客戶甲 列印完成"), "print not logged")
    End Sub

    ''' <summary>
    ''' Each bad entry is tried once, in the order the screen checks them: empty address, a
    ''' six-character address, empty count, a count of zero, then a valid entry with the radio still
    ''' off; the messages must end in that order and nothing may be printed.
    ''' </summary>
    Public Sub PrintChecksAddressCopiesAndRadioBeforeSending()
        PrintScreenThen(Sub(b)
                            b.address.Text = ""
                            b.Button1.PerformClick()
                            b.address.Text = "0012F3"
                            b.Button1.PerformClick()
                            b.address.Text = Mac
                            b.txtCount.Text = ""
                            b.Button1.PerformClick()
                            b.txtCount.Text = "0"
                            b.Button1.PerformClick()
                            b.txtCount.Text = "1"
                            b.Button1.PerformClick()
                            b.Button2.PerformClick()
                        End Sub)
        Check(String.Join("|", Messages).EndsWith("請輸入MAC Address|格式錯誤|請輸入列印張數|列印張數不可為零|請先開啟藍芽!!"), "messages " & String.Join("|", Messages))
        Check(Not File.Exists(Label), "printed")
    End Sub

End Module
