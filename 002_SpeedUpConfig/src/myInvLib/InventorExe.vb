' Finds and controls Inventor processes through COM and Windows. CreateInstanceFromCLSID attaches
' to a running instance or starts one, then waits until it reports Ready. GetRunningInventors
' walks the running object table and collects the application behind each registered document or
' application entry. The registry helpers read an installation path per version and delete
' per-user values, and ClearApplications force-kills a fixed list of processes by name. Most
' members catch their own errors and return Nothing, False or an empty string instead of throwing.
Option Strict Off
Option Explicit On
Imports System
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports SpeedUp_Config.myLib

Namespace myInvLib
Public Class InventorExe

    ''' <summary>
    ''' Creates the bind context that GetDisplayName needs to produce a moniker's display name.
    ''' </summary>
    <DllImport("ole32.dll")> _
    Private Shared Function CreateBindCtx(ByVal reserved As UInteger, ByRef ppbc As System.Runtime.InteropServices.ComTypes.IBindCtx) As Integer
    End Function

    ''' <summary>
    ''' Fills prot with the running object table, through which GetRunningInventors enumerates
    ''' registered COM objects.
    ''' </summary>
    <DllImport("ole32.dll")> _
    Private Shared Sub GetRunningObjectTable(ByVal reserved As Integer, ByRef prot As System.Runtime.InteropServices.ComTypes.IRunningObjectTable)
    End Sub

    ''' <summary>
    ''' Selectable versions. GetExePath maps 2019 to 2027 to a registry key name, while
    ''' Inventor_2018 has no mapping and yields an empty path.
    ''' </summary>
    Public Enum Version
        Inventor_2018
        Inventor_2019
        Inventor_2020
        Inventor_2021
        Inventor_2022
        Inventor_2023
        Inventor_2024
        Inventor_2025
        Inventor_2026
        Inventor_2027

    End Enum

    ''' <summary>
    ''' Prefers the instance registered as active under the ProgID and creates a new one only if
    ''' that lookup throws. Any failure, including a ProgID that is not registered, returns Nothing.
    ''' </summary>
    Public Shared Function CreateInstanceFromCLSID(version As Version) As Inventor.Application
        Try
            ' If Inventor is already running use instance from ROT, otherwise create new
            Dim InvApp As Inventor.Application
            Try
                InvApp = DirectCast(Marshal.GetActiveObject("Inventor.Application"), Inventor.Application)
            Catch
                Dim t As Type = Type.GetTypeFromProgID("Inventor.Application")
                InvApp = DirectCast(Activator.CreateInstance(t), Inventor.Application)
            End Try

            ' wait until Inventor is ready
            Dim count As Integer = 1
            ' Polls Ready every 500 ms. Because count starts at 1 and the method returns at 30, it
            ' gives up after 29 sleeps, about 14.5 seconds, and returns the instance even if it is
            ' not Ready. Callers cannot tell the two outcomes apart.
            Do Until InvApp.Ready
                System.Threading.Thread.Sleep(500)
                count = count + 1
                If count = 30 Then
                    Return InvApp
                End If
            Loop
            Return InvApp
        Catch
            ' cannot start Inventor
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Opens HKCU Software\Autodesk\Inventor\Current Version for writing and deletes six values.
    ''' DeleteValue with one argument throws when a value is absent, so the method returns False at
    ''' the first missing value, with earlier deletions already done. A missing intermediate key
    ''' makes the chained OpenSubKey throw and also yields False.
    ''' </summary>
    Private Shared Function CleanUpRegistry() As Boolean
        Try
            Using clsidRegistryKey _
                As Microsoft.Win32.RegistryKey = _
                Microsoft.Win32.Registry.CurrentUser _
                  .OpenSubKey("Software") _
                  .OpenSubKey("Autodesk") _
                  .OpenSubKey("Inventor") _
                  .OpenSubKey("Current Version", True)

                If clsidRegistryKey Is Nothing Then
                    Return False
                End If

                clsidRegistryKey.DeleteValue("Executable")
                clsidRegistryKey.DeleteValue("LastVersionRun")
                clsidRegistryKey.DeleteValue("Registered")
                clsidRegistryKey.DeleteValue("RegistryVersion")
                clsidRegistryKey.DeleteValue("SilentMode")
                clsidRegistryKey.DeleteValue("UBI")
                clsidRegistryKey.Close()
                Return True
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up the installation folder stored under HKLM for the chosen version and returns the
    ''' full path of Inventor.exe only if that file exists. An unmapped version, a missing key or
    ''' any exception gives an empty string.
    ''' </summary>
    Private Shared Function GetExePath(ByVal version1 As Version) As String
        Try
            Dim cRegVersion As String
            Select Case version1
                Case Version.Inventor_2019
                    cRegVersion = "RegistryVersion23.0"
                Case Version.Inventor_2020
                    cRegVersion = "RegistryVersion24.0"
                Case Version.Inventor_2021
                    cRegVersion = "RegistryVersion25.0"
                Case Version.Inventor_2022
                    cRegVersion = "RegistryVersion26.0"
                Case Version.Inventor_2023
                    cRegVersion = "RegistryVersion27.0"
                Case Version.Inventor_2024
                    cRegVersion = "RegistryVersion28.0"
                Case Version.Inventor_2025
                    cRegVersion = "RegistryVersion29.0"
                Case Version.Inventor_2026
                    cRegVersion = "RegistryVersion30.0"
                Case Version.Inventor_2027
                    cRegVersion = "RegistryVersion31.0"
                Case Else
                    Return String.Empty
            End Select


            ' We look to HK_Local_Machine, because Inventor stores there the installation path for the related version
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE").OpenSubKey("Autodesk").OpenSubKey("Inventor").OpenSubKey(cRegVersion)
            If key Is Nothing Then
                Return String.Empty
            End If
            Dim exePath As String = TryCast(key.GetValue("InventorLocation"), String)
            key.Close()
            ' The stored location is joined without a separator, so it must end with a backslash:
            ' D:\Inv\Bin\ gives D:\Inv\Bin\Inventor.exe.
            exePath = exePath + "Inventor.exe"
            If System.IO.File.Exists(exePath) Then
                Return exePath
            Else
                Return String.Empty
            End If

        Catch
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Walks the running object table one moniker at a time and reads each display name. When the
    ''' name mentions an Inventor document type or contains the Inventor application CLSID, it
    ''' fetches the object and adds its owning application. An instance with several open documents
    ''' is added once per document, so the list can hold the same application repeatedly. Returns
    ''' Nothing when the table or its enumerator cannot be obtained.
    ''' </summary>
    Public Shared Function GetRunningInventors() As System.Collections.Generic.List(Of Inventor.Application)
        Dim inventorType As Type = Type.GetTypeFromProgID("Inventor.Application")
        ' Get list of all open Inventor processes from the running object table (ROT)

        Dim pprot As System.Runtime.InteropServices.ComTypes.IRunningObjectTable = Nothing

        GetRunningObjectTable(0, pprot)
        If pprot Is Nothing Then
            Return Nothing
        End If

        Dim ppenumMoniker As System.Runtime.InteropServices.ComTypes.IEnumMoniker = Nothing
        pprot.EnumRunning(ppenumMoniker)
        If ppenumMoniker Is Nothing Then
            Return Nothing
        End If
        ppenumMoniker.Reset()

        Dim inventorInstances As System.Collections.Generic.List(Of Inventor.Application) = New System.Collections.Generic.List(Of Inventor.Application)

        Dim fetched As New IntPtr(0)
        Dim rgelt(0) As System.Runtime.InteropServices.ComTypes.IMoniker


        ' Next returns 0 only while it delivers a moniker into rgelt(0); the loop ends at the
        ' first other result.
        While ppenumMoniker.Next(1, rgelt, fetched) = 0
            Dim ppbc As System.Runtime.InteropServices.ComTypes.IBindCtx = Nothing
            CreateBindCtx(0, ppbc)
            ' Without a bind context the display name cannot be read, so the entry is skipped.
            If ppbc Is Nothing Then
                Continue While
            End If

            Dim filename As String = String.Empty
            rgelt(0).GetDisplayName(ppbc, Nothing, filename)

            ' IndexOf > 0 matches the extension anywhere after the first character of the display
            ' name, not only at its end. The tests are independent, so a name matching two of them
            ' adds its application twice.
            If filename.ToUpper.IndexOf(".IPT", StringComparison.Ordinal) > 0 Then
                Dim pdoc As Inventor.PartDocument = Nothing
                pprot.GetObject(rgelt(0), pdoc)
                inventorInstances.Add(DirectCast(pdoc.Parent, Inventor.Application))
            End If

            If filename.ToUpper.IndexOf(".IAM", StringComparison.Ordinal) > 0 Then
                Dim pdoc As Inventor.AssemblyDocument = Nothing
                pprot.GetObject(rgelt(0), pdoc)
                inventorInstances.Add(DirectCast(pdoc.Parent, Inventor.Application))
            End If

            If filename.ToUpper.IndexOf(".IDW", StringComparison.Ordinal) > 0 Then
                Dim pdoc As Inventor.DrawingDocument = Nothing
                pprot.GetObject(rgelt(0), pdoc)
                inventorInstances.Add(DirectCast(pdoc.Parent, Inventor.Application))
            End If

            If filename.ToUpper.IndexOf(".IPN", StringComparison.Ordinal) > 0 Then
                Dim pdoc As Inventor.PresentationDocument = Nothing
                pprot.GetObject(rgelt(0), pdoc)
                inventorInstances.Add(DirectCast(pdoc.Parent, Inventor.Application))
            End If

            ' The CLSID of the Inventor.Application ProgID, formatted without braces and
            ' upper-cased, identifies the entry registered for the application itself.
            If filename.ToUpper.IndexOf(inventorType.GUID.ToString.ToUpper, StringComparison.Ordinal) > 0 Then
                Dim pdoc As Inventor.Application = Nothing
                pprot.GetObject(rgelt(0), pdoc)
                inventorInstances.Add(pdoc)
            End If

        End While

        Return inventorInstances
    End Function
    ''' <summary>
    ''' Force-kills every running process of each listed name, not only Inventor, and logs each kill
    ''' under cJob; unsaved work in those processes is lost.
    ''' </summary>
    Public Shared Sub ClearApplications(cJob As String, ByRef myLog As myLib.ClsLog)
        InventorExe.ClearCadApplication(cJob, "winword", myLog)
        InventorExe.ClearCadApplication(cJob, "excel", myLog)
        InventorExe.ClearCadApplication(cJob, "acad", myLog)
        InventorExe.ClearCadApplication(cJob, "inventor", myLog)
        InventorExe.ClearCadApplication(cJob, "senddmp", myLog)
        InventorExe.ClearCadApplication(cJob, "InventorViewCompute", myLog)
        InventorExe.ClearCadApplication(cJob, "dw20", myLog)
        InventorExe.ClearCadApplication(cJob, "WsCommCntr1", myLog)
        InventorExe.ClearCadApplication(cJob, "WerFault", myLog)
        InventorExe.ClearCadApplication(cJob, "Node", myLog)

    End Sub

    ''' <summary>
    ''' Process names are given without the .exe extension; a failure to list processes is swallowed
    ''' by the outer Catch without a log entry.
    ''' </summary>
    Private Shared Sub ClearCadApplication(cJob As String, cExe As String, ByRef myLog As myLib.ClsLog)
        Try
            ' Each Kill has its own Try, so if one fails (access denied, already exited) it is
            ' logged and the remaining processes of that name are still killed.
            Dim pList() As Process = Process.GetProcessesByName(cExe)
            Dim myProcess As Process
            For Each myProcess In pList
                Try
                    myProcess.Kill()
                    myLog.Log(cJob, "Kill : " & cExe, myProcess.ProcessName)
                Catch ex As Exception
                    myLog.Log(cJob, "Kill failed : " & cExe, ex.Message)
                End Try
            Next
        Catch
        End Try
    End Sub

End Class
End Namespace
