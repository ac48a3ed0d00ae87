Imports Gurock.SmartInspect

Namespace myLib
    ''' <summary>
    ''' Static holder for the InvExp SmartInspect instance and its Main session. The private
    ''' constructor prevents instances.
    ''' </summary>
    Public NotInheritable Class LgInvExp
        '
        ' Must not create instances of this class
        '
        Private Sub New()
        End Sub

        '
        ' These are our "constants"
        '
        Private Const Appname As String = "InvExp"
        ''' <summary>
        ''' Logs over a named pipe and retries the connection every second after it drops.
        ''' </summary>
        Private Const Connections As String = "pipe(reconnect=true, reconnect.interval=1s)"
        Private Const Session As String = "Main"

        '
        ' Here are the actual references that will contain
        ' our SmartInspect session as well as the main
        ' SmartInspect instance object.
        '
        Private Shared ReadOnly FMain As Gurock.SmartInspect.Session
        ''' <summary>
        ''' Both fields are set once by the shared constructor on first use of the class. The
        ''' instance is not enabled here, so nothing is sent until Si.Enabled is set.
        ''' </summary>
        Private Shared ReadOnly FSi As Gurock.SmartInspect.SmartInspect

        ' 
        ' Initializes this class and optionally creates
        ' the Main Session.
        '
        Shared Sub New()
            '
            ' Create SmartInspect instance
            '
            FSi = New Gurock.SmartInspect.SmartInspect(Appname)

            '
            ' Set default connections
            '
            FSi.Connections = Connections

            '
            ' Create "Main" session
            '
            FMain = FSi.AddSession(Session, True)
        End Sub

        '
        ' Returns the SmartInspect instance of our program
        '
        Public Shared ReadOnly Property Si() As Gurock.SmartInspect.SmartInspect
            Get
                Return FSi
            End Get
        End Property

        '
        ' Returns the "Main" session
        '
        Public Shared ReadOnly Property Main() As Gurock.SmartInspect.Session
            Get
                Return FMain
            End Get
        End Property
    End Class
End Namespace
