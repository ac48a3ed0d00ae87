Imports System.Reflection
Imports System.Text

Namespace myLib
    ''' <summary>
    ''' Sammelt beim Erzeugen die Angaben zu einer Exception, die der Fehlerdialog
    ''' (frmExceptionInfo) und der Fehlerbericht (clsSimplDump) zeigen: Meldung, Zeitpunkt,
    ''' Programm, Rechner und die ganze Kette der Exceptions mit Aufrufliste.
    ''' </summary>
    Public Class ExceptionInfo

        Private ReadOnly _oException As Exception
        Private ReadOnly _dZeitpunkt As DateTime

        Public Sub New(ByVal e As Exception)
            _oException = e
            _dZeitpunkt = Now
        End Sub

        Public ReadOnly Property Exception As Exception
            Get
                Return _oException
            End Get
        End Property

        ''' <summary>
        ''' Die Meldung der Exception.
        ''' </summary>
        Public ReadOnly Property Meldung As String
            Get
                Return _oException.Message
            End Get
        End Property

        ''' <summary>
        ''' Der ganze Text: Zeitpunkt, Programm und Version, Rechner, Benutzer, Betriebssystem,
        ''' dann jede Exception der Kette (Typ, Meldung, Quelle, Methode, Aufrufliste).
        ''' </summary>
        Public ReadOnly Property Details As String
            Get
                Dim oAsm As Assembly = Assembly.GetExecutingAssembly()
                Dim sb As New StringBuilder
                sb.AppendLine("Zeitpunkt ......: " & _dZeitpunkt.ToString("dd.MM.yyyy HH:mm:ss"))
                sb.AppendLine("Programm .......: " & oAsm.GetName().Name & " " & oAsm.GetName().Version.ToString)
                sb.AppendLine("Rechner ........: " & Environment.MachineName)
                sb.AppendLine("Benutzer .......: " & Environment.UserName)
                sb.AppendLine("Betriebssystem .: " & Environment.OSVersion.ToString)
                sb.AppendLine("CLR ............: " & Environment.Version.ToString)

                Dim oEx As Exception = _oException
                Dim nEbene As Integer = 0
                While oEx IsNot Nothing
                    sb.AppendLine()
                    If nEbene = 0 Then
                        sb.AppendLine("Exception ......: " & oEx.GetType().FullName)
                    Else
                        sb.AppendLine("Innere Exception " & nEbene & ": " & oEx.GetType().FullName)
                    End If
                    sb.AppendLine("Meldung ........: " & oEx.Message)
                    sb.AppendLine("Quelle .........: " & oEx.Source)
                    If oEx.TargetSite IsNot Nothing Then
                        sb.AppendLine("Methode ........: " & oEx.TargetSite.DeclaringType?.FullName & "." & oEx.TargetSite.Name)
                    End If
                    sb.AppendLine("Aufrufliste ....:")
                    sb.AppendLine(oEx.StackTrace)
                    oEx = oEx.InnerException
                    nEbene += 1
                End While
                Return sb.ToString
            End Get
        End Property

    End Class
End Namespace
