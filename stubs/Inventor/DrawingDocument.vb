' Stand-in for the Autodesk Inventor API (namespace Inventor): drawing documents, their sheets and views,
' and the drawing's settings. A drawing file (.idw/.dwg) is
'   <Document Type="Drawing">
'     <Sheets ActiveSheet="Blatt:1">
'       <Sheet Name="Blatt:1" Size="kA3DrawingSheetSize" Orientation="kLandscapePageOrientation">
'         <DrawingViews><DrawingView Name="Ansicht1" Scale="0.5" FullFileName="Welle.ipt"/></DrawingViews>
'         <Border BorderDefinition="Rahmen A3"/> <TitleBlock TitleBlockDefinition="DIN"/>
'         <PartsLists/> <Balloons/> <DrawingDimensions/> <CustomTables/> <SketchedSymbols/> ...
'       </Sheet>
'     </Sheets>
'     <StylesManager/> <BorderDefinitions/> <TitleBlockDefinitions/> <SketchedSymbolDefinitions/>
'     <DrawingSettings DeferUpdates="false"/> <SheetSettings SheetColor="-1"/>
'   </Document>
' A view references its model file (absolute or relative to the drawing's folder). Sizes are in cm.
Namespace Inventor

    ''' <summary>Members of a drawing document (Inventor's _DrawingDocument interface).</summary>
    Public Class _DrawingDocument
        Inherits Document

        Public ReadOnly Property Sheets As Sheets
            Get
                Return Wrap(Of Sheets)(Child("Sheets"))
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Sheet
            Get
                Return Sheets.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property StylesManager As DrawingStylesManager
            Get
                Return Wrap(Of DrawingStylesManager)(Child("StylesManager"))
            End Get
        End Property

        Public ReadOnly Property BorderDefinitions As BorderDefinitions
            Get
                Return Wrap(Of BorderDefinitions)(Child("BorderDefinitions"))
            End Get
        End Property

        Public ReadOnly Property TitleBlockDefinitions As TitleBlockDefinitions
            Get
                Return Wrap(Of TitleBlockDefinitions)(Child("TitleBlockDefinitions"))
            End Get
        End Property

        Public ReadOnly Property SketchedSymbolDefinitions As SketchedSymbolDefinitions
            Get
                Return Wrap(Of SketchedSymbolDefinitions)(Child("SketchedSymbolDefinitions"))
            End Get
        End Property

        Public ReadOnly Property DrawingSettings As DrawingSettings
            Get
                Return Wrap(Of DrawingSettingsObject)(Child("DrawingSettings"))
            End Get
        End Property

        Public ReadOnly Property SheetSettings As SheetSettings
            Get
                Return Wrap(Of SheetSettings)(Child("SheetSettings"))
            End Get
        End Property
    End Class

    Public Class DrawingDocument
        Inherits _DrawingDocument
    End Class

    ''' <summary>The drawing's settings (DrawingSettings).</summary>
    Public Class DrawingSettingsObject
        Inherits XmlObject
        Implements DrawingSettings

        ''' <summary>
        ''' Only stores the flag here, while in Inventor setting it also holds back the updating of
        ''' the drawing's views until it is reset.
        ''' </summary>
        Public Property DeferUpdates As Boolean Implements DrawingSettings.DeferUpdates
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property
    End Class

    ''' <summary>Colours of the sheets as ARGB values.</summary>
    Public Class SheetSettings
        Inherits XmlObject

        Public Property SheetColor As Integer
            Get
                Return GetProp(System.Drawing.Color.White.ToArgb())
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        Public Property SheetOutlineColor As Integer
            Get
                Return GetProp(System.Drawing.Color.Black.ToArgb())
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        Public Property SheetEntityHighlightColor As Integer
            Get
                Return GetProp(System.Drawing.Color.Orange.ToArgb())
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        Public Property SheetEntitySelectionColor As Integer
            Get
                Return GetProp(System.Drawing.Color.Blue.ToArgb())
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property
    End Class

#Region "Sheets"

    ''' <summary>The sheets; the active one is named by the ActiveSheet attribute (default: the first).</summary>
    Public Class Sheets
        Inherits XmlCollection(Of Sheet)

        Friend ReadOnly Property ActiveSheet As Sheet
            Get
                Dim els = Elements()
                Return Wrap(Of Sheet)(If(els.FirstOrDefault(Function(e) CStr(e.Attribute("Name")) = GetValue("ActiveSheet", Nothing)), els.FirstOrDefault()))
            End Get
        End Property
    End Class

    Public Class Sheet
        Inherits XmlObject

        Public ReadOnly Property Name As String
            Get
                Return GetValue("Name")
            End Get
        End Property

        Public Sub Activate()
            Node.Parent.SetAttributeValue("ActiveSheet", Name)
        End Sub

        ''' <summary>Updates the drawing: its views follow their (replaced) references again.</summary>
        Public Sub Update()
            DocumentNode.Annotation(Of _Document)().Update()
        End Sub

        Public ReadOnly Property Size As DrawingSheetSizeEnum
            Get
                Return GetProp(DrawingSheetSizeEnum.kCustomDrawingSheetSize)
            End Get
        End Property

        Public ReadOnly Property Orientation As PageOrientationTypeEnum
            Get
                Return GetProp(PageOrientationTypeEnum.kLandscapePageOrientation)
            End Get
        End Property

        ''' <summary>Stored width in cm; a standard size without one has its ISO width.</summary>
        Public ReadOnly Property Width As Double
            Get
                ' A sheet with no stored width that is not A0 to A4, such as a custom size, gives
                ' 0 in this stub, whereas an Inventor sheet always reports its actual width in cm;
                ' Height below behaves the same way.
                Return GetDouble("Width", IsoSide(Orientation <> PageOrientationTypeEnum.kPortraitPageOrientation))
            End Get
        End Property

        Public ReadOnly Property Height As Double
            Get
                Return GetDouble("Height", IsoSide(Orientation = PageOrientationTypeEnum.kPortraitPageOrientation))
            End Get
        End Property

        ''' <summary>Long or short side of an ISO sheet size in cm; 0 for other sizes.</summary>
        Private Function IsoSide(longSide As Boolean) As Double
            Dim sides As Double()
            Select Case Size
                Case DrawingSheetSizeEnum.kA0DrawingSheetSize : sides = {118.9, 84.1}
                Case DrawingSheetSizeEnum.kA1DrawingSheetSize : sides = {84.1, 59.4}
                Case DrawingSheetSizeEnum.kA2DrawingSheetSize : sides = {59.4, 42.0}
                Case DrawingSheetSizeEnum.kA3DrawingSheetSize : sides = {42.0, 29.7}
                Case DrawingSheetSizeEnum.kA4DrawingSheetSize : sides = {29.7, 21.0}
                Case Else : Return 0
            End Select
            Return If(longSide, sides(0), sides(1))
        End Function

        Public ReadOnly Property DrawingViews As DrawingViews
            Get
                Return Me.Part(Of DrawingViews)("DrawingViews")
            End Get
        End Property

        Public ReadOnly Property DrawingDimensions As DrawingDimensions
            Get
                Return Me.Part(Of DrawingDimensionsObject)("DrawingDimensions")
            End Get
        End Property

        Public ReadOnly Property PartsLists As PartsLists
            Get
                Return Me.Part(Of PartsLists)("PartsLists")
            End Get
        End Property

        Public ReadOnly Property CustomTables As CustomTables
            Get
                Return Me.Part(Of CustomTables)("CustomTables")
            End Get
        End Property

        Public ReadOnly Property Balloons As Balloons
            Get
                Return Me.Part(Of Balloons)("Balloons")
            End Get
        End Property

        Public ReadOnly Property Centermarks As Centermarks
            Get
                Return Me.Part(Of Centermarks)("Centermarks")
            End Get
        End Property

        Public ReadOnly Property Centerlines As Centerlines
            Get
                Return Me.Part(Of Centerlines)("Centerlines")
            End Get
        End Property

        Public ReadOnly Property FeatureControlFrames As FeatureControlFrames
            Get
                Return Me.Part(Of FeatureControlFrames)("FeatureControlFrames")
            End Get
        End Property

        Public ReadOnly Property HoleTables As HoleTables
            Get
                Return Me.Part(Of HoleTables)("HoleTables")
            End Get
        End Property

        Public ReadOnly Property RevisionTables As RevisionTables
            Get
                Return Me.Part(Of RevisionTables)("RevisionTables")
            End Get
        End Property

        Public ReadOnly Property SurfaceTextureSymbols As SurfaceTextureSymbols
            Get
                Return Me.Part(Of SurfaceTextureSymbols)("SurfaceTextureSymbols")
            End Get
        End Property

        Public ReadOnly Property SketchedSymbols As SketchedSymbols
            Get
                Return Me.Part(Of SketchedSymbols)("SketchedSymbols")
            End Get
        End Property

        ''' <summary>The sheet's border; Nothing when it has none.</summary>
        Public ReadOnly Property Border As Border
            Get
                Return Wrap(Of Border)(Node.Element("Border"))
            End Get
        End Property

        ''' <summary>The sheet's title block; Nothing when it has none.</summary>
        Public ReadOnly Property TitleBlock As TitleBlock
            Get
                Return Wrap(Of TitleBlock)(Node.Element("TitleBlock"))
            End Get
        End Property

        ''' <summary>Places a border definition (object or name); a sheet holds one border, as in the host.</summary>
        Public Function AddBorder(BorderDefinition As Object, Optional BorderPromptStrings As Object = Nothing) As Border
            ' BorderPromptStrings is ignored here, so a border whose definition has prompted
            ' entries gets no prompted text, unlike in Inventor.
            Return Wrap(Of Border)(Place("Border", "BorderDefinition", BorderDefinition))
        End Function

        ''' <summary>Places a title block definition (object or name); a sheet holds one title block, as in the host.</summary>
        Public Function AddTitleBlock(TitleBlockDefinition As Object, Optional TitleBlockLocation As Object = Nothing, Optional PromptStrings As Object = Nothing) As TitleBlock
            ' TitleBlockLocation and PromptStrings are ignored here: the title block keeps no
            ' corner position and no prompted text, unlike in Inventor, which places and fills it
            ' from these arguments.
            Return Wrap(Of TitleBlock)(Place("TitleBlock", "TitleBlockDefinition", TitleBlockDefinition))
        End Function

        Private Function Place(element As String, kind As String, definition As Object) As XElement
            If Node.Element(element) IsNot Nothing Then Throw New InvalidOperationException("Das Blatt hat schon ein Element " & element & ": " & Name)
            Dim el As New XElement(element, New XAttribute(kind, RefName(Me, definition)))
            Node.Add(el)
            Return el
        End Function
    End Class

#End Region

#Region "Views"

    Public Class DrawingView
        Inherits XmlObject

        Public ReadOnly Property Name As String
            Get
                Return GetValue("Name")
            End Get
        End Property

        Public Property Scale As Double
            Get
                Return GetDouble("Scale", 1)
            End Get
            Set(value As Double)
                ' Only the stored number changes here; Inventor also rescales the view's drawn
                ' geometry and anything attached to it.
                SetValue("Scale", value)
            End Set
        End Property

        ''' <summary>The model the view shows (its FullFileName attribute).</summary>
        Public ReadOnly Property ReferencedDocumentDescriptor As DocumentDescriptor
            Get
                Return Wrap(Of DocumentDescriptor)(Node)
            End Get
        End Property
    End Class

    Public Class DrawingViews
        Inherits XmlCollection(Of DrawingView)

        ''' <summary>
        ''' Places a base view of the model (what the user does with the base view command): a view named
        ''' "Ansicht" and its number, with its position (cm), scale and the model's file.
        ''' </summary>
        Public Function AddBaseView(Model As _Document, Position As Point2d, Scale As Double, ViewOrientation As ViewOrientationTypeEnum,
                                    ViewStyle As DrawingViewStyleEnum, Optional ModelViewName As String = "",
                                    Optional ArbitraryCamera As Object = Nothing, Optional AdditionalOptions As Object = Nothing) As DrawingView
            ' ModelViewName, ArbitraryCamera and AdditionalOptions are ignored, and the model is
            ' kept only as its file name, while Inventor uses these arguments to set up the view
            ' and draws the model's geometry.
            Dim v = AddNew("Ansicht" & (Count + 1))
            v.SetValue("X", Position.X)
            v.SetValue("Y", Position.Y)
            v.SetValue("Scale", Scale)
            v.SetValue("ViewOrientation", ViewOrientation)
            v.SetValue("ViewStyle", ViewStyle)
            v.SetValue("FullFileName", Model.FullFileName)
            Return v
        End Function
    End Class

    ''' <summary>
    ''' Only the one member used here is declared; the Inventor enum also has the other standard
    ''' orientations, and DrawingViewStyleEnum below has further styles as well.
    ''' </summary>
    Public Enum ViewOrientationTypeEnum
        kFrontViewOrientation = 10764
    End Enum

    Public Enum DrawingViewStyleEnum
        kHiddenLineDrawingViewStyle = 32257
    End Enum

#End Region

End Namespace
