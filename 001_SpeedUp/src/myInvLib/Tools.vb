' Sends text messages to a separate window through WM_COPYDATA, reads every command definition
' from a running Inventor instance, and writes the bounding-box sizes of a part into document
' properties. The target window handle comes from a stored user value. Both SendToInfoWnd
' overloads and the progress messages of GetCommandlist depend on that value having been saved
' beforehand. BoundarySave reads seven property names from a config table and either fills those
' properties with measured sizes or removes them.
Imports System.Runtime.InteropServices
Imports Ionic.Zip
Imports SpeedUp.myLib.clsSimplDump
Imports System.Drawing.Text

Namespace myInvLib
Module Tools

#Region "WINAPI"
  ''' <summary>
  ''' Message number of WM_COPYDATA; the receiver gets a COPYDATASTRUCT whose layout must match the
  ''' Win32 definition field for field.
  ''' </summary>
  Private Const WmCopydata As Int32 = &H4A

  Public Structure COPYDATASTRUCT
    Dim dwData As IntPtr
    Dim cbData As Int32
    Dim lpData As IntPtr
  End Structure

  Private Declare Auto Function FindWindow Lib "user32" (ByVal zero As IntPtr, ByVal lpWindowName As String) As IntPtr
  Private Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal msg As Int32, ByVal wParam As System.IntPtr, ByRef lParam As COPYDATASTRUCT) As Boolean

#End Region

#Region "Senden an InfoWnd"

  Public Sub SendToInfoWnd(strMessage As String)

    Dim P_HANDLE As IntPtr
    Dim MyCDS As New COPYDATASTRUCT

    'Aktuell Window Handle bestimmen
    P_HANDLE = CType(CLng(myLib.MyTools.UserValueLoad("WHDL", "0")), IntPtr)

    strMessage = strMessage & Chr(13)

    With MyCDS
      .dwData = 1
      ' cbData is a byte count: characters times the system character size. For 'ON' plus the
      ' carriage return that is 3 characters, so 6 bytes with two-byte characters; no terminator
      ' is counted.
      .cbData = strMessage.Length * System.Runtime.InteropServices.Marshal.SystemDefaultCharSize
      .lpData = Marshal.StringToCoTaskMemAuto(strMessage)
    End With

    'CopyData an das Programm schicken
    SendMessage(P_HANDLE, WmCopydata, IntPtr.Zero, MyCDS)

    Marshal.FreeCoTaskMem(MyCDS.lpData)

  End Sub

  ''' <summary>
  ''' Reports an exception as several separate messages, sent after an 'ON' message. The line number
  ''' comes from the first frame of the exception's trace and is 0 when no debug symbols are
  ''' available. A failure while building these messages, such as a missing frame, is sent as its
  ''' own message instead of being thrown.
  ''' </summary>
  Public Sub SendToInfoWnd(strMessage As String, exMessage As Exception)

    SendToInfoWnd("ON")

    SendToInfoWnd("Fehler...: " + strMessage)
    SendToInfoWnd("Meldung..: " + exMessage.Message)

    Try
      SendToInfoWnd("Stack....: " + exMessage.StackTrace)
      Dim trace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(exMessage, True)
      Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
      Dim errLine As Integer = frame.GetFileLineNumber()
      SendToInfoWnd("line..: " & errLine)

    Catch ex As Exception
      SendToInfoWnd("Error in Error ..: " + ex.Message)
    End Try

  End Sub

#End Region


  Public Function GetCommandlist() As ArrayList

    Dim col As New ArrayList
    Dim oInvApp As Inventor.Application

    Try
      ' Attaches to an instance that is already running; if none is running, the result is Nothing
      ' rather than an empty list.
      oInvApp = CType(Marshal.GetActiveObject("Inventor.Application"), Inventor.Application)
    Catch ex As Exception
      Return Nothing
    End Try

    Try

      SendToInfoWnd("CLEAR")
      SendToInfoWnd("ON")
      SendToInfoWnd("Befehle werden gelesen ...")

      Dim yy As Long = 1
      Dim anzahl As Long = oInvApp.CommandManager.ControlDefinitions.Count

      For Each myCommand As Inventor.ControlDefinition In oInvApp.CommandManager.ControlDefinitions
        ' Each entry is a five-element string array: internal name, display name, description,
        ' internal name again, and tooltip.
        col.Add(New String() {myCommand.InternalName, myCommand.DisplayName, myCommand.DescriptionText, myCommand.InternalName, myCommand.ToolTipText})
        yy += 1
      Next

      SendToInfoWnd("Fertig ...")

    Catch ex As Exception
      ' An error during enumeration is passed to the common error handler, and the entries
      ' collected so far are still returned.
      myLib.ErrorCommon.CheckError(ex, dump.LibSpeedup)
    End Try

    Return col

  End Function

#Region "Boundery Box Abmesse einfügen"
  ''' <summary>
  ''' Handles only part documents. The config table must yield exactly seven property names, in the
  ''' order of the row sample below; otherwise nothing changes.
  ''' </summary>
  Public Sub BoundarySave(cTabBox As String, oInvDoc As Inventor.Document, cConfig As String, cAbmassOhne As String)

    If oInvDoc.DocumentType <> Inventor.DocumentTypeEnum.kPartDocumentObject Then Exit Sub

    Dim ExTemp As New InvPropsCls(oInvDoc)

    Dim xmlDef As New myLib.xmlEditHelper(cConfig)

    Dim x As ArrayList

    If xmlDef.Cfg_Table_Chk(cTabBox) = True Then
      x = xmlDef.ReadXmlArray1(cTabBox)
      If x.Count <> 7 Then Exit Sub
    Else
      Exit Sub
    End If

    '<Row C1="Pro_ENT?" C2="Pro_Vol1" C3="Pro_Vol2" C4="Pro_Vol3" C5="Pro_Abw1" C6="Pro_Abw2" C7="Pro_Abw3" />

    If ExTemp(x.Item(0)) = "JA" Then

      Dim BoundBox As Inventor.SurfaceBody
      ' The first solid body is copied as a transient body and measured. RangeBox is aligned to
      ' the model axes, so each extent is max minus min on one axis, converted from internal units
      ' to a millimetre string.
      BoundBox = oInvDoc.ComponentDefinition.SurfaceBodies(1)
      Dim Transient As Inventor.TransientBRep
      Transient = oInvDoc.Parent.TransientBRep
      Dim myCopySurfaceBody As Inventor.SurfaceBody
      myCopySurfaceBody = Transient.Copy(BoundBox)

      'Maße
      Dim myBox As Inventor.Box
      myBox = myCopySurfaceBody.RangeBox
      ExTemp(x.Item(1)) = oInvDoc.UnitsOfMeasure.GetStringFromValue(myBox.MaxPoint.X - myBox.MinPoint.X, "mm")
      ExTemp(x.Item(2)) = oInvDoc.UnitsOfMeasure.GetStringFromValue(myBox.MaxPoint.Y - myBox.MinPoint.Y, "mm")
      ExTemp(x.Item(3)) = oInvDoc.UnitsOfMeasure.GetStringFromValue(myBox.MaxPoint.Z - myBox.MinPoint.Z, "mm")

      'RangeBox2
      Dim oMyMinRangeBox As Inventor.OrientedBox = myCopySurfaceBody.OrientedMinimumRangeBox

      ' The oriented minimum box gives its edge lengths as the lengths of its three direction
      ' vectors, independent of the model axes.
      ExTemp(x.Item(4)) = oInvDoc.UnitsOfMeasure.GetStringFromValue(oMyMinRangeBox.DirectionOne.Length, "mm")
      ExTemp(x.Item(5)) = oInvDoc.UnitsOfMeasure.GetStringFromValue(oMyMinRangeBox.DirectionTwo.Length, "mm")
      ExTemp(x.Item(6)) = oInvDoc.UnitsOfMeasure.GetStringFromValue(oMyMinRangeBox.DirectionThree.Length, "mm")

      ' When the property named by cAbmassOhne is 'ja', the unit text and spaces are stripped, so
      ' '123.5 mm' becomes '123.5'.
      If ExTemp(cAbmassOhne) = "ja" Then

        ExTemp(x.Item(1)) = ExTemp(x.Item(1)).Replace("mm", "").Replace(" ", "")
        ExTemp(x.Item(2)) = ExTemp(x.Item(2)).Replace("mm", "").Replace(" ", "")
        ExTemp(x.Item(3)) = ExTemp(x.Item(3)).Replace("mm", "").Replace(" ", "")

        ExTemp(x.Item(4)) = ExTemp(x.Item(4)).Replace("mm", "").Replace(" ", "")
        ExTemp(x.Item(5)) = ExTemp(x.Item(5)).Replace("mm", "").Replace(" ", "")
        ExTemp(x.Item(6)) = ExTemp(x.Item(6)).Replace("mm", "").Replace(" ", "")

      End If

    Else

      ' If the flag is not 'JA', all seven properties are removed. A single Try covers them all,
      ' so the first failed removal skips the rest.
      Try
        ExTemp.DelProperty(x.Item(0))
        ExTemp.DelProperty(x.Item(1))
        ExTemp.DelProperty(x.Item(2))
        ExTemp.DelProperty(x.Item(3))
        ExTemp.DelProperty(x.Item(4))
        ExTemp.DelProperty(x.Item(5))
        ExTemp.DelProperty(x.Item(6))
      Catch
      End Try

    End If

  End Sub

#End Region

End Module


End Namespace
