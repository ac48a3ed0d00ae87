Imports System.IO
Imports System.Management

''' <summary>
''' Hilfen für die iPart-Bibliothek: die Variablen, mit denen die Namensausdrücke einer
''' Bibliotheks-Variante (BrowserName, VarianteEvalFile, VarianteEvalPfad) ausgewertet werden, und
''' ein eindeutiger Dateinamensteil.
''' </summary>
Public Module mod_Tools

    Private _cLastUnique As String = ""
    Private _nUniqueCount As Integer = 0

    ''' <summary>
    ''' Beantwortet die Variablenabfrage des Auswerters (myEvaluator.GetVariable) für einen
    ''' iPart-Drop. Die Namen sind:
    ''' iam_name / iam_pfad        Name (ohne Endung) / Ordner des aktiven Dokuments (Baugruppe)
    ''' ipart_name / ipart_pfad    Name (ohne Endung) / Ordner der iPart-Factory aus dem Drop-Formular
    ''' ipart                      Dateiname der iPart-Factory mit Endung
    ''' variante_name / _pfad      Name (ohne Endung) / Ordner der aktuellen Variante
    ''' variante                   Ziffernteil am Ende des Variantennamens (Buchse-03 ergibt 03)
    ''' root                       Bibliotheks-Root aus der Konfiguration
    ''' cpuID                      Prozessor-ID
    ''' unique                     Datum/Zeit als Kennung (ZeitKennung)
    ''' Ein unbekannter Name lässt value unverändert.
    ''' </summary>
    Public Sub GetiPartsVars(ByVal oApp As Inventor.Application, ByVal myCfg As myLib.myCfgCls, ByVal myDropForm As frm_SelectBibo,
                             ByVal myName As String, ByRef myVal As Object)
        Select Case myName
            Case "iam_name"
                myVal = Path.GetFileNameWithoutExtension(oApp.ActiveDocument.FullFileName)
            Case "iam_pfad"
                myVal = Path.GetDirectoryName(oApp.ActiveDocument.FullFileName)

            Case "ipart_name" ' Name des aktuellen iParts
                myVal = If(myDropForm.iPart, "")
            Case "ipart_pfad" ' Pfad des aktuellen iParts
                myVal = If(myDropForm.iPartPfad, "")
            Case "ipart" ' Dateiname des iParts [DAT]
                myVal = If(myDropForm.iPartFileName, "")

            Case "variante_name" ' Name der aktuellen Variante
                myVal = If(myDropForm.Variante, "")
            Case "variante_pfad"
                myVal = If(myDropForm.VariantePfad, "")
            Case "variante" ' Ziffernteil der aktuellen Variante
                Dim cVariante As String = If(myDropForm.Variante, "")
                Dim nStart As Integer = cVariante.Length
                While nStart > 0 AndAlso Char.IsDigit(cVariante(nStart - 1))
                    nStart -= 1
                End While
                myVal = cVariante.Substring(nStart)

            Case "root" ' Einstellung Root-Ordner der Bibliothek
                myVal = myCfg.Bib.BiboRoot

            Case "cpuID" ' Prozessor-ID
                Dim ergebnis As String = String.Empty
                Dim mcpu As New ManagementClass("Win32_Processor")
                Dim mCol As ManagementObjectCollection = mcpu.GetInstances()
                ' Die erste Prozessor-ID gilt.
                For Each objMOS As ManagementObject In mCol
                    If ergebnis = String.Empty Then
                        ergebnis = objMOS.Properties("ProcessorId").Value.ToString
                    End If
                Next
                myVal = ergebnis

            Case "unique" ' Datum/Zeit als Volumeserial -Nr.
                myVal = ZeitKennung()
        End Select
    End Sub

    ''' <summary>
    ''' Eindeutiger Namensteil für Dateien: die ZeitKennung. Wird dieselbe Kennung in derselben
    ''' Sekunde noch einmal verlangt, bekommt sie einen Zähler angehängt (_1, _2, ...), damit
    ''' jeder Aufruf einen anderen Namen liefert.
    ''' </summary>
    Public Function UniqueFileName() As String
        Dim cUnique As String = ZeitKennung()
        If cUnique = _cLastUnique Then
            _nUniqueCount += 1
            Return cUnique & "_" & _nUniqueCount.ToString
        End If
        _cLastUnique = cUnique
        _nUniqueCount = 0
        Return cUnique
    End Function

    ''' <summary>
    ''' Datum und Uhrzeit als kurze Kennung: Jahr minus 1980, Monat, Stunde, Minute und Sekunde
    ''' hexadezimal, der Tag als ein Zeichen (1 bis 9, dann A bis V). Die Teile werden nicht
    ''' aufgefüllt, die Länge schwankt also.
    ''' </summary>
    Private Function ZeitKennung() As String
        Dim dJetzt As DateTime = Now
        Dim JahrHex As String = Hex(dJetzt.Year - 1980)
        Dim MonatHex As String = Hex(dJetzt.Month)
        Dim TagHex As String
        If dJetzt.Day < 10 Then
            TagHex = Chr(dJetzt.Day + 48)
        Else
            TagHex = Chr(dJetzt.Day + 55)
        End If
        Return JahrHex & MonatHex & TagHex & Hex(dJetzt.Hour) & Hex(dJetzt.Minute) & Hex(dJetzt.Second)
    End Function

End Module
