' Wraps a ribbon button that runs a named external rule through an add-in's Automation object. Add
' places the button definition on a ribbon panel, creating the panel if it is missing.
' ButtonDefinition_OnExecute runs the rule against the active document. GetiLogicAutomation is
' shared, so other code can fetch the same Automation object.
Imports SpeedUp.myLib
Imports SpeedUp.myLib.clsSimplDump
Imports System.Collections.Generic

Partial Public Class myRuleButton

  Private _InvApp As Inventor.Application
  Private btDef As Inventor.ButtonDefinition

  'Button Properties
  Public Shared RuleButtons As New List(Of myRuleButton)

  Public Property InvApp As Inventor.Application
    Get
      Return _InvApp
    End Get
    Private Set(value As Inventor.Application)
      _InvApp = value
    End Set
  End Property
  Public Property DisplayName As String
  Public Property InternalName As String
  Public Property ToolTip As String
  Public Property Description As String
  Public Property Classification As Inventor.CommandTypesEnum
  Public Property RuleName As String

  ''' <summary>
  ''' Subclasses AxHost only to reach its protected shared GetIPictureDispFromPicture, and the
  ''' private constructor prevents instances. Convert turns an Image into the IPictureDisp that COM
  ''' icons expect.
  ''' </summary>
  Public NotInheritable Class ImageToPictureConverter
    Inherits System.Windows.Forms.AxHost

    Private Sub New()
      MyBase.New(Nothing)
    End Sub

    Public Shared Function Convert(image As Image) As stdole.IPictureDisp
      Return AxHost.GetIPictureDispFromPicture(image)
    End Function
  End Class

  Sub Add(ribbon As String, tab As String, myPannel As String)

    Dim _RibbonPanel As Inventor.RibbonPanel

    Try
      ' A failed lookup is taken to mean the panel is missing. The panel is then added with the
      ' same display and internal name and the given client id. The ribbon and tab must exist, or
      ' this second call throws.
      _RibbonPanel = _InvApp.UserInterfaceManager.Ribbons.Item(ribbon).RibbonTabs.Item(tab).RibbonPanels.Item(myPannel)
    Catch ex As Exception
      'Panel neu anlegen
      _RibbonPanel = _InvApp.UserInterfaceManager.Ribbons.Item(ribbon).RibbonTabs.Item(tab).RibbonPanels.Add(myPannel,
                                                                                                             myPannel,
                                                                                                             "{8ea2a289-7215-42e9-abc2-78a958fb86be}",
                                                                                                             "",
                                                                                                             False)
    End Try

    Try
      ' Adds a button with a small icon and its text shown; an error here, such as a control that
      ' already exists, is ignored.
      _RibbonPanel.CommandControls.AddButton(btDef, False, True)
    Catch ex As Exception
      'vielleicht button schon vorhanden ???

    End Try


  End Sub

  Sub ButtonDefinition_OnExecute(ByVal context As Inventor.NameValueMap)

    Dim iLogicCompAuto As Object = Nothing
    If GetiLogicAutomation(_InvApp, iLogicCompAuto) Then
      Try
        ' Rule errors are shown in a message box; only a missing add-in is thrown to the caller.
        Dim ret As Integer = iLogicCompAuto.RunExternalRule(_InvApp.ActiveDocument, RuleName)
      Catch ex As Exception
        MessageBox.Show(ex.Message, "iLogic Call", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try
    Else
      Throw New Exception(" Kein iLogic Addin geladen ")
    End If


  End Sub

  Public Shared Function GetiLogicAutomation(invApp As Inventor.Application, ByRef iLogic As Object) As Boolean
    ' Get the iLogic AddIn.
    Dim addIns As Inventor.ApplicationAddIns = invApp.ApplicationAddIns
    Try
      ' The add-in is activated before its Automation object is read. Any failure, such as the
      ' add-in not being installed, returns False and sets iLogic to Nothing.
      Dim iLogicAddIn As Inventor.ApplicationAddIn = addIns.ItemById("{3bdd8d79-2179-4b11-8a5a-257b1c0263ac}")
      iLogicAddIn.Activate()
      iLogic = iLogicAddIn.Automation
      Return True
    Catch
      iLogic = Nothing
      Return False
    End Try
  End Function

End Class
