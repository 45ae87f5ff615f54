' Stand-in for the WindowsHookLib library, which can't be had here. The real library installs a
' system-wide keyboard hook through user32; this one only sees the keys pressed in the program's
' own windows: an IMessageFilter reads WM_KEYDOWN before the window gets it, raises KeyDown, and
' drops the key when the handler sets SuppressKeyPress.
Imports System.Windows.Forms

Namespace WindowsHookLib

    Public Enum HookState
        Uninstalled = 0
        Installed = 1
    End Enum

    Public Class KeyboardEventArgs
        Inherits EventArgs

        Public ReadOnly Property KeyCode As Keys
        Public Property SuppressKeyPress As Boolean

        Public Sub New(keyCode As Keys)
            Me.KeyCode = keyCode
        End Sub
    End Class

    Public Class KeyboardHook
        Implements IMessageFilter

        Private Const WM_KEYDOWN As Integer = &H100
        Private Const WM_SYSKEYDOWN As Integer = &H104

        Public Event KeyDown As EventHandler(Of KeyboardEventArgs)

        Public ReadOnly Property State As HookState = HookState.Uninstalled

        Public Sub InstallHook()
            If _State = HookState.Installed Then Exit Sub
            Application.AddMessageFilter(Me)
            _State = HookState.Installed
        End Sub

        Public Sub RemoveHook()
            Application.RemoveMessageFilter(Me)
            _State = HookState.Uninstalled
        End Sub

        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            If m.Msg <> WM_KEYDOWN AndAlso m.Msg <> WM_SYSKEYDOWN Then Return False
            Dim e As New KeyboardEventArgs(CType(m.WParam.ToInt32() And Keys.KeyCode, Keys))
            RaiseEvent KeyDown(Me, e)
            Return e.SuppressKeyPress
        End Function

    End Class

End Namespace
