' Stand-in (stubs/) for Microsoft.WindowsMobile.Status, the device's state notifications. Only the
' Bluetooth radio (property 146) is watched: its state is the number, 0 off and 1 on, in the file
' RadioStateFile, which the BthUtil.dll stand-in writes. A timer on the thread that made the
' SystemState (the screen's) reads it and raises Changed when it changes.
Public Enum SystemProperty
    BluetoothStatePowerOn = 146
End Enum

Public Class ChangeEventArgs
    Inherits EventArgs

    Public ReadOnly Property NewValue As Object

    Friend Sub New(ByVal newValue As Object)
        Me.NewValue = newValue
    End Sub
End Class

Public Delegate Sub ChangeEventHandler(ByVal sender As Object, ByVal args As ChangeEventArgs)

Public Class SystemState
    Public Const RadioStateFile As String = "/program files/quamebex/bthmode.txt"

    Public Event Changed As ChangeEventHandler

    Private WithEvents Poll As New System.Windows.Forms.Timer With {.Interval = 250}
    Private Last As Integer

    Public Sub New(ByVal [property] As SystemProperty)
        If [property] <> SystemProperty.BluetoothStatePowerOn Then Return
        Last = RadioState()
        Poll.Start()
    End Sub

    Private Shared Function RadioState() As Integer
        Try
            Return CInt(System.IO.File.ReadAllText(RadioStateFile).Trim)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Sub Poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Poll.Tick
        Dim now As Integer = RadioState()
        If now = Last Then Return
        Last = now
        RaiseEvent Changed(Me, New ChangeEventArgs(now))
    End Sub
End Class
