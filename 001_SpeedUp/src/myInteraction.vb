' Wraps Inventor interaction events so a user can pick one assembly component and have it reported
' through events. The constructor creates the interaction events, and EnableSelection then sets
' filters and records the selection type. The select handler reads that type to decide what to
' raise.
Imports Inventor

''' <summary>
''' Class to handle selection of component occurrences
''' </summary>
''' <remarks>This class represent an alternative to infor interactions which are too complex and not very useful 
''' in managed language</remarks>
Partial Class myInteraction
    Private ReadOnly m_InteractionEvents As InteractionEvents
    Private m_SelectEvents As SelectEvents
    ''' <summary>
    ''' Stays None until EnableSelection runs, and a non-empty pick then raises nothing.
    ''' </summary>
    Private m_SelectionType As SelectionType = SelectionType.None

    Public Event ObjectSelected(ByVal SelObject As Object)
    Public Event InteractionTerminated()

    Public Enum SelectionType
        None = 0
        SelCompOccurrence = 1
    End Enum

    Public Sub New()
        Try

            m_InteractionEvents = SpeedUp.SpeedUpSrv.InventorApplication.CommandManager.CreateInteractionEvents
            m_SelectionType = myInteraction.SelectionType.None
        Catch
            Throw
        End Try
    End Sub

    Public Sub EnableSelection(ByVal SelectionType As SelectionType, Optional ByVal StatusBarText As String = "")
        Try
            InitializeSelectInteraction()

            'limit selections inside active component
            Dim asmDoc As AssemblyDocument = SpeedUp.SpeedUpSrv.InventorApplication.ActiveDocument
            Dim ActiveOcc As ComponentOccurrence = asmDoc.ComponentDefinition.ActiveOccurrence

            With m_InteractionEvents.SelectEvents
                If SelectionType = myInteraction.SelectionType.SelCompOccurrence Then
                    .SingleSelectEnabled = True
                    .AddSelectionFilter(SelectionFilterEnum.kAssemblyLeafOccurrenceFilter)
                End If
                ' While an occurrence is edited in place, picks are limited to it; otherwise the
                ' whole assembly is selectable.
                If Not ActiveOcc Is Nothing Then .RestrictSelectionToOccurrence = ActiveOcc
            End With

            m_SelectionType = SelectionType

            ' Set the help string.
            If Not StatusBarText = "" Then
                m_InteractionEvents.StatusBarText = StatusBarText
            End If
        Catch
            Throw
        End Try

    End Sub

    Private Sub SelectEvents_OnSelect(ByVal JustSelectedEntities As ObjectsEnumerator, ByVal SelectionDevice As Inventor.SelectionDeviceEnum, ByVal ModelPosition As Inventor.Point, ByVal ViewPosition As Inventor.Point2d, ByVal View As Inventor.View)
        Try
            If JustSelectedEntities IsNot Nothing And JustSelectedEntities.Count > 0 Then
                Select Case m_SelectionType

                    Case myInteraction.SelectionType.SelCompOccurrence

                        ' Inventor collections are 1-based, so index 1 is the first picked entity.
                        Dim oComp As Object = JustSelectedEntities(1)
                        RaiseEvent ObjectSelected(oComp)

                End Select
            Else
                ' An empty pick raises Nothing whatever the selection type.
                RaiseEvent ObjectSelected(Nothing)
            End If

        Catch
            MessageBox.Show("Unable to get selected component", "LIB", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub InteractionEvents_OnTerminate()
        Try
            ' Exceptions from InteractionTerminated handlers are swallowed here.
            RaiseEvent InteractionTerminated()
        Catch
            'throw nothing
        End Try
    End Sub

End Class
