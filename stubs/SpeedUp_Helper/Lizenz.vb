' Stand-in of the licence helper SpeedUp_Helper.dll: it knows no licence and refuses every
' registration.

Namespace SpeedUp_Helper

    ''' <summary>
    ''' Licence check of the add-in, called by LicInfo through reflection.
    ''' </summary>
    Public Class Lizenz

        ''' <summary>
        ''' Returns the licence record "Firma|PcName|Version|AblaufDatum" of the computer, or "" when
        ''' it has none. This stand-in holds no licences: always "".
        ''' </summary>
        Public Function Pruefen(pcName As String) As String
            Return ""
        End Function

        ''' <summary>
        ''' Manual registration of the computer. This stand-in refuses it: always False.
        ''' </summary>
        Public Function Registrieren(pcName As String) As Boolean
            Return False
        End Function

    End Class

End Namespace
