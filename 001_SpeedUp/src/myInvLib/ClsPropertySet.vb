Namespace myInvLib
''' <summary>
''' Klasse zum Lesen und Schreiben von PropertySets
''' </summary>
Public Class ClsPropertySet
    ''' <summary>
    ''' Holds one typed name/value entry. All three values are stored as given, with no check for
    ''' Nothing.
    ''' </summary>
    Public Sub New(typ As String, name As String, wert As String)
        Me.Typ = typ
        Me.Name = name
        Me.Wert = wert
    End Sub
    Public Property Typ As String
    Public Property Name As String
    Public Property Wert As String
End Class
End Namespace
