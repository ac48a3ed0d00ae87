Imports SpeedUp.myLib

''' <summary>
''' Starts the add-in on a new stand-in application as the host does, but behind the licence check
''' (design: tests begin there), and stops it again.
''' </summary>
Public NotInheritable Class AddInFixture
    Implements IDisposable

    Public ReadOnly App As Inventor.Application
    Public ReadOnly Srv As SpeedUp.SpeedUpSrv

    ''' <param name="setup">changes to the configuration before the add-in reads it</param>
    Public Sub New(Optional setup As Action(Of myCfgCls) = Nothing)
        TestConfig.NewConfigFile()
        Dim oCfg As New myCfgCls(eDeploy.RunNormal)
        oCfg.Bib.BibliotheksPfad = TestConfig.Sample("Bibliothek.xml")
        If setup IsNot Nothing Then setup(oCfg)
        oCfg.save()
        App = New Inventor.Application()
        Srv = New SpeedUp.SpeedUpSrv()
        Dim seen = Dialogs.Answer(Sub()
                                      Srv.Prepare(App)
                                      Srv.CreateAddIn()
                                  End Sub)
        If seen.Count > 0 Then Throw New Exception("Dialoge beim Start: " & String.Join(" / ", seen))
    End Sub

    ''' <summary>Runs a command by its internal name, as a click on its button.</summary>
    Public Sub Run(cInternalName As String)
        App.CommandManager.ControlDefinitions(cInternalName).Execute()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Srv.Deactivate()
    End Sub
End Class

''' <summary>
''' Works the modal dialogs that code under test opens, the way a user would.
''' </summary>
Public NotInheritable Class Dialogs
    Private Sub New()
    End Sub

    ''' <summary>Runs action; each modal dialog it opens is handed once to onForm, which answers it.</summary>
    Public Shared Sub Watch(action As Action, onForm As Action(Of Form))
        Dim done As New HashSet(Of Form)
        Dim oTimer As New Timer() With {.Interval = 50}
        AddHandler oTimer.Tick, Sub()
                                    For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If frm.Modal AndAlso frm.Visible AndAlso done.Add(frm) Then onForm(frm)
                                    Next
                                End Sub
        oTimer.Start()
        Try
            action()
        Finally
            oTimer.Stop()
            oTimer.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs action: each dialog is recorded (caption and text) and answered with the next of the
    ''' given results (default OK).
    ''' </summary>
    Public Shared Function Answer(action As Action, ParamArray results As DialogResult()) As List(Of String)
        Dim seen As New List(Of String)
        Watch(action, Sub(frm)
                          Dim eResult = If(seen.Count < results.Length, results(seen.Count), DialogResult.OK)
                          seen.Add(frm.Text & ": " & DialogText(frm))
                          Click(frm, eResult)
                      End Sub)
        Return seen
    End Function

    ''' <summary>A click on the form's button for that answer, else the answer itself.</summary>
    Public Shared Sub Click(frm As Form, eResult As DialogResult)
        Dim oButton = AllControls(frm).OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = eResult AndAlso b.Enabled)
        If oButton IsNot Nothing Then
            Click(oButton)
        Else
            frm.DialogResult = eResult
        End If
    End Sub

    ''' <summary>A user's click on the control.</summary>
    Public Shared Sub Click(oControl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oControl, {EventArgs.Empty})
    End Sub

    Private Shared Function AllControls(oParent As Control) As IEnumerable(Of Control)
        Return oParent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>A message box's text, an error dialog's exception, or the texts of a form's controls.</summary>
    Public Shared Function DialogText(frm As Form) As String
        Dim f = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If f IsNot Nothing Then Return CStr(f.GetValue(frm))
        If TypeOf frm Is Global.SpeedUp.myLib.frmExceptionInfo Then Return DirectCast(frm, Global.SpeedUp.myLib.frmExceptionInfo).ExceptionInfo.Exception.ToString
        Return String.Join(" | ", AllControls(frm).Select(Function(c) c.Text).Where(Function(t) t.Trim.Length > 0))
    End Function
End Class
