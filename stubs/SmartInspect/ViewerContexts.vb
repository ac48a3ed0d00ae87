' Stand-in of Gurock SmartInspect (Gurock.SmartInspect.dll): the viewer contexts that collect the
' text of a custom log entry (ViewerContext, ValueListViewerContext, InspectorViewerContext).

Imports System.Text

Namespace Gurock.SmartInspect

    ''' <summary>
    ''' Collects the text of one log entry; Session.LogCustomContext writes it.
    ''' </summary>
    Public MustInherit Class ViewerContext
        Implements IDisposable

        Private _text As New StringBuilder

        Friend ReadOnly Property ViewerData As String
            Get
                Return _text.ToString
            End Get
        End Property

        Protected Sub AppendLine(line As String)
            _text.Append(line).Append(vbLf)
        End Sub

        ''' <summary>
        ''' Frees the collected text; the context is empty afterwards.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _text = New StringBuilder
        End Sub

    End Class

    ''' <summary>
    ''' A list of key=value lines.
    ''' </summary>
    Public Class ValueListViewerContext
        Inherits ViewerContext

        Public Sub AppendKeyValue(key As String, value As String)
            AppendLine(key & "=" & value)
        End Sub

    End Class

    ''' <summary>
    ''' A list of key=value lines in groups; StartGroup opens a group "[name]".
    ''' </summary>
    Public Class InspectorViewerContext
        Inherits ValueListViewerContext

        Public Sub StartGroup(group As String)
            AppendLine("[" & group & "]")
        End Sub

    End Class

End Namespace
