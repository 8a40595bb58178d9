''' <summary>
''' Intercepts window messages for an existing handle and raises each one as an event before default
''' processing.
''' </summary>
Public Class SubClassing
    Inherits System.Windows.Forms.NativeWindow

    Sub New(ByVal intWindowHandle As IntPtr)
        MyBase.New()
        'Assign a window handle to get the messages
        AssignHandle(intWindowHandle)
    End Sub

    Public Event CallBackProc(ByRef m As System.Windows.Forms.Message)

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Handlers get the message by reference, so any changes they make reach the base
        ' processing below.
        RaiseEvent CallBackProc(m)
        MyBase.WndProc(m)
    End Sub

End Class
