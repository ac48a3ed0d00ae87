Imports SpeedUp.myLib

''' <summary>
''' The conversion jobs (Iptup, Iamup, Idwup, Purge) clicked behind the licence check on copies of
''' the sample documents in Samples/Convert, and the forms the setup program opens for them.
''' </summary>
Public Class ConvertTests

    ''' <summary>
    ''' Every sample of these tests sits in the Convert subfolder that TestConfig.Sample resolves,
    ''' so Sample("Teil1.ipt") gives the path of Convert/Teil1.ipt.
    ''' </summary>
    Private Shared Function Sample(cName As String) As String
        Return TestConfig.Sample(Path.Combine("Convert", cName))
    End Function

    ''' <summary>A copy of a sample document in a folder of its own.</summary>
    Private Shared Function Kopie(cName As String) As String
        ' A new GUID in "N" format (32 hex digits, no hyphens) gives each copy a folder of its
        ' own. The copy keeps the sample's file name, and a test that saves or changes it never
        ' touches the sample or another test's copy.
        Dim cDir As String = Path.Combine(Path.GetTempPath(), "SpeedUpCnv_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(cDir)
        Dim cFile As String = Path.Combine(cDir, cName)
        ' File.Copy does not overwrite, but the folder was just created and is empty. So this only
        ' throws when the sample itself is missing.
        File.Copy(Sample(cName), cFile)
        Return cFile
    End Function

    ''' <summary>Templates and mapping rows of the conversion; the shipped configuration has none.</summary>
    Private Shared Sub CnvSetup(c As myCfgCls)
        ' The templates come from the same Convert folder. The missing-template test later points
        ' IPT at a file that does not exist.
        c.Cnv.IPT = Sample("Vorlage.ipt")
        c.Cnv.IAM = Sample("Vorlage.iam")
        c.Cnv.IDW = Sample("Vorlage.idw")
        ' Each Title and Border row is a pair of old and new definition names. The drawing tests
        ' expect "Schriftfeld neu" and "Rahmen neu" on the sheets afterwards.
        c.Cnv.Title = New ArrayList From {New String() {"Schriftfeld alt", "Schriftfeld neu"}}
        c.Cnv.Border = New ArrayList From {New String() {"Rahmen alt", "Rahmen neu"}}
        ' ExChange rows hold four strings: kind of object, old style, new style and an empty last
        ' field. The first row decides the balloon style ("Pos neu") and the second the parts list
        ' style ("Stückliste neu").
        c.Cnv.ExChange = New ArrayList From {New String() {"Positionsnummer", "Pos alt", "Pos neu", ""},
                                             New String() {"Stückliste", "Stückliste alt", "Stückliste neu", ""}}
        ' ExLayer rows use the same four-string layout for layers. Both rows lead to "Symbole
        ' neu", the layer the balloon and the parts list are expected on.
        c.Cnv.ExLayer = New ArrayList From {New String() {"Positionsnummer", "Symbole alt", "Symbole neu", ""},
                                            New String() {"Stückliste", "Tabellen alt", "Symbole neu", ""}}
    End Sub

    ''' <summary>
    ''' Opens the copy, clicks the button (no message may appear), saves as the user then does and
    ''' returns the saved file, read again.
    ''' </summary>
    Private Shared Function RunAndSave(oAddIn As AddInFixture, cCommand As String, cName As String) As Inventor.Document
        ' Working on a fresh copy means every call starts from the sample's unchanged contents.
        Dim cFile As String = Kopie(cName)
        Dim oDoc = oAddIn.App.Documents.Open(cFile)
        ' Answer returns one text for each modal dialog it saw. An empty list means the command
        ' ran without any message box or error dialog.
        Assert.Empty(Dialogs.Answer(Sub() oAddIn.Run(cCommand)))
        ' The document is saved and closed before it is reopened, because the assertions must read
        ' what reached the file, not the open document.
        oDoc.Save()
        oDoc.Close()
        ' The file is reopened through ApprenticeServerComponent, a separate reader, so only saved
        ' state is checked. The caller casts the result to the part, assembly or drawing type it
        ' expects.
        Return New Inventor.ApprenticeServerComponent().Open(cFile)
    End Function

    ''' <summary>
    ''' Name is read late-bound, so one helper serves any Inventor collection. The names keep the
    ''' collection's order, and Assert.Equal compares that order too.
    ''' </summary>
    Private Shared Function Names(oItems As IEnumerable) As String()
        Return oItems.Cast(Of Object)().Select(Function(o) CStr(o.Name)).ToArray()
    End Function

    ''' <summary>
    ''' Runs action, which opens the modal form named cForm: clicks the form's buttons in the given
    ''' order and closes it. Other modal dialogs are recorded (caption) and closed with OK.
    ''' </summary>
    Private Shared Function Klicken(action As Action, cForm As String, ParamArray cButtons As String()) As List(Of String)
        ' seen only gets the captions of dialogs other than cForm. Callers assert it is empty when
        ' no other message may appear.
        Dim seen As New List(Of String)
        ' lDone makes the button sequence run at most once. After Watch it also shows whether
        ' cForm was opened at all.
        Dim lDone As Boolean = False
        Dialogs.Watch(action, Sub(frm)
                                  ' Watch hands each modal form over once. An unrelated dialog,
                                  ' such as a message raised by one of the buttons, is recorded
                                  ' and closed with OK, so the button sequence can go on.
                                  If frm.Name <> cForm Then
                                      seen.Add(frm.Text)
                                      frm.DialogResult = DialogResult.OK
                                  ElseIf Not lDone Then
                                      lDone = True
                                      For Each cButton In cButtons
                                          ' Find with searchAllChildren True also reaches buttons
                                          ' inside panels or tab pages. Single throws when a
                                          ' button name is missing or appears twice.
                                          Dialogs.Click(frm.Controls.Find(cButton, True).Single())
                                      Next
                                      ' Once its buttons have run, the form is closed with Cancel.
                                      ' Their effects are already in the document, where the tests
                                      ' check them.
                                      frm.DialogResult = DialogResult.Cancel
                                  End If
                              End Sub)
        ' Without this check, a form that never opened would leave seen empty and the test would
        ' pass.
        Assert.True(lDone, cForm & " wurde nicht geöffnet")
        Return seen
    End Function

    <Fact>
    Public Sub Iptup_TakesTheTemplateSettingsAndDeletesUnusedStyles()
        ' CnvSetup runs before the configuration is saved, so the add-in reads the templates and
        ' mapping rows when it starts.
        Using oAddIn As New AddInFixture(AddressOf CnvSetup)
            Dim oTeil1 As Inventor.PartDocument = RunAndSave(oAddIn, "SpeedUp:Iptup", "Teil1.ipt")
            ' These display, sketch, modelling and unit settings are not what the sample part has.
            ' They are expected after Iptup takes over the template's settings.
            Assert.True(oTeil1.DisplaySettings.DisplaySilhouettes)
            Assert.Equal(40, oTeil1.DisplaySettings.HiddenLineDimmingPercent)
            Assert.Equal(4, oTeil1.SketchSettings.SnapsPerMinorGrid)
            Assert.Equal(0.5, oTeil1.Sketch3DSettings.AutoBendRadius)
            Assert.Equal("Körper", oTeil1.ModelingSettings.SolidBodyNamePrefix)
            Assert.True(oTeil1.ModelingSettings.CompactModelHistory)
            Assert.Equal(1, oTeil1.UnitsOfMeasure.LengthDisplayPrecision)
            ' Used and library styles stay, unused local ones (also one in both places) go.
            Assert.Equal({"Blau", "Grün"}, Names(oTeil1.RenderStyles))
            Assert.Equal({"Zwei Lichter"}, Names(oTeil1.LightingStyles))
            Assert.Equal({"Stahl"}, Names(oTeil1.Materials))

            ' The second sample has other styles. It checks the switch to millimetre length units
            ' and that its own used styles remain.
            Dim oTeil2 As Inventor.PartDocument = RunAndSave(oAddIn, "SpeedUp:Iptup", "Teil2.ipt")
            Assert.Equal(Inventor.UnitsTypeEnum.kMillimeterLengthUnits, oTeil2.UnitsOfMeasure.LengthUnits)
            Assert.Equal({"Alu"}, Names(oTeil2.RenderStyles))
            Assert.Equal({"Studio"}, Names(oTeil2.LightingStyles))
            Assert.Equal({"Aluminium"}, Names(oTeil2.Materials))
        End Using
    End Sub

    <Fact>
    Public Sub Iamup_TakesTheTemplateSettingsAndDeletesUnusedStyles()
        Using oAddIn As New AddInFixture(AddressOf CnvSetup)
            ' These are the same checks as for the part, run on an assembly with the assembly
            ' template.
            Dim oIam1 As Inventor.AssemblyDocument = RunAndSave(oAddIn, "SpeedUp:Iamup", "Baugruppe1.iam")
            Assert.True(oIam1.DisplaySettings.DisplaySilhouettes)
            Assert.Equal(4, oIam1.SketchSettings.SnapsPerMinorGrid)
            Assert.Equal("Körper", oIam1.ModelingSettings.SolidBodyNamePrefix)
            Assert.Equal(1, oIam1.UnitsOfMeasure.LengthDisplayPrecision)
            Assert.Equal({"Blau", "Grün"}, Names(oIam1.RenderStyles))
            Assert.Equal({"Zwei Lichter"}, Names(oIam1.LightingStyles))
            Assert.Equal({"Stahl"}, Names(oIam1.Materials))

            ' For the second assembly the lighting styles are not checked; only units, render
            ' styles and materials are.
            Dim oIam2 As Inventor.AssemblyDocument = RunAndSave(oAddIn, "SpeedUp:Iamup", "Baugruppe2.iam")
            Assert.Equal(Inventor.UnitsTypeEnum.kMillimeterLengthUnits, oIam2.UnitsOfMeasure.LengthUnits)
            Assert.Equal({"Alu"}, Names(oIam2.RenderStyles))
            Assert.Equal({"Aluminium"}, Names(oIam2.Materials))
        End Using
    End Sub

    <Fact>
    Public Sub Idwup_SwapsTitleBlocksBordersStandardStylesAndLayersAsConfigured()
        Using oAddIn As New AddInFixture(AddressOf CnvSetup)
            ' Zeichnung1 has one sheet with a balloon and a placed sketched symbol.
            Dim oIdw1 As Inventor.DrawingDocument = RunAndSave(oAddIn, "SpeedUp:Idwup", "Zeichnung1.idw")
            Dim oSheet = oIdw1.Sheets(1)
            Assert.Equal("Rahmen neu", oSheet.Border.Name)
            Assert.Equal("Schriftfeld neu", oSheet.TitleBlock.Name)
            ' Purged first, then the template's definitions (but its first border) are copied in; a
            ' symbol that only the drawing has is marked as old, where it is placed too.
            Assert.Equal({"Rahmen alt", "Rahmen neu"}, Names(oIdw1.BorderDefinitions))
            Assert.Equal({"Schriftfeld alt", "Schriftfeld neu"}, Names(oIdw1.TitleBlockDefinitions))
            Assert.Equal({"__OLD_Pfeil", "Oberfläche"}, Names(oIdw1.SketchedSymbolDefinitions))
            ' The placed symbol shows the renamed definition's name, so the rename also reaches
            ' the instance on the sheet.
            Assert.Equal("__OLD_Pfeil", oSheet.SketchedSymbols(1).Name)
            Assert.Equal("Norm neu", oIdw1.StylesManager.ActiveStandardStyle.Name)
            Assert.False(oIdw1.DrawingSettings.DeferUpdates)
            Assert.Equal(1, oIdw1.UnitsOfMeasure.LengthDisplayPrecision)
            ' The balloon follows the first ExChange and ExLayer rows: style "Pos alt" becomes
            ' "Pos neu" and its layer becomes "Symbole neu".
            Dim oBalloon = oSheet.Balloons(1)
            Assert.Equal("Pos neu", oBalloon.Style.Name)
            Assert.Equal("Symbole neu", oBalloon.Layer.Name)

            ' Two sheets, the second active: both get the new blocks, only the active one's parts list
            ' is swapped; the template's standard comes in with its object defaults and their layer.
            Dim oIdw2 As Inventor.DrawingDocument = RunAndSave(oAddIn, "SpeedUp:Idwup", "Zeichnung2.idw")
            For Each oBlatt As Inventor.Sheet In oIdw2.Sheets
                Assert.Equal("Rahmen neu", oBlatt.Border.Name)
                Assert.Equal("Schriftfeld neu", oBlatt.TitleBlock.Name)
            Next
            ' After the update the second sheet is still the active one.
            Assert.Equal("Blatt:2", oIdw2.ActiveSheet.Name)
            Dim oNorm = oIdw2.StylesManager.ActiveStandardStyle
            Assert.Equal("Norm neu", oNorm.Name)
            Assert.Equal("Symbole neu", oNorm.ActiveObjectDefaults.FeatureControlFrameLayer.Name)
            ' Unlike Zeichnung1, this drawing ends with only the template's symbol and no "__OLD_"
            ' entry.
            Assert.Equal({"Oberfläche"}, Names(oIdw2.SketchedSymbolDefinitions))
            Dim oListe = oIdw2.ActiveSheet.PartsLists(1)
            Assert.Equal("Stückliste neu", oListe.Style.Name)
            Assert.Equal("Symbole neu", oListe.Layer.Name)
        End Using
    End Sub

    <Fact>
    Public Sub Purge_DeletesUnusedDefinitionsAndKeepsUsedOnes()
        Using oAddIn As New AddInFixture(AddressOf CnvSetup)
            ' Each RunAndSave works on a fresh copy, so Purge starts from the unchanged Zeichnung1
            ' and not from the result of Idwup.
            Dim oIdw1 As Inventor.DrawingDocument = RunAndSave(oAddIn, "SpeedUp:Purge", "Zeichnung1.idw")
            Assert.Equal({"Rahmen alt"}, Names(oIdw1.BorderDefinitions))
            Assert.Equal({"Schriftfeld alt"}, Names(oIdw1.TitleBlockDefinitions))
            ' Purge keeps the used symbol under its own name "Pfeil"; only Idwup adds the "__OLD_"
            ' prefix.
            Assert.Equal({"Pfeil"}, Names(oIdw1.SketchedSymbolDefinitions))
            Assert.Equal("Rahmen alt", oIdw1.Sheets(1).Border.Name)
            ' Styles are no part of the purge.
            Assert.Equal({"Symbole alt", "Symbole neu"}, Names(oIdw1.StylesManager.Layers))

            Dim oIdw2 As Inventor.DrawingDocument = RunAndSave(oAddIn, "SpeedUp:Purge", "Zeichnung2.idw")
            ' No symbol definition is left in Zeichnung2, while its used border definition stays.
            Assert.Empty(Names(oIdw2.SketchedSymbolDefinitions))
            Assert.Equal({"Rahmen alt"}, Names(oIdw2.BorderDefinitions))
        End Using
    End Sub

    <Fact>
    Public Sub WrongDocumentNoDocumentOrNoTemplate_EndInTheCodesMessages()
        Using oAddIn As New AddInFixture(AddressOf CnvSetup)
            ' Without an open document the buttons do nothing.
            For Each cCommand In {"SpeedUp:Iptup", "SpeedUp:Iamup", "SpeedUp:Idwup", "SpeedUp:Purge"}
                ' Answer without results would answer OK. An empty list means none of the four
                ' commands opened any dialog when no document is open.
                Assert.Empty(Dialogs.Answer(Sub() oAddIn.Run(cCommand)))
            Next

            Dim cTeil As String = Kopie("Teil1.ipt")
            Dim oTeil = oAddIn.App.Documents.Open(cTeil)
            For Each cCommand In {"SpeedUp:Idwup", "SpeedUp:Purge"}
                Dim seen = Dialogs.Answer(Sub() oAddIn.Run(cCommand))
                Assert.Single(seen)
                Assert.Contains("Error in ToDoModul : ", seen(0))
            Next
            ' Dirty staying False shows that the failed commands did not change the part.
            Assert.False(oTeil.Dirty)

            ' A part update on a drawing fails in the resource update and again in the styles.
            Dim oIdw = oAddIn.App.Documents.Open(Kopie("Zeichnung1.idw"))
            Dim seenIdw = Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:Iptup"))
            ' Two dialogs are expected in this order: the resource update message first, then the
            ' error from the styles step.
            Assert.Equal(2, seenIdw.Count)
            Assert.StartsWith("Cnv: Das Update konnte nicht durchgeführt werden", seenIdw(0))
            Assert.Contains("Error in ToDoModul : ", seenIdw(1))
            Assert.False(oIdw.Dirty)
            ' Close(True) closes the drawing without saving or asking. Its changes are discarded
            ' and the part stays open for the next step.
            oIdw.Close(True)

            ' A missing template is reported; the unused styles are still deleted.
            SpeedUp.SpeedUpSrv.Cfg.Cnv.IPT = Path.Combine(Path.GetTempPath(), "fehlt.ipt")
            Dim seenTpl = Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:Iptup"))
            Assert.Equal({"Cnv: Die Vorlagen Datei " & Path.Combine(Path.GetTempPath(), "fehlt.ipt") & " konnte nicht geöffnet werden !"}, seenTpl)
            Assert.Equal({"Blau", "Grün"}, Names(DirectCast(oTeil, Inventor.PartDocument).RenderStyles))
            ' Silhouettes stay off because the template could not be opened, so its settings were
            ' never taken over.
            Assert.False(DirectCast(oTeil, Inventor.PartDocument).DisplaySettings.DisplaySilhouettes)
        End Using
    End Sub

    <Fact>
    Public Sub AdminForms_RunTheirButtonsOnTheActiveDocument()
        Using oAddIn As New AddInFixture(AddressOf CnvSetup)
            Dim oTeil As Inventor.PartDocument = oAddIn.App.Documents.Open(Kopie("Teil1.ipt"))
            ' myCnv is built directly on the application and the add-in's shared Cfg. IptAdm then
            ' opens frm_IptAdm, which Klicken works.
            Dim oCnv As New Global.SpeedUp.myCnvLib.myCnv(oAddIn.App, SpeedUp.SpeedUpSrv.Cfg)
            Assert.Empty(Klicken(Sub() oCnv.IptAdm(), "frm_IptAdm", "bt_Render", "bt_Res"))
            Assert.Equal({"Blau", "Grün"}, Names(oTeil.RenderStyles))
            ' Only render and resource buttons were clicked, so both lighting styles remain,
            ' unlike after Iptup.
            Assert.Equal({"Zwei Lichter", "Studio"}, Names(oTeil.LightingStyles))
            Assert.True(oTeil.DisplaySettings.DisplaySilhouettes)

            Dim oIam As Inventor.AssemblyDocument = oAddIn.App.Documents.Open(Kopie("Baugruppe1.iam"))
            ' As with the part, a new myCnv is created for this document before its admin form
            ' opens.
            oCnv = New Global.SpeedUp.myCnvLib.myCnv(oAddIn.App, SpeedUp.SpeedUpSrv.Cfg)
            Assert.Empty(Klicken(Sub() oCnv.IamAdm(), "frm_IamAdm", "bt_Material", "bt_Res"))
            Assert.Equal({"Stahl"}, Names(oIam.Materials))
            ' All four render styles remain because only the material and resource buttons were
            ' clicked.
            Assert.Equal({"Blau", "Rot", "Gelb", "Grün"}, Names(oIam.RenderStyles))
            Assert.True(oIam.DisplaySettings.DisplaySilhouettes)

            Dim oIdw As Inventor.DrawingDocument = oAddIn.App.Documents.Open(Kopie("Zeichnung1.idw"))
            oCnv = New Global.SpeedUp.myCnvLib.myCnv(oAddIn.App, SpeedUp.SpeedUpSrv.Cfg)
            ' The buttons run in this order on one form, so purge happens before titleblock,
            ' border, exchange and the full style cleanup.
            Assert.Empty(Klicken(Sub() oCnv.IdwAdm(), "frm_IdwAdm", "bt_Purge", "bt_Res", "bt_Titleblock", "bt_Border", "bt_Exchange", "bt_AllStyles"))
            Dim oSheet = oIdw.Sheets(1)
            Assert.Equal("Schriftfeld neu", oSheet.TitleBlock.Name)
            Assert.Equal("Rahmen neu", oSheet.Border.Name)
            Assert.Equal("Pos neu", oSheet.Balloons(1).Style.Name)
            ' All styles: unused ones deleted, the frame set to the object defaults' style and layer.
            Assert.Equal({"Norm neu"}, Names(oIdw.StylesManager.StandardStyles))
            Assert.Equal({"Pos neu"}, Names(oIdw.StylesManager.BalloonStyles))
            ' The frame's style and layer are expected to be set from the object defaults of the
            ' active standard.
            Dim oFrame = oSheet.FeatureControlFrames(1)
            Assert.Equal("Toleranz", oFrame.Style.Name)
            Assert.Equal("Symbole neu", oFrame.Layer.Name)
        End Using
    End Sub

    <Fact>
    Public Sub CnvSetup_ListsTheRowsAndTheActiveDrawingsStylesAndLayers()
        Using oAddIn As New AddInFixture(AddressOf CnvSetup)
            oAddIn.App.Documents.Open(Kopie("Zeichnung1.idw"))
            ' The setup form is built on the live configuration and shown modeless inside Answer.
            ' Any modal dialog raised while it loads or edits is therefore recorded, and the test
            ' requires there to be none.
            Dim oFrm As New Global.SpeedUp.frm_CnvSetup(SpeedUp.SpeedUpSrv.Cfg)
            Dim oStyleItems As New List(Of String), oArtItems As New List(Of String), oLayerItems As New List(Of String)
            Dim oStyleRows As System.Data.DataTable = Nothing
            Dim seen = Dialogs.Answer(Sub()
                                          oFrm.Show()
                                          ' DoEvents lets the form's Load and first layout run
                                          ' before its grids are used.
                                          Application.DoEvents()
                                          Dim dgStyle = Grid(oFrm, "dg_Style")
                                          oStyleRows = DirectCast(dgStyle.DataSource, System.Data.DataTable)
                                          ' DataGridCell takes row, then column. Moving to row 0,
                                          ' column 1 (the old style of the "Positionsnummer" row)
                                          ' fills that combo column; the test expects the open
                                          ' drawing's balloon styles there.
                                          dgStyle.CurrentCell = New DataGridCell(0, 1)
                                          oStyleItems.AddRange(Items(dgStyle, 1))
                                          ' Row 1, column 0 is the kind column. Its choices must
                                          ' include "Stückliste" and "Norm".
                                          dgStyle.CurrentCell = New DataGridCell(1, 0)
                                          oArtItems.AddRange(Items(dgStyle, 0))
                                          Dim dgLayer = Grid(oFrm, "dg_Layer")
                                          dgLayer.CurrentCell = New DataGridCell(0, 2)
                                          oLayerItems.AddRange(Items(dgLayer, 2))
                                          ' The form is closed inside the action, so it is gone
                                          ' before Watch stops its timer.
                                          oFrm.Close()
                                      End Sub)
            Assert.Empty(seen)
            ' The grid's first row must equal the first ExChange row, including the empty last
            ' field.
            Assert.Equal({"Positionsnummer", "Pos alt", "Pos neu", ""}, oStyleRows.Rows(0).ItemArray.Select(Function(o) CStr(o)))
            Assert.Equal({"Pos alt", "Pos neu"}, oStyleItems)
            Assert.Contains("Stückliste", oArtItems)
            Assert.Contains("Norm", oArtItems)
            Assert.Equal({"Symbole alt", "Symbole neu"}, oLayerItems)
        End Using
    End Sub

    ''' <summary>The grid of that name, its tab page selected as the user does before editing it.</summary>
    Private Shared Function Grid(oFrm As Form, cName As String) As DataGrid
        ' Find searches nested containers. Single fails if the grid name is missing or repeated,
        ' and the parent casts fail if the grid is not directly on a tab page of a TabControl.
        Dim dg = DirectCast(oFrm.Controls.Find(cName, True).Single(), DataGrid)
        Dim oPage = DirectCast(dg.Parent, TabPage)
        DirectCast(oPage.Parent, TabControl).SelectedTab = oPage
        ' DoEvents processes the tab change before the grid is edited.
        Application.DoEvents()
        Return dg
    End Function

    ''' <summary>The choices of a combo column of the grid.</summary>
    Private Shared Function Items(dg As DataGrid, nCol As Integer) As List(Of String)
        ' The grid's first table style must hold a DatagridConditionalComboboxColumn at nCol;
        ' DirectCast throws for any other column type.
        Dim oCol = DirectCast(dg.TableStyles(0).GridColumnStyles(nCol), Global.SpeedUp.DatagridConditionalComboboxColumn)
        Return oCol.ColumnComboBox.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToList()
    End Function

End Class
