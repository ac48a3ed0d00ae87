Imports System.IO

Namespace myLib
    ''' <summary>
    ''' Einfacher Fehlerbericht ("Dump") für Programmteile ohne eigene Fehlerbehandlung (Export,
    ''' Eigenschaften, Parameter). Der Bericht enthält den Bereich, in dem der Fehler auftrat, und
    ''' die Angaben der ExceptionInfo. ErrorCommon.SendError fragt mit frmMinDump, ob er gesendet
    ''' werden soll.
    ''' </summary>
    Public Class clsSimplDump

        ''' <summary>
        ''' Bereich (Bibliothek), der den Fehler meldet.
        ''' </summary>
        Public Enum dump
            LibSpeedup
        End Enum

        Private ReadOnly _eBereich As dump
        Private ReadOnly _oInfo As ExceptionInfo

        Public Sub New(ByVal ex As Exception, ByVal eBereich As dump)
            _eBereich = eBereich
            _oInfo = New ExceptionInfo(ex)
        End Sub

        ''' <summary>
        ''' Der Text des Berichts.
        ''' </summary>
        Public ReadOnly Property Bericht As String
            Get
                Return "Fehlerbericht SpeedUp" & vbCrLf &
                       "Bereich ........: " & _eBereich.ToString & vbCrLf &
                       _oInfo.Details
            End Get
        End Property

        ''' <summary>
        ''' Legt den Bericht als Textdatei im Ordner SpeedUp_Fehlerberichte des Temp-Ordners ab und
        ''' meldet, wo er liegt.
        ''' </summary>
        Public Sub Senden()
            Dim cOrdner As String = Path.Combine(Path.GetTempPath(), "SpeedUp_Fehlerberichte")
            Directory.CreateDirectory(cOrdner)
            Dim cDatei As String = Path.Combine(cOrdner, _eBereich.ToString & "_" & Now.ToString("yyyyMMdd_HHmmss_fff") & ".txt")
            File.WriteAllText(cDatei, Bericht)
            MessageBox.Show("Fehlerbericht gespeichert:" & vbCrLf & cDatei, "Fehlerbericht senden", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

    End Class
End Namespace
