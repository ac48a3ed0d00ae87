' Finds, starts and shuts down Inventor application instances through COM and the Windows
' registry. GetExePath turns a Version value into the installed executable's path by reading the
' machine registry. CreateInstanceFromCLSID uses that path to rewrite the class's LocalServer32
' command before creating the application through its ProgID, so COM launches that install.
' GetRunningInventors walks the Running Object Table and collects the application behind each
' registered part, assembly, drawing or application entry. ClearInventor forcibly ends Inventor
' and related helper processes, logging each kill.
Option Strict On

Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes

Imports Microsoft.Win32

Imports SpeedUp.myLib

Imports System.IO

Namespace myInvLib

    Public Class myInventorExe

        ''' <summary>
        ''' Each member is mapped by name in both Select Case blocks below, so the member order is
        ''' not relied on. A new member needs an entry in both; otherwise GetExePath falls to Case
        ''' Else and returns an empty string, and CreateInstanceFromCLSID then returns Nothing.
        ''' </summary>
        Public Enum Version
            Inventor_2010
            Inventor_2011
            Inventor_2012
            Inventor_2013
            Inventor_2014
            Inventor_2015
            Inventor_2016
            Inventor_2017
            Inventor_2018
            Inventor_2019
            Inventor_2020
            Inventor_2021
            Inventor_2022
            Inventor_2023
            Inventor_2024
            Inventor_2025
        End Enum

        ''' <summary>
        ''' Supplies the bind context that IMoniker.GetDisplayName needs in GetRunningInventors; a
        ''' fresh one is created for each moniker.
        ''' </summary>
        <DllImport("ole32.dll")>
        Private Shared Function CreateBindCtx(reserved As UInteger, ByRef ppbc As IBindCtx) As Integer
        End Function

        ''' <summary>
        ''' Fills prot with the Running Object Table, where COM servers register their open objects
        ''' under monikers.
        ''' </summary>
        <DllImport("ole32.dll")>
        Private Shared Sub GetRunningObjectTable(reserved As Integer, ByRef prot As IRunningObjectTable)
        End Sub

        ''' <summary>
        ''' Returns Nothing when the version has no existing executable or when any step throws,
        ''' because the Catch swallows every error. On success the returned instance may still not
        ''' report Ready if the wait below times out.
        ''' </summary>
        Public Shared Function CreateInstanceFromCLSID(version As Version) As Inventor.Application
            Try
                Dim exePath As String = GetExePath(version)
                ' Resolving the path first means the registry is never rewritten for a version
                ' that is not installed.
                If exePath = String.Empty Then
                    Return Nothing
                End If

                ' Every version maps to the same CLSID, so only the LocalServer32 command written
                ' below decides which install COM starts.
                Dim strCLSID As String = String.Empty
                Select Case version
                    Case Version.Inventor_2010
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2011
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2012
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2013
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2014
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2015
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2016
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2017
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2018
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2019
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2020
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2021
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2022
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2023
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2024
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                    Case Version.Inventor_2025
                        strCLSID = "{B6B5DC40-96E3-11d2-B774-0060B0F159EF}"
                End Select

                ' The chain HKCR\CLSID\{clsid}\LocalServer32 is opened writable (True), so the
                ' process needs write access to that key. A missing key along the way throws and
                ' ends in the Catch.
                Using regKeyClsidRoot As RegistryKey = Registry.ClassesRoot.OpenSubKey("CLSID"), regKeyClsidEntry As RegistryKey = regKeyClsidRoot.OpenSubKey(strCLSID), regKeyCLSID As RegistryKey = regKeyClsidEntry.OpenSubKey("LocalServer32", True)
                    Dim strValues = regKeyCLSID.GetValueNames()
                    ' Overwrites whichever value GetValueNames lists first with "<exePath>
                    ' /Automation". COM runs this command when the ProgID below is activated, so
                    ' the new server starts from the chosen install.
                    regKeyCLSID.SetValue(strValues(0), exePath + " /Automation")
                    regKeyCLSID.Close()

                    Dim tInv = Type.GetTypeFromProgID("Inventor.Application")
                    Dim tempInv = TryCast(Activator.CreateInstance(tInv), Inventor.Application)
                    ' Polls Ready every 500 ms. With i starting at 1 and the return at i = 30, the
                    ' loop sleeps at most 29 times, about 14.5 seconds, before handing back the
                    ' instance whether or not it is ready.
                    Dim i As Integer = 1
                    While Not tempInv.Ready
                        System.Threading.Thread.Sleep(500)
                        i += 1
                        If (i = 30) Then
                            Return tempInv
                        End If
                    End While

                    Return tempInv
                End Using
            Catch
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' Opens HKCU\Software\Autodesk\Inventor\Current Version writable and deletes six named
        ''' values from it. DeleteValue throws on a value that is absent, and the Catch then returns
        ''' False, so the remaining values stay.
        ''' </summary>
        Private Shared Function CleanUpRegistry() As Boolean
            Try
                Using regKeyInv As RegistryKey = Registry.CurrentUser.OpenSubKey("Software").OpenSubKey("Autodesk").OpenSubKey("Inventor").OpenSubKey("Current Version", True)
                    If regKeyInv Is Nothing Then
                        Return False
                    End If
                    regKeyInv.DeleteValue("Executable")
                    regKeyInv.DeleteValue("LastVersionRun")
                    regKeyInv.DeleteValue("Registered")
                    regKeyInv.DeleteValue("RegistryVersion")
                    regKeyInv.DeleteValue("SilentMode")
                    regKeyInv.DeleteValue("UBI")
                    regKeyInv.Close()
                    Return True
                End Using
            Catch
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Returns the full path to Inventor.exe for the version, or an empty string when the
        ''' version is unmapped, the registry key or value is missing, the file does not exist, or
        ''' anything throws.
        ''' </summary>
        Private Shared Function GetExePath(_version As Version) As String
            Try
                Dim strRegVersion As String
                ' Each version selects its own subkey name under HKLM\SOFTWARE\Autodesk\Inventor.
                Select Case _version
                    Case Version.Inventor_2010
                        strRegVersion = "RegistryVersion14.0"
                    Case Version.Inventor_2011
                        strRegVersion = "RegistryVersion15.0"
                    Case Version.Inventor_2012
                        strRegVersion = "RegistryVersion16.0"
                    Case Version.Inventor_2013
                        strRegVersion = "RegistryVersion17.0"
                    Case Version.Inventor_2014
                        strRegVersion = "RegistryVersion18.0"
                    Case Version.Inventor_2015
                        strRegVersion = "RegistryVersion19.0"
                    Case Version.Inventor_2016
                        strRegVersion = "RegistryVersion20.0"
                    Case Version.Inventor_2017
                        strRegVersion = "RegistryVersion21.0"
                    Case Version.Inventor_2018
                        strRegVersion = "RegistryVersion22.0"
                    Case Version.Inventor_2019
                        strRegVersion = "RegistryVersion23.0"
                    Case Version.Inventor_2020
                        strRegVersion = "RegistryVersion24.0"
                    Case Version.Inventor_2021
                        strRegVersion = "RegistryVersion25.0"
                    Case Version.Inventor_2022
                        strRegVersion = "RegistryVersion26.0"
                    Case Version.Inventor_2023
                        strRegVersion = "RegistryVersion27.0"
                    Case Version.Inventor_2024
                        strRegVersion = "RegistryVersion28.0"
                    Case Version.Inventor_2025
                        strRegVersion = "RegistryVersion29.0"
                    Case Else
                        Return String.Empty
                End Select

                Dim regKeyInventor As RegistryKey
                ' The parent keys are disposed at the end of the Using block. regKeyInventor is a
                ' separate handle, so it stays usable and is closed by hand after its value is
                ' read.
                Using regKeySoftware As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE"), regKeyAutodesk As RegistryKey = regKeySoftware.OpenSubKey("Autodesk"), regKeyInvRoot As RegistryKey = regKeyAutodesk.OpenSubKey("Inventor")
                    regKeyInventor = regKeyInvRoot.OpenSubKey(strRegVersion)
                End Using
                If regKeyInventor Is Nothing Then
                    Return String.Empty
                End If

                Dim strInvPath = TryCast(regKeyInventor.GetValue("InventorLocation"), String)
                regKeyInventor.Close()

                ' The file name is joined directly onto InventorLocation with no separator added,
                ' so the stored value must already end with one. If the value is absent, the
                ' result is just "Inventor.exe" relative to the current directory.
                strInvPath = strInvPath & "Inventor.exe"

                ' The existence check keeps a stale registry entry from yielding a path that
                ' cannot be launched.
                If System.IO.File.Exists(strInvPath) Then
                    Return strInvPath
                End If

                Return String.Empty
            Catch
                Return String.Empty
            End Try
        End Function

        ''' <summary>
        ''' Returns Nothing when the ROT or its enumerator cannot be obtained; otherwise it returns
        ''' a list, possibly empty. The list is not de-duplicated: one application with three open
        ''' documents and its own registration appears four times.
        ''' </summary>
        Public Shared Function GetRunningInventors() As List(Of Inventor.Application)
            ' Only this type's GUID is used, to recognise monikers that register the application
            ' itself.
            Dim t As Type = Type.GetTypeFromProgID("Inventor.Application")

            Dim prot As IRunningObjectTable = Nothing
            Dim ppenumMoniker As IEnumMoniker = Nothing

            Dim pceltFetched As IntPtr
            Dim rgelt(0) As IMoniker

            Dim lpszDisplayName As String
            ' The table goes through pprot into the ByRef call and is copied back, leaving prot
            ' Nothing if the call did not fill it.
            Dim pprot = prot

            GetRunningObjectTable(0, pprot)

            prot = pprot

            If prot Is Nothing Then
                Return Nothing
            End If

            prot.EnumRunning(ppenumMoniker)

            If ppenumMoniker Is Nothing Then
                Return Nothing
            End If

            ppenumMoniker.Reset()

            Dim lstProdDoc As New List(Of Inventor.Application)

            ' Next returns 0 (S_OK) while it still delivers the single requested moniker into
            ' rgelt(0), so the loop ends when the enumeration is exhausted or fails.
            While ppenumMoniker.Next(1, rgelt, pceltFetched) = 0
                Dim ppbc As IBindCtx = Nothing
                ' A moniker whose bind context cannot be created is skipped rather than ending the
                ' loop.
                CreateBindCtx(0, ppbc)
                If ppbc Is Nothing Then
                    Continue While
                End If

                lpszDisplayName = String.Empty
                rgelt(0).GetDisplayName(ppbc, Nothing, lpszDisplayName)
                Dim oDoc As Object

                ' The test is on the upper-cased display name and needs a match past position 0.
                ' The three extension checks and the GUID check are independent Ifs, so a name
                ' matching more than one adds more than one entry.
                If lpszDisplayName.ToUpper.IndexOf(".IPT", StringComparison.Ordinal) > 0 Then
                    oDoc = Nothing
                    prot.GetObject(rgelt(0), oDoc)
                    Dim invPart As Inventor.PartDocument = TryCast(oDoc, Inventor.PartDocument)
                    ' A document's Parent is cast to Inventor.Application, turning each open
                    ' document into the application that owns it.
                    If invPart IsNot Nothing Then lstProdDoc.Add(DirectCast(invPart.Parent, Inventor.Application))
                End If
                If lpszDisplayName.ToUpper.IndexOf(".IAM", StringComparison.Ordinal) > 0 Then
                    Dim invAsm As Inventor.AssemblyDocument = Nothing
                    oDoc = invAsm
                    prot.GetObject(rgelt(0), oDoc)
                    invAsm = TryCast(oDoc, Inventor.AssemblyDocument)

                    If invAsm IsNot Nothing Then lstProdDoc.Add(DirectCast(invAsm.Parent, Inventor.Application))
                End If
                If lpszDisplayName.ToUpper.IndexOf(".IDW", StringComparison.Ordinal) > 0 Then
                    Dim invDraw As Inventor.DrawingDocument = Nothing
                    oDoc = invDraw
                    prot.GetObject(rgelt(0), oDoc)
                    invDraw = TryCast(oDoc, Inventor.DrawingDocument)

                    If invDraw IsNot Nothing Then lstProdDoc.Add(DirectCast(invDraw.Parent, Inventor.Application))
                End If
                ' A display name that holds the application class GUID is taken as the
                ' application's own registration, and the cast result is added directly.
                If lpszDisplayName.ToUpper.IndexOf(t.GUID.ToString.ToUpper, StringComparison.Ordinal) > 0 Then
                    Dim invApp As Inventor.Application = Nothing
                    oDoc = invApp
                    prot.GetObject(rgelt(0), oDoc)
                    invApp = TryCast(oDoc, Inventor.Application)
                    lstProdDoc.Add(invApp)
                End If
            End While

            Return lstProdDoc

        End Function
        ''' <summary>
        ''' Kills every running process in each of the seven name groups and logs one line per kill
        ''' under cJob. The single Try wraps all loops, so the first exception, for example from a
        ''' process that has already exited, skips all remaining kills without any log entry.
        ''' </summary>
        Public Shared Sub ClearInventor(cJob As String, ByRef myLog As myLib.ClsLog)
            Try
                ' GetProcessesByName matches the process name without its ".exe" extension.
                For Each myP In Process.GetProcessesByName("inventor")
                    myP.Kill()
                    myLog.Log(cJob, "Kill inventor", myP.ProcessName)
                Next
                For Each myP In Process.GetProcessesByName("senddmp")
                    myP.Kill()
                    myLog.Log(cJob, "Kill senddmp", myP.ProcessName)
                Next
                For Each myP In Process.GetProcessesByName("InventorViewCompute")
                    myP.Kill()
                    myLog.Log(cJob, "Kill InventorViewCompute", myP.ProcessName)
                Next
                For Each myP In Process.GetProcessesByName("dw20")
                    myP.Kill()
                    myLog.Log(cJob, "Kill dw20", myP.ProcessName)
                Next
                For Each myP In Process.GetProcessesByName("WsCommCntr1")
                    myP.Kill()
                    myLog.Log(cJob, "Kill WsCommCntr1", myP.ProcessName)
                Next
                For Each myP In Process.GetProcessesByName("WerFault")
                    myP.Kill()
                    myLog.Log(cJob, "Kill WerFault", myP.ProcessName)
                Next
                ' The log call runs after Kill and reads ProcessName again; if that read throws,
                ' the Catch also skips the logging and the remaining processes.
                For Each myP In Process.GetProcessesByName("Node")
                    myP.Kill()
                    myLog.Log(cJob, "Kill Node", myP.ProcessName)
                Next
            Catch ex As Exception
            End Try
        End Sub
    End Class

End Namespace
