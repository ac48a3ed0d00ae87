' Stand-in of Gurock SmartInspect (Gurock.SmartInspect.dll): the class SiAuto with its ready-made
' instance Si and session Main.

Namespace Gurock.SmartInspect

    ''' <summary>
    ''' The automatic instance "Auto" and its session "Main". Unconfigured, it writes nothing until
    ''' Si.LoadConfiguration or Si.Connections gives it a file.
    ''' </summary>
    Public NotInheritable Class SiAuto

        Private Shared ReadOnly FSi As New SmartInspect("Auto")
        Private Shared ReadOnly FMain As Session = FSi.AddSession("Main", True)

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Si As SmartInspect
            Get
                Return FSi
            End Get
        End Property

        Public Shared ReadOnly Property Main As Session
            Get
                Return FMain
            End Get
        End Property

    End Class

End Namespace
