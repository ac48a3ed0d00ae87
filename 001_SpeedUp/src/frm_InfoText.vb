''' <summary>
''' Declares the form class frm_InfoText, adding no members of its own.
''' </summary>
Public Class frm_InfoText

End Class
