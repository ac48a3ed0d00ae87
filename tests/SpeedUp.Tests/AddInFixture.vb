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
''' Closes the modal dialogs that code under test opens, the way a user would: each one is recorded
''' (its caption and text) and then answered with the next of the given results (default OK).
''' </summary>
Public NotInheritable Class Dialogs
    Private Sub New()
    End Sub

    Public Shared Function Answer(action As Action, ParamArray results As DialogResult()) As List(Of String)
        Dim seen As New List(Of String)
        Dim nNext As Integer = 0
        Dim oTimer As New Timer() With {.Interval = 50}
        AddHandler oTimer.Tick, Sub()
                                    For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If Not frm.Modal OrElse Not frm.Visible Then Continue For
                                        seen.Add(frm.Text & ": " & DialogText(frm))
                                        Dim eResult = If(nNext < results.Length, results(nNext), DialogResult.OK)
                                        nNext += 1
                                        ' A click on the form's button for that answer, else the answer itself.
                                        Dim oButton = AllControls(frm).OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = eResult AndAlso b.Enabled)
                                        If oButton IsNot Nothing Then
                                            GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oButton, {EventArgs.Empty})
                                        Else
                                            frm.DialogResult = eResult
                                        End If
                                    Next
                                End Sub
        oTimer.Start()
        Try
            action()
        Finally
            oTimer.Stop()
            oTimer.Dispose()
        End Try
        Return seen
    End Function

    Private Shared Function AllControls(oParent As Control) As IEnumerable(Of Control)
        Return oParent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>A message box's text, or the texts of a form's controls.</summary>
    Private Shared Function DialogText(frm As Form) As String
        Dim f = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If f IsNot Nothing Then Return CStr(f.GetValue(frm))
        Return String.Join(" | ", frm.Controls.Cast(Of Control)().Select(Function(c) c.Text))
    End Function
End Class
