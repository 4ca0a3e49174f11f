Public Partial Class BaseForm
    Inherits System.Windows.Forms.Form

    Public Shared Sub Main()
        Application.Run(My.Forms.BaseForm)
    End Sub

    Private Sub BaseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A missing or unwritable registry key also skips the Scan2Key launch; errors are ignored
        ' so login still opens.
        Try
            Dim r As Microsoft.Win32.RegistryKey
            r = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Power\Timeouts", True)
            r.SetValue("BattSuspendTimeout", 30)
            r.Close()
            Dim o As New Process()
            Dim s As New ProcessStartInfo()
            s.FileName = "\Windows\Scan2Key.exe"
            o.StartInfo = s
            o.Start()
            o.Dispose()
        Catch ex As Exception
        End Try
        ' ShowDialog blocks Load until login closes.
        Dim frmLogin As New login
        frmLogin.ShowDialog()
        ' login closes only through 離開. Its BaseForm.Close() comes while this Load still runs, which
        ' Mono's Windows Forms ignores, so the program is ended here.
        Application.ExitThread()
    End Sub

End Class
