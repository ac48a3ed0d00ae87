' Sends text lines to the info window through WM_COPYDATA, using the window handle that InfoForm
' stores under the user value "WHDL". If no handle is stored, messages are silently dropped. The
' exception overload shows the window, then reports the message, the stack trace and the line
' number. GetCommandlist connects to the running Inventor instance, collects the texts of every
' control definition, and reports its progress to the window.
Imports System.Runtime.InteropServices
Imports SpeedUp.myLib
Imports Inventor

Namespace myInvLib
''' <summary>
''' Verschiedene Toolfunktionen, die in Inventor oder mit Inventorverknüpfungen genutzt werden
''' </summary>
Public Module myInvTools
    'Senden von Meldungen an Infowindow wenn es aktiv ist
    Private Const WmCopydata As Integer = &H4A

    Private Declare Auto Function FindWindow Lib "user32" (ByVal zero As IntPtr, ByVal lpWindowName As String) As IntPtr

    Private Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByRef lParam As COPYDATASTRUCT) As Boolean

    Public Sub SendToInfoWnd(strMessage As String)
        ' Prepare the COPYDATASTRUCT For Send.
        Dim cds As New COPYDATASTRUCT

        'Wenn das Infowindow nicht aktiv ist, dann wird kein Handle ausgelesen

        Dim strHwnd As String = MyTools.UserValueLoad("WHDL", "")
        If String.IsNullOrEmpty(strHwnd) Then Exit Sub
        ' The stored handle text is converted to Long and then to IntPtr, so a non-numeric value
        ' throws here.
        Dim mhWnd As IntPtr = CLng(strHwnd)

        strMessage &= vbCr

        cds.dwData = New IntPtr(1)
        ' The byte count includes the appended vbCr. For example, "ON" becomes 3 characters, and 3
        ' × 2 = 6 bytes on a Unicode system. The receiver decodes the bytes as Unicode and strips
        ' null characters.
        cds.cbData = strMessage.Length * Marshal.SystemDefaultCharSize
        cds.lpData = Marshal.StringToCoTaskMemAuto(strMessage)

        ' Send the COPYDATASTRUCT.
        SendMessage(mhWnd, WmCopydata, IntPtr.Zero, cds)

        ' Free the allocated memory after the contol has been returned.
        Marshal.FreeCoTaskMem(cds.lpData)
    End Sub
    Public Sub SendToInfoWnd(strMessage As String, exMessage As Exception)

        ' "ON" makes the window visible before the error text arrives.
        SendToInfoWnd("ON")
        SendToInfoWnd("Fehler...: " & strMessage)
        SendToInfoWnd("Meldung..: " & exMessage.Message)
        Try
            SendToInfoWnd("Stack....: " & exMessage.StackTrace)
            Dim m As New System.Diagnostics.StackTrace(exMessage, True)
            Dim f As System.Diagnostics.StackFrame = m.GetFrame(0)
            ' Frame 0 is the method that threw. Without debug symbols, the line number comes back
            ' as 0.
            Dim line = f.GetFileLineNumber()
            SendToInfoWnd("line..: " & line)
        Catch ex As Exception
            SendToInfoWnd("Error in Error ..: " & ex.Message)
        End Try

    End Sub
    Public Function GetCommandlist() As ArrayList

        Dim Kopfzeile As String()
        Dim myList As New ArrayList
        Dim oInvApp As Inventor.Application
        Try
            ' When no Inventor instance is running, this call throws, and the caller gets Nothing
            ' instead of a list.
            oInvApp = Marshal.GetActiveObject("Inventor.Application")
        Catch ex As Exception
            Return Nothing
        End Try

        Try
            ' The receiver looks only at the first two letters, so "CLEAR" empties the text box.
            SendToInfoWnd("CLEAR")
            SendToInfoWnd("ON")
            SendToInfoWnd("Befehle werden gelesen ...")

            Dim i As Long = 1
            Dim Anzahl As Long = oInvApp.CommandManager.ControlDefinitions.Count
            For Each cont As ControlDefinition In oInvApp.CommandManager.ControlDefinitions
                ' InternalName fills both the first and the fourth of the five columns.
                Kopfzeile = {cont.InternalName, cont.DisplayName, cont.DescriptionText, cont.InternalName, cont.ToolTipText}
                myList.Add(Kopfzeile)
                i += 1
            Next
            SendToInfoWnd("Fertig ...")
        Catch ex As Exception
            ErrorCommon.Checkerror(ex, 0)
        End Try
        Return myList
    End Function

    Public Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure
End Module
End Namespace
