' Stand-in (stubs/) for \Program Files\quameBex\CmdSwitch.exe, the device's radio switch that
' PDA101's upload runs with /FM -OFF before trying the mobile network and /FM -ON after. There is no
' radio here: it writes the switch it was given to cmdswitch.txt in the program's folder.
Module CmdSwitch
    Sub Main(ByVal args As String())
        System.IO.File.WriteAllText("/program files/quamebex/cmdswitch.txt", String.Join(" ", args))
    End Sub
End Module
