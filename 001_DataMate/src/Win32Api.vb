' Declares two User32 functions through platform invoke: MessageBeep plays a system sound chosen
' by a MessageBeepFlags value, and GetKeyState reports a virtual key's state.
Imports System.Runtime.InteropServices

Public Class Win32Api
    ''' <summary>
    ''' MessageBeep values
    ''' </summary>
    Public Enum MessageBeepFlags As Integer
        MB_OK = 0
        MB_OKCANCEL = &H1
        MB_ABORTRETRYIGNORE = &H2
        MB_YESNOCANCEL = &H3
        MB_YESNO = &H4
        MB_RETRYCANCEL = &H5
        MB_CANCELTRYCONTINUE = &H6
        MB_ICONHAND = &H10
        MB_ICONQUESTION = &H20
        MB_ICONEXCLAMATION = &H30
        MB_ICONASTERISK = &H40
        MB_USERICON = &H80
    End Enum

    <DllImport("User32.dll")> _
    Public Shared Function MessageBeep(ByVal eType As Win32Api.MessageBeepFlags) As Integer
    End Function

    ''' <summary>
    ''' A negative result (high bit set) means the key is down, and the low bit gives its toggle
    ''' state.
    ''' </summary>
    <DllImport("User32.dll")> _
    Public Shared Function GetKeyState(ByVal vKey As Integer) As Short
    End Function
End Class
