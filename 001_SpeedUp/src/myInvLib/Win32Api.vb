' Declares the user32 functions for reading a window's caption and for installing and removing a
' WinEvent hook, along with the event constants and callback signature the hook uses. Native code
' calls back through the delegate, so it must stay referenced until UnhookWinEvent runs.
Imports System.Runtime.InteropServices
Imports System.Text

Namespace myInvLib
Friend NotInheritable Class Win32Api

    Friend Const EVENT_OBJECT_CREATE As UInt32 = &H8000&
    Friend Const WINEVENT_OUTOFCONTEXT As UInt32 = 0

    Friend Delegate Sub WinEventDelegate(hWinEventHook As IntPtr, eventType As UInt32, hwnd As IntPtr, idObject As Integer, idChild As Integer, dwEventThread As UInt32, dwmsEventTime As UInt32)

    ''' <summary>
    ''' The StringBuilder's capacity should be at least nMaxCount, since the caption is written into
    ''' it.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowText", SetLastError:=True, CharSet:=CharSet.Auto)>
    Friend Shared Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As StringBuilder, ByVal nMaxCount As Integer) As Integer
    End Function

    <DllImport("user32.dll")>
    Friend Shared Function SetWinEventHook(eventMin As UInt32, eventMax As UInt32, hmodWinEventProc As IntPtr, lpfnWinEventProc As WinEventDelegate, idProcess As UInteger, idThread As UInteger, dwFlags As UInteger) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Friend Shared Function UnhookWinEvent(hWinEventHook As IntPtr) As Boolean
    End Function

End Class
End Namespace
