' Shows exception details in modal dialogs and turns the user's choice into an action. Checkerror
' wraps the exception in ExceptionInfo, shows frmExceptionInfo and tells the caller whether to
' stop. SendError shows frmMinDump and sends a clsSimplDump report only when the user confirms.
' The shared flag GfQuitAfterException decides whether OK in Checkerror also exits the
' application.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Namespace myLib
Public Module ErrorCommon

#Region "Deklaration"

        ''' <summary>
        ''' Read only by Checkerror on an OK result; when True, OK ends the application instead of
        ''' letting the caller continue.
        ''' </summary>
        Friend GfQuitAfterException As Boolean = False
#End Region

#Region "NotifiedError"
        Public Function Checkerror(ByVal e As Exception, Optional ByVal intErl As Integer = 0) As Boolean
                Dim blnQuitAfterException As Boolean = False
                Dim lcexceptionInfo As ExceptionInfo = New ExceptionInfo(e)
                Dim exceptionInfoFrm As frmExceptionInfo = New frmExceptionInfo()
                exceptionInfoFrm.ExceptionInfo = lcexceptionInfo
                exceptionInfoFrm.ShowAppRestartCheckBox = False
                If Debugger.IsAttached Then exceptionInfoFrm.ShowDebugButton = True

                Dim itn As DialogResult = exceptionInfoFrm.ShowDialog()
                exceptionInfoFrm.Dispose()
            ' OK exits the application and returns True only if GfQuitAfterException is set, else
            ' False. Ignore returns False and, with a debugger attached, breaks into it. Any other
            ' dialog result returns True.
            If itn = DialogResult.OK Then
                If GfQuitAfterException Then Application.Exit() : blnQuitAfterException = True Else blnQuitAfterException = False
            ElseIf itn = DialogResult.Ignore Then
                If Debugger.IsAttached Then If Debugger.Launch Then Debugger.Break()
            Else
                blnQuitAfterException = True
            End If
                Return blnQuitAfterException
            End Function
#End Region

#Region "SendError"
        ''' <summary>
        ''' Fehlerbericht für Programmteile ohne eigene Fehlerbehandlung: zeigt den Fehler in
        ''' frmMinDump und sendet den Bericht (clsSimplDump), wenn der Benutzer
        ''' "Fehlerbericht senden" wählt.
        ''' </summary>
        Public Sub SendError(ByVal ex As Exception, ByVal eBereich As clsSimplDump.dump)
                Dim oDump As New clsSimplDump(ex, eBereich)
                Using frm As New frmMinDump()
                    frm.Label2.Text = eBereich.ToString & " - " & ex.GetType().Name
                    frm.Label3.Text = ex.Message
                    frm.Label4.Text = ex.StackTrace
                    ' Gefragt wird immer: "Fehlerbericht senden" oder "KEINEN Fehlerbericht senden".
                    frm.bt_NurOKay.Visible = False
                    frm.ShowDialog()
                    ' The comparison is written as "OK".Equals(Tag), so a Tag left at Nothing just
                    ' skips sending instead of throwing.
                    If "OK".Equals(frm.Tag) Then oDump.Senden()
                End Using
            End Sub
#End Region
End Module
End Namespace
