' Stand-in (stubs/) for Microsoft.WindowsCE.Forms, the device's soft keyboard. A desktop has its
' own keyboard, so the panel shows nothing: it keeps the state that the screens set and offers one
' input method, which is always the current one.
Public Class InputPanel
    Inherits System.ComponentModel.Component

    Public Property Enabled As Boolean
    Public ReadOnly Property InputMethods As New List(Of InputMethod) From {New InputMethod("Keyboard")}
    Public Property CurrentInputMethod As InputMethod = InputMethods(0)

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        container.Add(Me)
    End Sub
End Class

Public Class InputMethod
    Public ReadOnly Property Name As String

    Friend Sub New(ByVal name As String)
        Me.Name = name
    End Sub
End Class
