Imports System.IO
Imports System.Reflection

Namespace myLib
''' <summary>
''' Licence state of this computer, asked from the licence helper DLL (type SpeedUp_Helper.Lizenz)
''' by reflection. Pruefen(pcName) returns the record "Firma|PcName|Version|AblaufDatum" or "" when
''' there is none; Registrieren(pcName) is the manual registration. A missing DLL, an error or an
''' empty or unusable record leaves the computer unregistered.
''' </summary>
Public Class LicInfo

#Region "Var"
    Private Const cHelperTyp As String = "SpeedUp_Helper.Lizenz"

    Private ReadOnly _si As Gurock.SmartInspect.Session
    Private _registerStatus As Boolean = False
    Private _firma As String = ""
    Private _pcName As String = Environment.MachineName
    Private _version As String = ""
    Private _ablaufDatum As String = ""
#End Region

    ''' <summary>
    ''' si is the SmartInspect instance of the program; the check logs into its own session
    ''' "Lizenz".
    ''' </summary>
    Public Sub New(ByVal helperDll As String, ByVal si As Gurock.SmartInspect.SmartInspect)
        _si = si.AddSession("Lizenz", True)
        Pruefen(helperDll)
    End Sub

#Region "Properties"
    Public ReadOnly Property RegisterStatus As Boolean
        Get
            Return _registerStatus
        End Get
    End Property

    Public ReadOnly Property Frima As String
        Get
            Return _firma
        End Get
    End Property

    Public ReadOnly Property PcName As String
        Get
            Return _pcName
        End Get
    End Property

    Public ReadOnly Property Version As String
        Get
            Return _version
        End Get
    End Property

    Public ReadOnly Property AblaufDatum As String
        Get
            Return _ablaufDatum
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Manual registration of this computer through the helper; afterwards the licence is read
    ''' again, so the properties show the new state.
    ''' </summary>
    Public Sub Manuell(ByVal helperDll As String)
        Dim lOk As Boolean = False
        Try
            Dim oErg As Object = HelperAufruf(helperDll, "Registrieren")
            If oErg IsNot Nothing Then lOk = CBool(oErg)
        Catch ex As Exception
            _si.LogException("Registrierung fehlgeschlagen", ex)
        End Try

        If lOk Then
            Pruefen(helperDll)
        End If

        If lOk AndAlso _registerStatus Then
            _si.LogMessage("Registrierung erfolgreich : " & _firma & " - " & _pcName)
            MessageBox.Show("Registrierung erfolgreich !" & vbNewLine & vbNewLine & "für Firma : " & _firma,
                            "Registrierung", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            _si.LogMessage("Registrierung nicht möglich : " & Environment.MachineName)
            MessageBox.Show("Registrierung nicht möglich !" & vbNewLine & vbNewLine & "Computer : " & Environment.MachineName,
                            "Registrierung", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

#Region "Helper"
    ''' <summary>
    ''' Reads the licence record of this computer. Registered only when the helper returns a record
    ''' with all four fields, for this computer, not expired.
    ''' </summary>
    Private Sub Pruefen(ByVal helperDll As String)
        _registerStatus = False
        _firma = ""
        _pcName = Environment.MachineName
        _version = ""
        _ablaufDatum = ""

        Dim cSatz As String = ""
        Try
            Dim oErg As Object = HelperAufruf(helperDll, "Pruefen")
            If oErg IsNot Nothing Then cSatz = oErg.ToString
        Catch ex As Exception
            _si.LogException("Lizenzprüfung fehlgeschlagen", ex)
            Exit Sub
        End Try

        If cSatz.Trim.Length = 0 Then
            _si.LogMessage("Keine Lizenz für " & Environment.MachineName)
            Exit Sub
        End If

        Dim aFeld() As String = cSatz.Split("|"c)
        If aFeld.Length < 4 Then
            _si.LogMessage("Lizenzsatz unvollständig : " & cSatz)
            Exit Sub
        End If

        _firma = aFeld(0).Trim
        _pcName = aFeld(1).Trim
        _version = aFeld(2).Trim
        _ablaufDatum = aFeld(3).Trim

        If _firma.Length = 0 OrElse String.Compare(_pcName, Environment.MachineName, StringComparison.OrdinalIgnoreCase) <> 0 Then
            _si.LogMessage("Lizenz gilt nicht für " & Environment.MachineName & " : " & cSatz)
            Exit Sub
        End If

        Dim dAblauf As Date
        If Date.TryParse(_ablaufDatum, New Globalization.CultureInfo("de-DE"), Globalization.DateTimeStyles.None, dAblauf) Then
            If dAblauf.Date < Date.Today Then
                _si.LogMessage("Lizenz abgelaufen am " & _ablaufDatum)
                Exit Sub
            End If
        End If

        _registerStatus = True
        _si.LogMessage("Lizenz : " & _firma & " - " & _pcName & " - " & _version & " - bis " & _ablaufDatum)
    End Sub

    ''' <summary>
    ''' Calls methode(pcName) of SpeedUp_Helper.Lizenz. A bare file name is looked for beside this
    ''' assembly. Returns Nothing when the DLL does not exist.
    ''' </summary>
    Private Function HelperAufruf(ByVal helperDll As String, ByVal methode As String) As Object
        Dim cPfad As String = helperDll
        If Path.GetFileName(helperDll) = helperDll Then
            cPfad = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), helperDll)
        End If

        If Not File.Exists(cPfad) Then
            _si.LogMessage("Lizenz-Helper nicht gefunden : " & cPfad)
            Return Nothing
        End If

        Dim oAsm As Assembly = Assembly.LoadFrom(cPfad)
        Dim oTyp As Type = oAsm.GetType(cHelperTyp, True)
        ' Shared methods need no instance (a Module has no public constructor).
        Dim oObj As Object = Nothing
        If oTyp.GetConstructor(Type.EmptyTypes) IsNot Nothing Then
            oObj = Activator.CreateInstance(oTyp)
        End If

        Return oTyp.InvokeMember(methode,
                                 BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static Or BindingFlags.Instance,
                                 Nothing, oObj, New Object() {Environment.MachineName})
    End Function
#End Region

End Class
End Namespace
