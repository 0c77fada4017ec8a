Imports System.Runtime.InteropServices

Namespace Global.App
Module KeyboardHelper
    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    Private Const KEYEVENTF_EXTENDEDKEY As Integer = &H1
    Private Const KEYEVENTF_KEYUP As Integer = &H2

    ''' <summary>
    ''' Presses and releases the named key (a Keys name such as "NumLock"). user32 exists only on
    ''' Windows, so elsewhere nothing is pressed.
    ''' </summary>
    Public Sub PressKey(ByVal keyName As String)
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Exit Sub
        Dim vk As Byte = CByte(CType([Enum].Parse(GetType(Keys), keyName), Keys))
        keybd_event(vk, &H45, KEYEVENTF_EXTENDEDKEY, 0)
        keybd_event(vk, &H45, KEYEVENTF_EXTENDEDKEY Or KEYEVENTF_KEYUP, 0)
    End Sub
End Module
End Namespace
