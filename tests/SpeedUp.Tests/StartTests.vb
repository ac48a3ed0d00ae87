Imports SpeedUp.myLib

Public Class StartTests

    ''' <summary>
    ''' Returns the internal names of the commands in the first panel of the tab; Inventor
    ''' collections are 1-based. Controls without a ControlDefinition are skipped.
    ''' </summary>
    Private Shared Function TabButtons(oApp As Inventor.Application, cRibbon As String, cTab As String) As List(Of String)
        Dim oPanel = oApp.UserInterfaceManager.Ribbons(cRibbon).RibbonTabs(cTab).RibbonPanels(1)
        ' The controls are typed as Object, so ControlDefinition and InternalName are resolved
        ' late bound.
        Return oPanel.CommandControls.Cast(Of Object)().Where(Function(c) c.ControlDefinition IsNot Nothing).Select(Function(c) CStr(c.ControlDefinition.InternalName)).ToList()
    End Function

    <Fact>
    Public Sub Activate_WithoutLicence_ReportsAndMakesNoButton()
        ' A fresh configuration file, with which activation reports "Keine Lizenz gefunden!".
        TestConfig.NewConfigFile()
        Dim oApp As New Inventor.Application()
        Dim oSrv As New SpeedUp.SpeedUpSrv()
        Dim seen = Dialogs.Answer(Sub() oSrv.Activate(New Inventor.ApplicationAddInSite(oApp), True))

        Assert.Contains(seen, Function(s) s.Contains("Keine Lizenz gefunden!"))
        Assert.False(SpeedUp.SpeedUpSrv.Registered)
        ' Indexing a missing name throws ArgumentException, which shows that neither the About
        ' command nor the Part tab was created.
        Assert.Throws(Of ArgumentException)(Function() oApp.CommandManager.ControlDefinitions("SpeedUp:About"))
        Assert.Throws(Of ArgumentException)(Function() oApp.UserInterfaceManager.Ribbons("Part").RibbonTabs("id_sut_Ipt"))
    End Sub

    <Fact>
    Public Sub Ribbon_HoldsTheButtonsTheConfigurationSwitchesOn()
        Using oAddIn As New AddInFixture(Sub(c)
                                             ' Only CnvMode, PdfMode and PdfIAM are on, so IamPdf
                                             ' must appear while EditProps and IdwPdf must not.
                                             c.Inv.CnvMode = True
                                             c.Inv.PdfMode = True
                                             c.Inv.PdfIAM = True
                                         End Sub)
            Dim iam = TabButtons(oAddIn.App, "Assembly", "id_sut_Iam")
            Assert.Contains("SpeedUp:Iamup", iam)
            Assert.Contains("SpeedUp:IamPdf", iam)
            Assert.DoesNotContain("SpeedUp:EditProps", iam)
            Dim idw = TabButtons(oAddIn.App, "Drawing", "id_sut_Idw")
            Assert.Contains("SpeedUp:Idwup", idw)
            Assert.DoesNotContain("SpeedUp:IdwPdf", idw)
            Assert.Equal("SpeedUp Tools", oAddIn.App.UserInterfaceManager.Ribbons("ZeroDoc").RibbonTabs("id_sut_Std").DisplayName)

            ' A ribbon reset builds the tab again, once.
            oAddIn.App.UserInterfaceManager.ResetRibbonInterface()
            ' The count must be exactly 1: the reset rebuilds the tab without adding a second
            ' copy.
            Assert.Equal(1, oAddIn.App.UserInterfaceManager.Ribbons("Part").RibbonTabs.Cast(Of Object)().Count(Function(t) t.InternalName = "id_sut_Ipt"))
        End Using
    End Sub

    <Fact>
    Public Sub AboutAndInfoText_RunFromTheirButtons()
        Using oAddIn As New AddInFixture()
            Dim seen = Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:About"))
            ' About shows exactly one message box.
            Assert.Single(seen)

            Dim oWindow = oAddIn.App.UserInterfaceManager.DockableWindows.Cast(Of Inventor.DockableWindow)().First(Function(w) w.InternalName = "SPEEDUP_INFO")
            ' InfoText toggles the window, so the check compares against the state before the call
            ' instead of a fixed value.
            Dim lBefore As Boolean = oWindow.Visible
            oAddIn.Run("SpeedUp:InfoText")
            Assert.NotEqual(lBefore, oWindow.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DisMode_DisablesOrDeletesConfiguredCommandsOnNewDocument()
        Using oAddIn As New AddInFixture(Sub(c)
                                             c.Inv.DisMode = True
                                             c.Inv.DisCmdList = New ArrayList From {"AppFilePrintCmd"}
                                         End Sub)
            ' Adding a part document triggers the handling of the listed commands, which is
            ' checked right after.
            oAddIn.App.Documents.Add(Inventor.DocumentTypeEnum.kPartDocumentObject)
            Assert.False(oAddIn.App.CommandManager.ControlDefinitions("AppFilePrintCmd").Enabled)
        End Using
        Using oAddIn As New AddInFixture(Sub(c)
                                             c.Inv.DisMode = True
                                             ' With DisCmdDel also set, the definition is removed
                                             ' instead of disabled, so indexing it throws.
                                             c.Inv.DisCmdDel = True
                                             c.Inv.DisCmdList = New ArrayList From {"AppFilePrintCmd"}
                                         End Sub)
            oAddIn.App.Documents.Add(Inventor.DocumentTypeEnum.kPartDocumentObject)
            Assert.Throws(Of ArgumentException)(Function() oAddIn.App.CommandManager.ControlDefinitions("AppFilePrintCmd"))
        End Using
    End Sub

    <Fact>
    Public Sub SwitchEnv_NewConfigurationReachesTheAddIn()
        Using oAddIn As New AddInFixture()
            ' The new file is created after the add-in started, so only SwitchEnv can make the
            ' add-in use it.
            Dim cOther As String = TestConfig.NewConfigFile()
            ' The dialog offers the stored configuration; OK takes it.
            Dim seen = Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:SwitchEnv"))
            Assert.Single(seen)
            ' The shared configuration now points to the new file.
            Assert.Equal(cOther, SpeedUp.SpeedUpSrv.Cfg.FullXmlFileName)
        End Using
    End Sub

    <Fact>
    Public Sub ContextMenu_OffersCopyAndReplaceOnlyForOneSelectedOccurrence()
        Using oAddIn As New AddInFixture()
            Dim oDoc As Inventor.AssemblyDocument = oAddIn.App.Documents.Open(TestConfig.Sample("Start/Baugruppe.iam"))
            Dim oNone = oAddIn.App.UserInterfaceManager.ShowContextMenu()
            ' With nothing selected, the menu holds no command controls at all.
            Assert.DoesNotContain(oNone.Controls.Cast(Of Inventor.CommandBarControl)(), Function(c) c.ControlDefinition IsNot Nothing)

            oDoc.SelectSet.Select(oDoc.ComponentDefinition.Occurrences(1))
            Dim oBar = oAddIn.App.UserInterfaceManager.ShowContextMenu()
            Dim names = oBar.Controls.Cast(Of Inventor.CommandBarControl)().Where(Function(c) c.ControlDefinition IsNot Nothing).Select(Function(c) c.ControlDefinition.InternalName).ToList()
            ' The two commands appear in this order, CpyRepl2 first.
            Assert.Equal({"SpeedUp:CpyRepl2", "SpeedUp:CpyRepl1"}, names)
            ' Single throws unless exactly one control is named "Komponente"; its submenu must
            ' hold two controls.
            Dim oSub = oBar.Controls.Cast(Of Inventor.CommandBarControl)().Single(Function(c) c.DisplayName = "Komponente").CommandBar
            Assert.Equal(2, oSub.Controls.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Quit_KeepsTheLibraryWindowPosition()
        Using oAddIn As New AddInFixture()
            ' The stored value is cleared first, so the check sees only what Quit writes.
            MyTools.UserValueSave("iPartBrowser", "")
            Dim oWindow = oAddIn.App.UserInterfaceManager.DockableWindows.Cast(Of Inventor.DockableWindow)().First(Function(w) w.InternalName = "SPEEDUP_IPART")
            oWindow.Move(10, 20, 300, 400)
            oAddIn.App.Quit()
            ' StartsWith is used because more text may follow the four numbers of position and
            ' size.
            Assert.StartsWith("10,20,300,400", CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\ixmevia_lib\", "iPartBrowser", "")))
        End Using
    End Sub

End Class
