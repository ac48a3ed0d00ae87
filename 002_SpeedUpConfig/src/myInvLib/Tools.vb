' Sends text lines to an external window through WM_COPYDATA, and uses that channel to report
' progress and errors while working against a running Inventor instance. The plain SendToInfoWnd
' overload does the low-level send, and every other routine reports through it. GetCommandlist
' attaches to the active Inventor application and gathers data on every control definition.
' BoundarySave writes a part's bounding-box dimensions into document properties whose names come
' from a seven-entry table in an XML configuration.
Imports Inventor
Imports System.Runtime.InteropServices

Namespace myInvLib
Module Tools

    ''' <summary>
    ''' Matches the Win32 COPYDATASTRUCT layout (pointer, byte count, pointer) so it can be passed
    ''' by reference as the lParam of WM_COPYDATA.
    ''' </summary>
    Public Structure COPYDATASTRUCT
        Dim dwData As IntPtr
        Dim cbData As Integer
        Dim lpData As IntPtr
    End Structure

    '=========================================================
    'Constants
    '=========================================================

    ' MESSAGE VALUES
    Private Const WmCopydata As Int32 = &H4A

    Private Declare Auto Function FindWindow Lib "user32" (ByVal zero As IntPtr, ByVal lpWindowName As String) As IntPtr
    ''' <summary>
    ''' Passing the structure ByRef makes the marshaller hand the receiver a pointer to it, as
    ''' WM_COPYDATA expects.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByRef lParam As COPYDATASTRUCT) As Boolean

    Public Sub SendToInfoWnd(ByVal strMessage As String)
        Dim winHwnd As IntPtr
        Dim structType As New COPYDATASTRUCT()

        ' The target window handle comes from a stored user value under the key "WHDL", with "0"
        ' as the fallback.
        winHwnd = SpeedUp_Config.myLib.MyTools.UserValueLoad("WHDL", "0")

        ' A carriage return is appended to each message before it is sent.
        strMessage += vbCr

        structType.dwData = 1
        ' The byte count excludes the terminating null: for "ON" plus the carriage return, 3
        ' characters at the two-byte Unicode default give 6 bytes.
        structType.cbData = strMessage.Length * Marshal.SystemDefaultCharSize
        structType.lpData = Marshal.StringToCoTaskMemAuto(strMessage)
        ' SendMessage is synchronous, so the receiver has finished reading the buffer before the
        ' next line frees it.
        SendMessage(winHwnd, WmCopydata, IntPtr.Zero, structType)

        ' Frees the buffer that StringToCoTaskMemAuto allocated; without this, each message would
        ' leak unmanaged memory.
        Marshal.FreeCoTaskMem(structType.lpData)

        Exit Sub

    End Sub

    ''' <summary>
    ''' Reports an exception as several separate messages: an "ON" line, the caller's text, the
    ''' exception message, the stack trace and a line number.
    ''' </summary>
    Public Sub SendToInfoWnd(ByVal strMessage As String, ByVal exMessage As System.Exception)
        SendToInfoWnd("ON")
        SendToInfoWnd("Fehler...: " & strMessage)
        SendToInfoWnd("Meldung..: " & exMessage.Message)
        Try
            SendToInfoWnd("Stack....: " & exMessage.StackTrace)

            Dim st As StackTrace = New StackTrace(exMessage, True)
            ' Frame 0 is the frame where the exception was thrown; its line number is 0 unless
            ' debug symbols are available.
            Dim sf As StackFrame = st.GetFrame(0)

            Dim MyLineNumber As Int32 = sf.GetFileLineNumber()
            SendToInfoWnd("line..: " & MyLineNumber)
        Catch ex As Exception
            ' Any failure while collecting stack details is reported as one more message instead
            ' of being thrown.
            SendToInfoWnd("Error in Error ..: " & ex.Message)
        End Try

    End Sub


    Public Function GetCommandlist() As ArrayList
        Dim myGetCommandlist As New ArrayList

        Dim oInvApp As Inventor.Application
        Try
            ' Attaches only to an Inventor instance that is already running; if none is found, the
            ' function returns Nothing before sending any message.
            oInvApp = System.Runtime.InteropServices.Marshal.GetActiveObject("Inventor.Application")

        Catch ex As Exception
            Return Nothing

        End Try


        Try
            SendToInfoWnd("CLEAR")
            SendToInfoWnd("ON")
            SendToInfoWnd("Befehle werden gelesen ...")


            Dim oCtrlDef As Inventor.ControlDefinition
            Dim nProg As Long = 1
            Dim nMax As Long = oInvApp.CommandManager.ControlDefinitions.Count
            For Each oCtrlDef In oInvApp.CommandManager.ControlDefinitions
                ' Each entry is a five-element array in the order InternalName, DisplayName,
                ' DescriptionText, InternalName again, ToolTipText.
                myGetCommandlist.Add({oCtrlDef.InternalName, oCtrlDef.DisplayName, oCtrlDef.DescriptionText, oCtrlDef.InternalName, oCtrlDef.ToolTipText})
                nProg += 1
            Next

            SendToInfoWnd("Fertig ...")

        Catch ex As Exception
            ' After an error, the list gathered so far is still returned.
            myLib.ErrorCommon.CheckError(ex, myLib.clsSimplDump.dump.LibSpeedup)

        End Try

        Return myGetCommandlist
    End Function


    'Boundarybox Alt
    Public Sub BoundarySave(ByVal cTabBox As String, ByVal oInvDoc As Inventor.Document, ByVal cConfig As String, ByVal cAbmassOhne As String)

        ' Only part documents are handled; every other document type returns without changes.
        If oInvDoc.DocumentType <> Inventor.DocumentTypeEnum.kPartDocumentObject Then
            Exit Sub
        End If

        Dim myProps As InvPropsCls = New InvPropsCls(oInvDoc)

        Dim xml As myLib.xmlEditHelper = New myLib.xmlEditHelper(cConfig)
        Dim myListArray As ArrayList

        If xml.Cfg_Table_Chk(cTabBox) = True Then
            myListArray = xml.ReadXmlArray1(cTabBox)
            ' The configuration table must have exactly seven entries: entry 0 names the on/off
            ' flag property, entries 1–3 the axis-aligned sizes, and entries 4–6 the minimum
            ' oriented box sizes.
            If myListArray.Count <> 7 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If


        If myProps(myListArray.Item(0), , InvPropsCls.ValExpEnum.Expression) = "JA" Then
            Dim oTmpBREP As Inventor.SurfaceBody = oInvDoc.ComponentDefinition.SurfaceBodies.Item(1)
            Dim oTmpTrans As Inventor.TransientBRep = oInvDoc.Parent.TransientBRep
            ' The ranges are read from a transient copy of the first surface body.
            Dim oTmpBRepBody As Inventor.SurfaceBody = oTmpTrans.Copy(oTmpBREP)
            Dim oBox As Inventor.Box = oTmpBRepBody.RangeBox

            'Bauteil-optimierte Boundarybox  
            myProps(myListArray.Item(1), , InvPropsCls.ValExpEnum.Expression) = oInvDoc.UnitsOfMeasure.GetStringFromValue(oBox.MaxPoint.X - oBox.MinPoint.X, "mm")
            myProps(myListArray.Item(2), , InvPropsCls.ValExpEnum.Expression) = oInvDoc.UnitsOfMeasure.GetStringFromValue(oBox.MaxPoint.Y - oBox.MinPoint.Y, "mm")
            myProps(myListArray.Item(3), , InvPropsCls.ValExpEnum.Expression) = oInvDoc.UnitsOfMeasure.GetStringFromValue(oBox.MaxPoint.Z - oBox.MinPoint.Z, "mm")

            'Bedarfs-optimierte Boundarybox (Rohdimension) 
            Dim oOrBox As Inventor.OrientedBox = oTmpBRepBody.OrientedMinimumRangeBox
            myProps(myListArray.Item(4), , InvPropsCls.ValExpEnum.Expression) = oInvDoc.UnitsOfMeasure.GetStringFromValue(oOrBox.DirectionOne.Length, "mm")
            myProps(myListArray.Item(5), , InvPropsCls.ValExpEnum.Expression) = oInvDoc.UnitsOfMeasure.GetStringFromValue(oOrBox.DirectionTwo.Length, "mm")
            myProps(myListArray.Item(6), , InvPropsCls.ValExpEnum.Expression) = oInvDoc.UnitsOfMeasure.GetStringFromValue(oOrBox.DirectionThree.Length, "mm")

            If myProps(cAbmassOhne, , InvPropsCls.ValExpEnum.Expression) = "ja" Then
                ' When the property named by cAbmassOhne equals "ja", every "mm" and every space
                ' is removed, so "125 mm" is stored as "125".
                myProps(myListArray.Item(1), , InvPropsCls.ValExpEnum.Expression) = myProps(myListArray.Item(1), , InvPropsCls.ValExpEnum.Expression).Replace("mm", "").Replace(" ", "")
                myProps(myListArray.Item(2), , InvPropsCls.ValExpEnum.Expression) = myProps(myListArray.Item(2), , InvPropsCls.ValExpEnum.Expression).Replace("mm", "").Replace(" ", "")
                myProps(myListArray.Item(3), , InvPropsCls.ValExpEnum.Expression) = myProps(myListArray.Item(3), , InvPropsCls.ValExpEnum.Expression).Replace("mm", "").Replace(" ", "")
                myProps(myListArray.Item(4), , InvPropsCls.ValExpEnum.Expression) = myProps(myListArray.Item(4), , InvPropsCls.ValExpEnum.Expression).Replace("mm", "").Replace(" ", "")
                myProps(myListArray.Item(5), , InvPropsCls.ValExpEnum.Expression) = myProps(myListArray.Item(5), , InvPropsCls.ValExpEnum.Expression).Replace("mm", "").Replace(" ", "")
                myProps(myListArray.Item(6), , InvPropsCls.ValExpEnum.Expression) = myProps(myListArray.Item(6), , InvPropsCls.ValExpEnum.Expression).Replace("mm", "").Replace(" ", "")
            End If

        Else
            Try
                ' All seven properties share one Try, so the first failed deletion skips the ones
                ' after it.
                myProps.DelProperty(myListArray.Item(0))

                myProps.DelProperty(myListArray.Item(1))
                myProps.DelProperty(myListArray.Item(2))
                myProps.DelProperty(myListArray.Item(3))

                myProps.DelProperty(myListArray.Item(4))
                myProps.DelProperty(myListArray.Item(5))
                myProps.DelProperty(myListArray.Item(6))
            Catch

            End Try

        End If

    End Sub

End Module
End Namespace
