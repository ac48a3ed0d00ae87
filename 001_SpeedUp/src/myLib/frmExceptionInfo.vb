Namespace myLib
    ''' <summary>
    ''' Fehlerdialog hinter ErrorCommon.Checkerror. Zeigt Meldung und Details einer ExceptionInfo.
    ''' Weiter gibt OK, Abbrechen gibt Cancel, Debug (nur mit Debugger sichtbar) gibt Ignore.
    ''' </summary>
    Public Class frmExceptionInfo

        Private _oExceptionInfo As ExceptionInfo
        Private _lShowAppRestartCheckBox As Boolean
        Private _lShowDebugButton As Boolean

        ''' <summary>
        ''' Setzen füllt Meldung und Details des Dialogs.
        ''' </summary>
        Public Property ExceptionInfo As ExceptionInfo
            Get
                Return _oExceptionInfo
            End Get
            Set(value As ExceptionInfo)
                _oExceptionInfo = value
                lb_Meldung.Text = value.Meldung
                tb_Details.Text = value.Details
            End Set
        End Property

        ''' <summary>
        ''' Zeigt das Kästchen "Anwendung neu starten". Ist es beim Weiter angehakt, wird die
        ''' Anwendung neu gestartet.
        ''' </summary>
        Public Property ShowAppRestartCheckBox As Boolean
            Get
                Return _lShowAppRestartCheckBox
            End Get
            Set(value As Boolean)
                _lShowAppRestartCheckBox = value
                cb_Neustart.Visible = value
            End Set
        End Property

        ''' <summary>
        ''' Zeigt den Knopf Debug.
        ''' </summary>
        Public Property ShowDebugButton As Boolean
            Get
                Return _lShowDebugButton
            End Get
            Set(value As Boolean)
                _lShowDebugButton = value
                bt_Debug.Visible = value
            End Set
        End Property

        Private Sub frmExceptionInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            pb_Symbol.Image = SystemIcons.Error.ToBitmap()
        End Sub

        Private Sub bt_Weiter_Click(sender As Object, e As EventArgs) Handles bt_Weiter.Click
            If _lShowAppRestartCheckBox And cb_Neustart.Checked Then Application.Restart()
        End Sub

    End Class
End Namespace
