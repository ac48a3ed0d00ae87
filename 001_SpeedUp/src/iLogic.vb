' Builds ribbon buttons from the rows of a LOGIC_CFG table in an XML configuration file, creating
' the table with one sample row on first use. It also changes the external rule folders and the
' rules of documents through an add-in's late-bound Automation object. ILogicBtns turns each row
' into a myButton and then into a myRuleButton placed on a ribbon panel. AddAllExternalsPath
' extends the configured rule folders with every subfolder of the first one, using GetDirectories.
' iLogicDelete collects rules for each document with BuildRuleColl and removes them with
' DeleteAllRules, first for the active document and then for each document it references.
Imports System.IO
Imports SpeedUp.myLib.clsSimplDump

Module iLogic

  ''' <summary>
  ''' One row of the configuration table, filled by ILogicBtns from row indices 0 to 10 in the same
  ''' order as the table's columns.
  ''' </summary>
  Public Structure myButton
    Dim DisplayName As String
    Dim InternalName As String
    Dim ToolTip As String
    Dim Description As String
    Dim ILogicScript As String
    Dim IconSmall As String
    Dim IconGross As String
    Dim ButtonType As String
    Dim RibbonName As String
    Dim TabName As String
    Dim PanelName As String
  End Structure

  Public Sub ILogicBtns(cFormCfg As String, InvApp As Inventor.Application)

    Dim xCfg As String = "LOGIC_CFG"

    Dim xml As New myLib.xmlEditHelper(cFormCfg)


    'Builed Default Values
    If xml.Cfg_Table_Chk(xCfg) = False Then

      ' Runs only when the table is missing. The eleven columns are created in the same order as
      ' the row indices read later, the table is saved, and then a single sample row is appended,
      ' so the table is not empty on first use.
      xml.Cfg_Table_Add(xCfg)
      xml.AddColumn(xCfg, "DisplayName", "String")
      xml.AddColumn(xCfg, "InternalName", "String")
      xml.AddColumn(xCfg, "ToolTip", "String")
      xml.AddColumn(xCfg, "Description", "String")
      xml.AddColumn(xCfg, "ILogicScriptName", "String")
      xml.AddColumn(xCfg, "IconSmall", "String")
      xml.AddColumn(xCfg, "IconGross", "String")
      xml.AddColumn(xCfg, "ButtonType", "String")
      xml.AddColumn(xCfg, "RibbonName", "String")
      xml.AddColumn(xCfg, "TabName", "String")
      xml.AddColumn(xCfg, "PanelName", "String")
      xml.SaveXml()

      Dim xData As ArrayList = xml.ReadXmlArray(xCfg)

      ' In the sample row, index 0 'Button' becomes DisplayName, 1 'My:Button1' InternalName and 4
      ' 'Msgbox1' the rule name. Indices 8 to 10 place the button on ribbon 'Assembly', tab
      ' 'id_TabAssemble', panel 'MyPanel'. The icons and the button type stay empty.
      xData.Add(New String() {"Button", "My:Button1", "Tooltip", "Desc.", "Msgbox1", "", "", "", "Assembly", "id_TabAssemble", "MyPanel"})
      xml.WriteXmlArray(xCfg, xData)
      xml.SaveXml()

    End If

    'Data read

    Dim cData As New List(Of myButton)
    Dim aData As ArrayList = xml.ReadXmlArray(xCfg)

    ' An empty table means no buttons are created.
    If aData.Count = 0 Then Exit Sub

    For Each x As Global.System.Object In aData

      ' Each row is indexed late-bound and must hold at least eleven elements; a shorter row
      ' throws at the first missing index.
      Dim btEntry As New myButton
      btEntry.DisplayName = x(0)
      btEntry.InternalName = x(1)
      btEntry.ToolTip = x(2)
      btEntry.Description = x(3)
      btEntry.ILogicScript = x(4)
      btEntry.IconSmall = x(5)
      btEntry.IconGross = x(6)
      btEntry.ButtonType = x(7)
      btEntry.RibbonName = x(8)
      btEntry.TabName = x(9)
      btEntry.PanelName = x(10)

      cData.Add(btEntry)

    Next

    For Each x As myButton In cData
      ' The classification is always passed as the enum's zero value.
      Dim newBt = New myRuleButton(InvApp, x.DisplayName, x.InternalName,
                                   x.ToolTip, x.Description, x.ILogicScript,
                                   CType(0, Inventor.CommandTypesEnum), x.IconSmall, x.IconGross)
      newBt.Add(x.RibbonName, x.TabName, x.PanelName)
    Next

  End Sub


  Public Sub AddAllExternalsPath(InvApp As Inventor.Application)
    Dim cPath As String() = Nothing
    Dim iLogicCompAuto As Object = Nothing


    ' Without the Automation object nothing can be changed, so both a missing add-in and an
    ' unreadable folder list are turned into exceptions.
    If myRuleButton.GetiLogicAutomation(InvApp, iLogicCompAuto) Then
      Try
        cPath = iLogicCompAuto.FileOptions.ExternalRuleDirectories
      Catch ex As Exception
        Throw New Exception("AddAllExternalsPath cStartPath" + ex.Message)
      End Try
    Else
      Throw New Exception("AddAllExternalsPath Kein iLogic Addin geladen ")
    End If

    Dim strarr As New List(Of String)

    ' Only the first configured folder is kept and walked, and the new list replaces the whole
    ' setting, so other configured folders are not carried over. An empty folder list makes
    ' cPath(0) throw.
    strarr.Add(cPath(0))
    GetDirectories(cPath(0), strarr)

    Dim farr As String() = strarr.ToArray

    ' A failure to write the list back is ignored silently.
    Try
      iLogicCompAuto.FileOptions.ExternalRuleDirectories = farr
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Adds all direct subfolders of StartPath before recursing into each of them. For Root with
  ''' children A and B, where A holds A1, the list becomes Root (added by the caller), A, B, A1.
  ''' </summary>
  Private Sub GetDirectories(ByVal StartPath As String, ByRef DirectoryList As List(Of String))

    Dim directories() As String = Directory.GetDirectories(StartPath)

    DirectoryList.AddRange(directories)

    For Each directoryentry As String In directories
      GetDirectories(directoryentry, DirectoryList)
    Next

  End Sub

#Region "Debug Helper"
  ''' <summary>
  ''' Prints the active environment's names and, for each ribbon, the internal and display names of
  ''' its tabs. Debug.Print output appears only in debug builds.
  ''' </summary>
  Sub ListActiveEnvironment(_InvApp As Inventor.Application)
    Dim oRibbons As Inventor.Ribbons

    oRibbons = _InvApp.UserInterfaceManager.Ribbons

    Dim oRibbon As Inventor.Ribbon
    Dim oTab As Inventor.RibbonTab

    Debug.Print("ActiveEnvironment : " + _InvApp.UserInterfaceManager.ActiveEnvironment.DisplayName)
    Debug.Print("ActiveEnvironment : " + _InvApp.UserInterfaceManager.ActiveEnvironment.InternalName)

    Dim collTabs As Inventor.RibbonTabs


    For Each oRibbon In oRibbons
      Debug.Print("RibbonName : ")
      Debug.Print("InternalName : " + oRibbon.InternalName)

      collTabs = oRibbon.RibbonTabs
      Debug.Print("TabName : ")
      For Each oTab In collTabs
        Debug.Print("InternalName : " + oTab.InternalName + " - " + oTab.DisplayName)
      Next
    Next

  End Sub

#End Region

#Region "iLogic Delete all Rules"
  ''' <summary>
  ''' Deletes the rules of the active document and of every document it references, reusing one
  ''' ObjectCollection that is cleared before each referenced document. An active document and the
  ''' add-in must both be present, since neither is checked.
  ''' </summary>
  Sub iLogicDelete(_oInvApp As Inventor.Application)
    Dim _oDoc As Inventor.Document = _oInvApp.ActiveDocument

    Dim oAddIn As Inventor.ApplicationAddIn
    oAddIn = _oInvApp.ApplicationAddIns.ItemById("{3BDD8D79-2179-4B11-8A5A-257B1C0263AC}")
    Dim AddiLogicAuto As Object
    AddiLogicAuto = oAddIn.Automation

    Dim iLogicAuto
    iLogicAuto = AddiLogicAuto

    Dim RuleColl As Inventor.ObjectCollection
    RuleColl = _oInvApp.TransientObjects.CreateObjectCollection

    RuleColl = BuildRuleColl(_oDoc, RuleColl, iLogicAuto)
    DeleteAllRules(_oDoc, RuleColl, iLogicAuto)

    Dim RefDoc As Inventor.Document
    For Each RefDoc In _oDoc.AllReferencedDocuments

      RuleColl.Clear()
      RuleColl = BuildRuleColl(RefDoc, RuleColl, iLogicAuto)
      DeleteAllRules(RefDoc, RuleColl, iLogicAuto)

    Next

  End Sub

  ''' <summary>
  ''' Appends every rule the Automation object reports for Doc to RuleColl and returns that same
  ''' collection; a Nothing result adds nothing.
  ''' </summary>
  Private Function BuildRuleColl(Doc As Inventor.Document, ByRef RuleColl As Inventor.ObjectCollection, iLogicAuto As Object) As Inventor.ObjectCollection
    Dim Rules
    Rules = iLogicAuto.rules(Doc)
    If Not Rules Is Nothing Then
      For Each Rule As Object In Rules
        RuleColl.Add(Rule)
      Next
    End If
    Return RuleColl
  End Function

  Private Sub DeleteAllRules(ByRef Doc As Inventor.Document,
                             ByRef RuleColl As Inventor.ObjectCollection,
                             iLogicAuto As Object)
    ' Walks the collected rules from the last index down to 1, because ObjectCollection is
    ' one-based. A rule named exactly 'Delete All Rules' is kept. A failed deletion is skipped, so
    ' the remaining rules are still tried.
    Dim L_int_RuleCount As Integer = RuleColl.Count

    For i As Integer = L_int_RuleCount To 1 Step -1
      Dim RuleName As Object = RuleColl.Item(i).Name
      If Not RuleName = "Delete All Rules" Then
        Try
          iLogicAuto.DeleteRule(Doc, RuleName)
        Catch
        End Try
      End If
    Next
  End Sub
#End Region

End Module
