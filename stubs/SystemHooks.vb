' Stand-in for SystemHooks.UserActivityHook, the global Windows mouse and keyboard hooks. X11 gives
' .NET no global hook, so its four events are never raised.
Imports System.Windows.Forms

Namespace SystemHooks

    Public Class UserActivityHook
        Public Event OnMouseActivity As MouseEventHandler
        Public Event KeyDown As KeyEventHandler
        Public Event KeyPress As KeyPressEventHandler
        Public Event KeyUp As KeyEventHandler
    End Class

End Namespace
