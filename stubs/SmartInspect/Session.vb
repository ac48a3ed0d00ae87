' Stand-in of Gurock SmartInspect (Gurock.SmartInspect.dll): the class Session, through which the
' code writes its log entries.

Imports System.Drawing

Namespace Gurock.SmartInspect

    ''' <summary>
    ''' A named log session of a SmartInspect instance. LogMessage and LogCustomContext write at the
    ''' instance's default level, LogException at level Error.
    ''' </summary>
    Public Class Session

        Private ReadOnly _parent As SmartInspect
        Private ReadOnly _name As String

        Friend Sub New(parent As SmartInspect, name As String, lvl As Level)
            _parent = parent
            _name = name
            Level = lvl
            Color = Color.Transparent
        End Sub

        Friend ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        ''' <summary>
        ''' Lowest level this session writes (from the configuration: sessiondefaults.level or
        ''' session.NAME.level; Debug when none is given).
        ''' </summary>
        Public Property Level As Level

        ''' <summary>
        ''' Background colour of the session's entries in the viewer; the text log does not show it.
        ''' </summary>
        Public Property Color As Color

        Public Sub LogMessage(title As String)
            _parent.Send(Me, _parent.DefaultLevel, LogEntryType.Message, title, "")
        End Sub

        Public Sub LogException(title As String, ex As Exception)
            _parent.Send(Me, Gurock.SmartInspect.Level.Error, LogEntryType.Error, title & ": " & ex.GetType.FullName & ": " & ex.Message,
                         ex.StackTrace)
        End Sub

        Public Sub LogCustomContext(title As String, lt As LogEntryType, ctx As ViewerContext)
            _parent.Send(Me, _parent.DefaultLevel, lt, title, ctx.ViewerData)
        End Sub

    End Class

End Namespace
