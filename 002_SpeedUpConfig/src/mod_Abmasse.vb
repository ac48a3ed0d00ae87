''' <summary>
''' InventorApplication is the running Inventor found through COM; the Cfg getter returns Nothing
''' and both setters discard the value, so nothing can be stored through these properties.
''' </summary>
Class Speedupsrv
    Friend Shared ReadOnly IpartsDropFormular As frm_SelectBibo

    Public Shared Property InventorApplication As Inventor.Application
        Get
            Return System.Runtime.InteropServices.Marshal.GetActiveObject("Inventor.Application")
        End Get
        Set(value As Inventor.Application)
        End Set
    End Property

    Public Shared Property Cfg As myLib.myCfgCls
        Get
            Return Nothing
        End Get
        Set(value As myLib.myCfgCls)
        End Set
    End Property
End Class


''' <summary>
''' Holds names and paths for an iPart and its variant, plus a drop flag. It has no logic of its
''' own.
''' </summary>
Public Class frm_SelectBibo
    Friend Shared ReadOnly IpartsDropFormular As frm_SelectBibo
    Friend ReadOnly VarianteEvalFile As String
    Friend DropAktiv As Boolean
    Public Property VariantePfad As String
    Public Property VarianteEvalPfad As String
    Public Property VarianteFullFilename As String
    Public Property iPartFullName As String
    Public Property iPartFullFileName As String
    Public Property iPart As String
    Public Property iPartPfad As String
    Public Property iPartFileName As String
    Public Property Variante As String
    Public Property VarianteFileName As String
End Class
