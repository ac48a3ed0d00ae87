' Stand-in of Gurock SmartInspect (Gurock.SmartInspect.dll): the class SmartInspect, the logging
' instance with its connections and its configuration (.sic file).

Imports System.IO
Imports System.Text

Namespace Gurock.SmartInspect

    ''' <summary>
    ''' A logging instance. It writes only when enabled and when its connections name a file:
    ''' file(filename="...") or text(filename="...") write plain text lines to that file (option
    ''' append=true keeps an existing file, otherwise the first entry of a run starts it anew).
    ''' Other protocols (pipe, tcp, mem) are not understood and write nothing.
    ''' </summary>
    Public Class SmartInspect

        Private ReadOnly _appName As String
        Private ReadOnly _sessions As New List(Of Session)
        Private ReadOnly _lock As New Object
        Private _connections As String = ""
        Private _logFile As String = ""
        Private _append As Boolean
        Private _fileStarted As Boolean

        Friend Enabled As Boolean
        Friend Level As Level = Level.Debug
        Friend DefaultLevel As Level = Level.Message
        Private _sessionLevel As Level = Level.Debug
        Private ReadOnly _sessionLevels As New Dictionary(Of String, Level)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(appName As String)
            _appName = appName
        End Sub

#Region "Sessions"

        ''' <summary>
        ''' Creates a session. A stored session (store = True) also takes the session settings of a
        ''' configuration loaded later.
        ''' </summary>
        Public Function AddSession(sessionName As String, store As Boolean) As Session
            Dim lvl As Level = _sessionLevel
            If _sessionLevels.ContainsKey(sessionName) Then lvl = _sessionLevels(sessionName)
            Dim oSession As New Session(Me, sessionName, lvl)
            If store Then _sessions.Add(oSession)
            Return oSession
        End Function

#End Region

#Region "Connections"

        ''' <summary>
        ''' Connection string, e.g. file(filename="c:\log\speedup.sil", append=true). Several
        ''' connections are separated by commas; the first file or text connection is used.
        ''' </summary>
        Public Property Connections As String
            Get
                Return _connections
            End Get
            Set(value As String)
                SyncLock _lock
                    _connections = value
                    _logFile = ""
                    _append = False
                    _fileStarted = False
                    For Each cConnection As String In SplitTopLevel(If(value, ""))
                        Dim nOpen As Integer = cConnection.IndexOf("("c)
                        Dim cProtocol As String = If(nOpen < 0, cConnection, cConnection.Substring(0, nOpen)).Trim.ToLowerInvariant
                        If cProtocol <> "file" AndAlso cProtocol <> "text" Then Continue For
                        Dim cOptions As String = ""
                        Dim nClose As Integer = cConnection.LastIndexOf(")"c)
                        If nOpen >= 0 AndAlso nClose > nOpen Then cOptions = cConnection.Substring(nOpen + 1, nClose - nOpen - 1)
                        For Each cOption As String In SplitTopLevel(cOptions)
                            Dim nEq As Integer = cOption.IndexOf("="c)
                            If nEq < 0 Then Continue For
                            Dim cKey As String = cOption.Substring(0, nEq).Trim.ToLowerInvariant
                            Dim cValue As String = Unquote(cOption.Substring(nEq + 1))
                            Select Case cKey
                                Case "filename"
                                    _logFile = cValue
                                Case "append"
                                    _append = IsTrue(cValue)
                            End Select
                        Next
                        If _logFile.Length > 0 Then Exit For
                    Next
                End SyncLock
            End Set
        End Property

        ''' <summary>
        ''' Splits at the commas that stand outside quotes and parentheses.
        ''' </summary>
        Private Shared Function SplitTopLevel(cText As String) As List(Of String)
            Dim aParts As New List(Of String)
            Dim sb As New StringBuilder
            Dim nDepth As Integer = 0
            Dim lQuote As Boolean = False
            For Each c As Char In cText
                If c = """"c Then
                    lQuote = Not lQuote
                ElseIf Not lQuote AndAlso c = "("c Then
                    nDepth += 1
                ElseIf Not lQuote AndAlso c = ")"c Then
                    nDepth -= 1
                ElseIf Not lQuote AndAlso nDepth = 0 AndAlso c = ","c Then
                    If sb.ToString.Trim.Length > 0 Then aParts.Add(sb.ToString.Trim)
                    sb.Clear()
                    Continue For
                End If
                sb.Append(c)
            Next
            If sb.ToString.Trim.Length > 0 Then aParts.Add(sb.ToString.Trim)
            Return aParts
        End Function

        Private Shared Function Unquote(cValue As String) As String
            cValue = cValue.Trim
            If cValue.Length >= 2 AndAlso cValue.StartsWith("""") AndAlso cValue.EndsWith("""") Then
                cValue = cValue.Substring(1, cValue.Length - 2)
            End If
            Return cValue
        End Function

        Private Shared Function IsTrue(cValue As String) As Boolean
            Select Case cValue.Trim.ToLowerInvariant
                Case "true", "yes", "1", "on"
                    Return True
                Case Else
                    Return False
            End Select
        End Function

#End Region

#Region "Configuration"

        ''' <summary>
        ''' Reads a configuration file of key = value lines (';' starts a comment) and applies the
        ''' keys it understands: enabled, level, defaultlevel, connections, sessiondefaults.level
        ''' and session.NAME.level. A file that cannot be read changes nothing.
        ''' </summary>
        Public Sub LoadConfiguration(fileName As String)
            Dim aLines As String()
            Try
                aLines = File.ReadAllLines(fileName)
            Catch ex As IOException
                Return
            Catch ex As UnauthorizedAccessException
                Return
            End Try

            Dim lEnabled As Boolean = False
            Dim cConnections As String = Nothing
            For Each cLine As String In aLines
                Dim cText As String = cLine.Trim
                If cText.Length = 0 OrElse cText.StartsWith(";") Then Continue For
                Dim nEq As Integer = cText.IndexOf("="c)
                If nEq < 0 Then Continue For
                Dim cKey As String = cText.Substring(0, nEq).Trim.ToLowerInvariant
                Dim cValue As String = cText.Substring(nEq + 1).Trim
                Dim lvl As Level
                Select Case True
                    Case cKey = "enabled"
                        lEnabled = IsTrue(cValue)
                    Case cKey = "connections"
                        cConnections = cValue
                    Case cKey = "level"
                        If [Enum].TryParse(cValue, True, lvl) Then Level = lvl
                    Case cKey = "defaultlevel"
                        If [Enum].TryParse(cValue, True, lvl) Then DefaultLevel = lvl
                    Case cKey = "sessiondefaults.level"
                        If [Enum].TryParse(cValue, True, lvl) Then _sessionLevel = lvl
                    Case cKey.StartsWith("session.") AndAlso cKey.EndsWith(".level") AndAlso cKey.Length > 14
                        If [Enum].TryParse(cValue, True, lvl) Then
                            _sessionLevels(cKey.Substring(8, cKey.Length - 14)) = lvl
                        End If
                End Select
            Next

            For Each oSession As Session In _sessions
                If _sessionLevels.ContainsKey(oSession.Name) Then
                    oSession.Level = _sessionLevels(oSession.Name)
                End If
            Next
            If cConnections IsNot Nothing Then Connections = cConnections
            Enabled = lEnabled
        End Sub

#End Region

#Region "Writing"

        ''' <summary>
        ''' Writes one entry when the instance is enabled, has a log file, and the entry's level is
        ''' at least the instance's and the session's level. A log file that cannot be written
        ''' drops the entry (the library reports connection errors only through its Error event).
        ''' </summary>
        Friend Sub Send(oSession As Session, lvl As Level, entryType As LogEntryType, title As String, cDetails As String)
            If Not Enabled OrElse lvl < Level OrElse lvl < oSession.Level Then Return

            Dim sb As New StringBuilder
            sb.Append(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture))
            sb.Append(" ").Append(_appName).Append("/").Append(oSession.Name)
            sb.Append(" [").Append(entryType.ToString).Append("] ").Append(title).AppendLine()
            If Not String.IsNullOrEmpty(cDetails) Then
                For Each cLine As String In cDetails.Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
                    If cLine.Length > 0 Then sb.Append("    ").Append(cLine).AppendLine()
                Next
            End If

            SyncLock _lock
                If _logFile.Length = 0 Then Return
                Try
                    If Not _fileStarted AndAlso Not _append Then
                        File.WriteAllText(_logFile, sb.ToString, New UTF8Encoding(False))
                    Else
                        File.AppendAllText(_logFile, sb.ToString, New UTF8Encoding(False))
                    End If
                    _fileStarted = True
                Catch ex As IOException
                Catch ex As UnauthorizedAccessException
                End Try
            End SyncLock
        End Sub

#End Region

    End Class

End Namespace
