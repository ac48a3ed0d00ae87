' Stand-in for the Autodesk Inventor API (namespace Inventor): documents and the open-documents list.
' A document file is the stand-in's own XML:
'   <Document Type="Part|Assembly|Drawing|Presentation" SubType="{...}" DisplayName="...">
'     <PropertySets/> <UnitsOfMeasure LengthUnits="kMillimeterLengthUnits"/> <ComponentDefinition/> ...
' Every element below the root with a FileName or FullFileName attribute references that file (absolute,
' or relative to the document's folder): occurrences, drawing views, <ReferencedFileDescriptor>s.
' Documents.Open reads such a file, Save/SaveAs write it; opening, saving, closing and making documents
' raise the ApplicationEvents as Inventor does.
Imports System.IO

Namespace Inventor

    ''' <summary>Members of every document (Inventor's _Document interface).</summary>
    Public Class _Document
        Inherits XmlObject

        Private _fullFileName As String = ""
        Private _newName As String = ""
        Private _requiresUpdate As Boolean
        Private _selectSet As SelectSet
        Private _browserPanes As BrowserPanes
        Private _view As View
        ''' <summary>Shown in a window (opened or made visible) rather than only loaded as a reference.</summary>
        Friend Visible As Boolean

#Region "Identity"

        Public ReadOnly Property Parent As Application
            Get
                Return Application.Current
            End Get
        End Property

        Public ReadOnly Property DocumentType As DocumentTypeEnum
            Get
                Return TypeOfName(GetValue("Type"))
            End Get
        End Property

        Public ReadOnly Property Type As ObjectTypeEnum
            Get
                Return CType([Enum].Parse(GetType(ObjectTypeEnum), DocumentType.ToString()), ObjectTypeEnum)
            End Get
        End Property

        ''' <summary>The document subtype (GUID), e.g. sheet metal parts; the plain subtype of the kind when unset.</summary>
        Public ReadOnly Property SubType As String
            Get
                Return GetValue("SubType", PlainSubType)
            End Get
        End Property

        Friend Const PlainSubType As String = "{4D29B490-49B2-11D0-93C3-7E0706000000}"
        Friend Const SheetMetalSubType As String = "{9C464203-9BAE-11D3-8BAD-0060B0CE6BB4}"

        Public Property FullFileName As String
            Get
                Return _fullFileName
            End Get
            Set(value As String)
                _fullFileName = If(value, "")
            End Set
        End Property

        Public ReadOnly Property FullDocumentName As String
            Get
                Return FullFileName
            End Get
        End Property

        ''' <summary>The name set for the document (kept in the file), else the file name, else "Bauteil1" etc.</summary>
        Public Property DisplayName As String
            Get
                Dim name = GetValue("DisplayName", "")
                If name.Length > 0 Then Return name
                If FullFileName.Length > 0 Then Return Path.GetFileName(FullFileName)
                Return _newName
            End Get
            Set(value As String)
                SetValue("DisplayName", If(String.IsNullOrEmpty(value), Nothing, value))
            End Set
        End Property

        Public ReadOnly Property SoftwareVersionCreated As SoftwareVersion
            Get
                Return New SoftwareVersion(CInt(GetValue("SoftwareVersionCreated", SoftwareVersion.CurrentMajor.ToString())))
            End Get
        End Property

        Public ReadOnly Property SoftwareVersionSaved As SoftwareVersion
            Get
                Return New SoftwareVersion(CInt(GetValue("SoftwareVersionSaved", SoftwareVersion.CurrentMajor.ToString())))
            End Get
        End Property

#End Region

#Region "State"

        ''' <summary>True after the document's data changed since it was opened or saved.</summary>
        Public Property Dirty As Boolean

        ''' <summary>False for a read-only file.</summary>
        Public ReadOnly Property IsModifiable As Boolean
            Get
                Return Not (IO.File.Exists(FullFileName) AndAlso New FileInfo(FullFileName).IsReadOnly)
            End Get
        End Property

        Public ReadOnly Property NeedsMigrating As Boolean
            Get
                Return SoftwareVersionSaved.Major < SoftwareVersion.CurrentMajor
            End Get
        End Property

        ''' <summary>True after a referenced file was replaced, until Update.</summary>
        Public ReadOnly Property RequiresUpdate As Boolean
            Get
                Return _requiresUpdate
            End Get
        End Property

        ''' <summary>
        ''' Update here only clears the flag that ReplaceReference sets. Inventor's Document.Update
        ''' recomputes the document, and its RequiresUpdate also turns true after other edits, such
        ''' as changed parameters. This stub never reports those.
        ''' </summary>
        Public Overridable Sub Update()
            _requiresUpdate = False
        End Sub

#End Region

#Region "Data"

        Public ReadOnly Property PropertySets As PropertySets
            Get
                Return Wrap(Of PropertySets)(Child("PropertySets"))
            End Get
        End Property

        Public ReadOnly Property UnitsOfMeasure As UnitsOfMeasure
            Get
                Return Wrap(Of UnitsOfMeasure)(Child("UnitsOfMeasure"))
            End Get
        End Property

        Public ReadOnly Property SelectSet As SelectSet
            Get
                If _selectSet Is Nothing Then _selectSet = New SelectSet
                Return _selectSet
            End Get
        End Property

        Public ReadOnly Property BrowserPanes As BrowserPanes
            Get
                If _browserPanes Is Nothing Then _browserPanes = New BrowserPanes(Me)
                Return _browserPanes
            End Get
        End Property

        ''' <summary>The window of the document (Application.ActiveView while it is the active one).</summary>
        Friend ReadOnly Property View As View
            Get
                If _view Is Nothing Then _view = New View(Me)
                Return _view
            End Get
        End Property

#End Region

#Region "References"

        ''' <summary>The elements that reference a file, one per file, with the file's full name.</summary>
        Friend Function ReferenceElements() As List(Of KeyValuePair(Of XElement, String))
            Dim result As New List(Of KeyValuePair(Of XElement, String))
            For Each el In Node.Descendants()
                Dim att = If(el.Attribute("FullFileName"), el.Attribute("FileName"))
                If att Is Nothing OrElse att.Value.Length = 0 Then Continue For
                Dim full = ResolvePath(att.Value)
                If Not result.Any(Function(r) SameFile(r.Value, full)) Then result.Add(New KeyValuePair(Of XElement, String)(el, full))
            Next
            Return result
        End Function

        ''' <summary>A referenced file name made absolute against the document's folder.</summary>
        Friend Function ResolvePath(name As String) As String
            If name.Contains(":") OrElse name.StartsWith("/") OrElse name.StartsWith("\") OrElse FullFileName.Length = 0 Then Return name
            Return Path.Combine(Path.GetDirectoryName(FullFileName), name)
        End Function

        ''' <summary>Points every reference to oldName at newName (the document then requires an update).</summary>
        Friend Sub ReplaceReference(oldName As String, newName As String)
            For Each att In Node.Descendants().Attributes().Where(Function(a) a.Name = "FullFileName" OrElse a.Name = "FileName").ToList()
                If SameFile(ResolvePath(att.Value), oldName) Then att.Value = newName
            Next
            _requiresUpdate = True
        End Sub

        Public ReadOnly Property ReferencedFileDescriptors As ReferencedFileDescriptors
            Get
                Dim result As New ReferencedFileDescriptors
                For Each r In ReferenceElements()
                    result.List.Add(Wrap(Of ReferencedFileDescriptor)(r.Key))
                Next
                Return result
            End Get
        End Property

        ''' <summary>The documents this one references directly (loaded when needed); missing files are left out.</summary>
        Public ReadOnly Property ReferencedDocuments As DocumentsEnumerator
            Get
                Dim result As New DocumentsEnumerator
                For Each r In ReferenceElements()
                    If IO.File.Exists(r.Value) Then result.List.Add(Parent.Documents.Load(r.Value))
                Next
                Return result
            End Get
        End Property

        ''' <summary>All documents referenced directly or through other documents, each once.</summary>
        Public ReadOnly Property AllReferencedDocuments As DocumentsEnumerator
            Get
                Dim result As New DocumentsEnumerator
                Dim todo As New Queue(Of Document)(ReferencedDocuments.List)
                While todo.Count > 0
                    Dim doc = todo.Dequeue()
                    If doc Is Me OrElse result.List.Contains(doc) Then Continue While
                    result.List.Add(doc)
                    For Each d In doc.ReferencedDocuments.List
                        todo.Enqueue(d)
                    Next
                End While
                Return result
            End Get
        End Property

        Public ReadOnly Property File As File
            Get
                Return New File(Me)
            End Get
        End Property

#End Region

#Region "Save and close"

        ''' <summary>Writes the document to FullFileName; OnSaveDocument before and after.</summary>
        Public Sub Save()
            Dim app = Parent
            If FullFileName.Length = 0 Then app.PopulateFileMetadata(Me)
            If app.ApplicationEvents.RaiseSave(Me, EventTimingEnum.kBefore) <> HandlingCodeEnum.kEventNotHandled Then Exit Sub
            If FullFileName.Length = 0 Then Throw New InvalidOperationException("Dokument hat keinen Dateinamen: " & DisplayName)
            PropertySets.Item(Inventor.PropertySets.SummaryId).ItemByPropId(PropertiesForSummaryInformationEnum.kLastSavedBySummaryInformation).Value = System.Environment.UserName
            SetValue("SoftwareVersionSaved", SoftwareVersion.CurrentMajor)
            WriteXml(FullFileName)
            Dirty = False
            For Each ps As PropertySet In PropertySets
                ps.Dirty = False
                For Each p As [Property] In ps
                    p.Dirty = False
                Next
            Next
            app.ApplicationEvents.RaiseSave(Me, EventTimingEnum.kAfter)
        End Sub

        ''' <summary>
        ''' Saves under another name; with SaveCopyAs the document keeps its name. A file name with a foreign
        ''' extension (pdf, dwg, png, ...) writes a file of that format, as Inventor's translators do.
        ''' </summary>
        Public Sub SaveAs(FileName As String, SaveCopyAs As Boolean)
            If Not Documents.IsDocumentFile(FileName) Then
                ExportFile.Write(Me, FileName)
            ElseIf SaveCopyAs Then
                WriteXml(FileName)
            Else
                FullFileName = FileName
                Save()
            End If
        End Sub

        Private Sub WriteXml(fileName As String)
            Node.Document.Save(fileName)
        End Sub

        ''' <summary>Closes the document; a changed document with a file name is saved first unless SkipSave.</summary>
        Public Sub Close(Optional SkipSave As Boolean = False)
            If Not SkipSave AndAlso Dirty AndAlso FullFileName.Length > 0 Then Save()
            Parent.Documents.Close(CType(Me, Document))
        End Sub

#End Region

        Friend Sub Setup(newName As String, fileName As String)
            _newName = newName
            _fullFileName = fileName
            PropertySets.AddStandardSets()
            AddHandler Node.Changed, AddressOf XmlChanged
        End Sub

        ''' <summary>Any change of the document's XML makes it dirty (adding an empty element does not: that is a read).</summary>
        Private Sub XmlChanged(sender As Object, e As XObjectChangeEventArgs)
            Dim el = TryCast(sender, XElement)
            If e.ObjectChange = XObjectChange.Add AndAlso el IsNot Nothing AndAlso Not el.HasAttributes AndAlso Not el.HasElements Then Exit Sub
            Dirty = True
        End Sub

        Friend Shared Function TypeOfName(name As String) As DocumentTypeEnum
            Select Case name
                Case "Part" : Return DocumentTypeEnum.kPartDocumentObject
                Case "Assembly" : Return DocumentTypeEnum.kAssemblyDocumentObject
                Case "Drawing" : Return DocumentTypeEnum.kDrawingDocumentObject
                Case "Presentation" : Return DocumentTypeEnum.kPresentationDocumentObject
            End Select
            Dim t As DocumentTypeEnum
            If [Enum].TryParse(name, t) Then Return t
            Return DocumentTypeEnum.kUnknownDocumentObject
        End Function

        Friend Shared Function SameFile(a As String, b As String) As Boolean
            Return String.Equals(a.Replace("\"c, "/"c), b.Replace("\"c, "/"c), StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

    ''' <summary>A document (base of the part, assembly, drawing and presentation documents).</summary>
    Public Class Document
        Inherits _Document

        ''' <summary>The component definition of a part or assembly; Nothing for other documents.</summary>
        Public ReadOnly Property ComponentDefinition As Object
            Get
                Select Case DocumentType
                    Case DocumentTypeEnum.kPartDocumentObject : Return Wrap(Of PartComponentDefinition)(Child("ComponentDefinition"))
                    Case DocumentTypeEnum.kAssemblyDocumentObject : Return Wrap(Of AssemblyComponentDefinition)(Child("ComponentDefinition"))
                End Select
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>Settings and styles that parts and assemblies share.</summary>
    Public MustInherit Class ModelingDocument
        Inherits Document

        Public ReadOnly Property DisplaySettings As DisplaySettings
            Get
                Return Wrap(Of DisplaySettings)(Child("DisplaySettings"))
            End Get
        End Property

        Public ReadOnly Property ModelingSettings As ModelingSettings
            Get
                Return Wrap(Of ModelingSettings)(Child("ModelingSettings"))
            End Get
        End Property

        Public ReadOnly Property SketchSettings As SketchSettings
            Get
                Return Wrap(Of SketchSettings)(Child("SketchSettings"))
            End Get
        End Property

        Public ReadOnly Property LightingStyles As LightingStyles
            Get
                Return Wrap(Of LightingStyles)(Child("LightingStyles"))
            End Get
        End Property

        Public ReadOnly Property Materials As Materials
            Get
                Return Wrap(Of Materials)(Child("Materials"))
            End Get
        End Property

        Public ReadOnly Property RenderStyles As RenderStyles
            Get
                Return Wrap(Of RenderStyles)(Child("RenderStyles"))
            End Get
        End Property
    End Class

    Public Class PartDocument
        Inherits ModelingDocument

        Public Shadows ReadOnly Property ComponentDefinition As PartComponentDefinition
            Get
                Return Wrap(Of PartComponentDefinition)(Child("ComponentDefinition"))
            End Get
        End Property

        Public ReadOnly Property Sketch3DSettings As Sketch3DSettings
            Get
                Return Wrap(Of Sketch3DSettings)(Child("Sketch3DSettings"))
            End Get
        End Property
    End Class

    Public Class AssemblyDocument
        Inherits ModelingDocument

        Public Shadows ReadOnly Property ComponentDefinition As AssemblyComponentDefinition
            Get
                Return Wrap(Of AssemblyComponentDefinition)(Child("ComponentDefinition"))
            End Get
        End Property
    End Class

    Public Class PresentationDocument
        Inherits Document
    End Class

    ''' <summary>The open documents of the application (visible ones and those loaded as references).</summary>
    Public Class Documents
        Inherits ListCollection(Of Document)

        Private ReadOnly _app As Application
        Private ReadOnly _newCount As New Dictionary(Of DocumentTypeEnum, Integer)

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Friend Shared Function IsDocumentFile(fileName As String) As Boolean
            Return {".ipt", ".iam", ".idw", ".dwg", ".ipn"}.Contains(Path.GetExtension(fileName).ToLowerInvariant())
        End Function

        ''' <summary>The open document of that file; Nothing when it is not open.</summary>
        Public ReadOnly Property ItemByName(FullDocumentName As String) As Document
            Get
                Return List.FirstOrDefault(Function(d) d.FullFileName.Length > 0 AndAlso _Document.SameFile(d.FullFileName, FullDocumentName))
            End Get
        End Property

        ''' <summary>Opens the file (or returns it when it is open already); a visible document becomes the active one.</summary>
        Public Function Open(FullDocumentName As String, Optional OpenVisible As Boolean = True) As Document
            Dim doc = ItemByName(FullDocumentName)
            If doc Is Nothing Then
                Dim ctx As New NameValueMap
                If _app.ApplicationEvents.RaiseOpen(Nothing, FullDocumentName, EventTimingEnum.kBefore, ctx) <> HandlingCodeEnum.kEventNotHandled Then Return Nothing
                doc = ReadFile(FullDocumentName)
                _app.ApplicationEvents.RaiseInitialize(doc, FullDocumentName, EventTimingEnum.kBefore)
                List.Add(doc)
                _app.ApplicationEvents.RaiseInitialize(doc, FullDocumentName, EventTimingEnum.kAfter)
                _app.ApplicationEvents.RaiseOpen(doc, FullDocumentName, EventTimingEnum.kAfter, ctx)
            End If
            If OpenVisible Then
                doc.Visible = True
                _app.SetActiveDocument(doc)
            End If
            Return doc
        End Function

        ''' <summary>A referenced document: the open one, else loaded without a window.</summary>
        Friend Function Load(fullFileName As String) As Document
            Return If(ItemByName(fullFileName), Open(fullFileName, False))
        End Function

        ''' <summary>
        ''' A new document, a copy of the template when one is given; OnNewDocument before and after, with the
        ''' template's name as the first entry of the context.
        ''' </summary>
        Public Function Add(DocumentType As DocumentTypeEnum, Optional TemplateFileName As String = "", Optional CreateVisible As Boolean = True) As Document
            Dim ctx As New NameValueMap
            If Not String.IsNullOrEmpty(TemplateFileName) Then ctx.Add("TemplateFileName", TemplateFileName)
            If _app.ApplicationEvents.RaiseNew(Nothing, EventTimingEnum.kBefore, ctx) <> HandlingCodeEnum.kEventNotHandled Then Return Nothing
            ' With no template, the stub starts from a bare Document element. Inventor's
            ' Documents.Add instead falls back to the default template for that document type.
            Dim root = If(String.IsNullOrEmpty(TemplateFileName), New XElement("Document"), XDocument.Load(TemplateFileName).Root)
            root.SetAttributeValue("Type", ShortName(DocumentType))
            root.SetAttributeValue("DisplayName", Nothing)
            root.SetAttributeValue("SoftwareVersionCreated", SoftwareVersion.CurrentMajor)
            Dim n As Integer
            _newCount.TryGetValue(DocumentType, n)
            _newCount(DocumentType) = n + 1
            Dim doc = Wrap(New XDocument(root).Root, DocumentType.ToString())
            doc.Setup(NewName(DocumentType) & (n + 1), "")
            doc.PropertySets.Item(PropertySets.DesignTrackingId).ItemByPropId(PropertiesForDesignTrackingPropertiesEnum.kCreationDateDesignTrackingProperties).Value = Date.Now
            doc.Dirty = True
            List.Add(doc)
            _app.ApplicationEvents.RaiseNew(doc, EventTimingEnum.kAfter, ctx)
            If CreateVisible Then
                doc.Visible = True
                _app.SetActiveDocument(doc)
            End If
            Return doc
        End Function

        ''' <summary>Removes the document: OnCloseDocument before and after; the next visible document becomes active.</summary>
        Friend Sub Close(doc As Document)
            Dim name = doc.FullDocumentName
            If _app.ApplicationEvents.RaiseClose(doc, name, EventTimingEnum.kBefore) <> HandlingCodeEnum.kEventNotHandled Then Exit Sub
            If _app.ActiveDocument Is doc Then _app.SetActiveDocument(Nothing)
            If doc.Visible Then
                _app.ApplicationEvents.RaiseCloseView(doc.View, EventTimingEnum.kBefore)
                _app.ApplicationEvents.RaiseCloseView(doc.View, EventTimingEnum.kAfter)
            End If
            List.Remove(doc)
            _app.ApplicationEvents.RaiseClose(Nothing, name, EventTimingEnum.kAfter)
            If _app.ActiveDocument Is Nothing Then _app.SetActiveDocument(List.LastOrDefault(Function(d) d.Visible))
        End Sub

        ''' <summary>Reads a document file (no events, not added to the list).</summary>
        Friend Shared Function ReadFile(fullFileName As String) As Document
            Dim root = XDocument.Load(fullFileName).Root
            If root.Name <> "Document" Then Throw New InvalidDataException("Keine Inventor-Datei: " & fullFileName)
            Dim type = root.Attribute("Type")?.Value
            If type Is Nothing Then type = TypeOfExtension(fullFileName).ToString()
            Dim doc = Wrap(root, type)
            doc.Setup("", fullFileName)
            doc.Dirty = False
            Return doc
        End Function

        Private Shared Function Wrap(root As XElement, type As String) As Document
            Select Case _Document.TypeOfName(type)
                Case DocumentTypeEnum.kPartDocumentObject : Return XmlObject.Wrap(Of PartDocument)(root)
                Case DocumentTypeEnum.kAssemblyDocumentObject : Return XmlObject.Wrap(Of AssemblyDocument)(root)
                Case DocumentTypeEnum.kDrawingDocumentObject : Return XmlObject.Wrap(Of DrawingDocument)(root)
                Case DocumentTypeEnum.kPresentationDocumentObject : Return XmlObject.Wrap(Of PresentationDocument)(root)
            End Select
            Throw New InvalidDataException("Unbekannter Dokumenttyp: " & type)
        End Function

        Friend Shared Function TypeOfExtension(fileName As String) As DocumentTypeEnum
            Select Case Path.GetExtension(fileName).ToLowerInvariant()
                Case ".ipt" : Return DocumentTypeEnum.kPartDocumentObject
                Case ".iam" : Return DocumentTypeEnum.kAssemblyDocumentObject
                Case ".idw", ".dwg" : Return DocumentTypeEnum.kDrawingDocumentObject
                Case ".ipn" : Return DocumentTypeEnum.kPresentationDocumentObject
            End Select
            Return DocumentTypeEnum.kUnknownDocumentObject
        End Function

        ''' <summary>The file extension of a kind of document.</summary>
        Friend Shared Function Extension(t As DocumentTypeEnum) As String
            Select Case t
                Case DocumentTypeEnum.kAssemblyDocumentObject : Return ".iam"
                Case DocumentTypeEnum.kDrawingDocumentObject : Return ".idw"
                Case DocumentTypeEnum.kPresentationDocumentObject : Return ".ipn"
            End Select
            Return ".ipt"
        End Function

        Private Shared Function ShortName(t As DocumentTypeEnum) As String
            Return t.ToString().Substring(1).Replace("DocumentObject", "")
        End Function

        Private Shared Function NewName(t As DocumentTypeEnum) As String
            Select Case t
                Case DocumentTypeEnum.kAssemblyDocumentObject : Return "Baugruppe"
                Case DocumentTypeEnum.kDrawingDocumentObject : Return "Zeichnung"
                Case DocumentTypeEnum.kPresentationDocumentObject : Return "Präsentation"
            End Select
            Return "Bauteil"
        End Function
    End Class

    ''' <summary>A list of documents (ReferencedDocuments, AllReferencedDocuments).</summary>
    Public Class DocumentsEnumerator
        Inherits ListCollection(Of Document)
    End Class

    ''' <summary>The file of a document, with the files it references.</summary>
    Public Class File
        Private ReadOnly _doc As _Document

        Friend Sub New(doc As _Document)
            _doc = doc
        End Sub

        Public ReadOnly Property FullFileName As String
            Get
                Return _doc.FullFileName
            End Get
        End Property

        Public ReadOnly Property ReferencedFileDescriptors As FileDescriptorsEnumerator
            Get
                Dim result As New FileDescriptorsEnumerator
                For Each r In _doc.ReferenceElements()
                    result.List.Add(XmlObject.Wrap(Of FileDescriptor)(r.Key))
                Next
                Return result
            End Get
        End Property
    End Class

    ''' <summary>Common part of the descriptors: an element that names a referenced file.</summary>
    Public MustInherit Class ReferenceElement
        Inherits XmlObject

        Protected ReadOnly Property Owner As Document
            Get
                Return DocumentNode.Annotation(Of Document)()
            End Get
        End Property

        Public ReadOnly Property FullFileName As String
            Get
                Return Owner.ResolvePath(If(GetValue("FullFileName", Nothing), GetValue("FileName")))
            End Get
        End Property

        ''' <summary>The referenced document (loaded when needed); Nothing when the file is missing.</summary>
        Public ReadOnly Property ReferencedDocument As Object
            Get
                If Not IO.File.Exists(FullFileName) Then Return Nothing
                Return Owner.Parent.Documents.Load(FullFileName)
            End Get
        End Property
    End Class

    Public Class FileDescriptor
        Inherits ReferenceElement

        ''' <summary>Makes the document reference another file (every use of the old file).</summary>
        Public Sub ReplaceReference(FullFileName As String)
            ' This stub repoints every attribute that names the old file without checking the new
            ' file in any way. Inventor only accepts a replacement that shares the referenced
            ' document's lineage (its internal name), and fails otherwise.
            Owner.ReplaceReference(Me.FullFileName, FullFileName)
        End Sub
    End Class

    Public Class FileDescriptorsEnumerator
        Inherits ListCollection(Of FileDescriptor)
    End Class

    Public Class ReferencedFileDescriptor
        Inherits ReferenceElement

        Public ReadOnly Property DocumentDescriptor As DocumentDescriptor
            Get
                Return Wrap(Of DocumentDescriptor)(Node)
            End Get
        End Property

        Public ReadOnly Property DocumentType As DocumentTypeEnum
            Get
                Dim doc = TryCast(ReferencedDocument, Document)
                Return If(doc Is Nothing, Documents.TypeOfExtension(FullFileName), doc.DocumentType)
            End Get
        End Property

        ''' <summary>True when the file found is another document than the one referenced (stored flag).</summary>
        Public ReadOnly Property DifferentDocument As Boolean
            Get
                Return GetBool("DifferentDocument")
            End Get
        End Property

        Public ReadOnly Property ReferenceStatus As ReferenceStatusEnum
            Get
                If Not IO.File.Exists(FullFileName) Then Return ReferenceStatusEnum.kMissingReference
                If Owner.RequiresUpdate Then Return ReferenceStatusEnum.kOutOfDateReference
                Return ReferenceStatusEnum.kUpToDateReference
            End Get
        End Property
    End Class

    Public Class ReferencedFileDescriptors
        Inherits ListCollection(Of ReferencedFileDescriptor)
    End Class

    ''' <summary>How a document is referenced (wraps the referencing element; flags are its attributes).</summary>
    Public Class DocumentDescriptor
        Inherits ReferenceElement

        Public ReadOnly Property FullDocumentName As String
            Get
                Return FullFileName
            End Get
        End Property

        Public ReadOnly Property ReferenceMissing As Boolean
            Get
                Return Not IO.File.Exists(FullFileName)
            End Get
        End Property

        Public ReadOnly Property ReferenceDisabled As Boolean
            Get
                Return GetBool("ReferenceDisabled")
            End Get
        End Property

        Public ReadOnly Property ReferenceSuppressed As Boolean
            Get
                Return GetBool("Suppressed")
            End Get
        End Property

        Public ReadOnly Property ReferenceReplaced As Boolean
            Get
                Return GetBool("ReferenceReplaced")
            End Get
        End Property

        Public ReadOnly Property ReferenceInternalNameDifferent As Boolean
            Get
                Return GetBool("ReferenceInternalNameDifferent")
            End Get
        End Property

        Public ReadOnly Property ReferenceLocationDifferent As Boolean
            Get
                Return GetBool("ReferenceLocationDifferent")
            End Get
        End Property

        Public ReadOnly Property ReferencedLevelOfDetail As LevelOfDetailEnum
            Get
                Return CType([Enum].Parse(GetType(LevelOfDetailEnum), GetValue("LevelOfDetail", "kMasterLevelOfDetail")), LevelOfDetailEnum)
            End Get
        End Property
    End Class

    ''' <summary>Reads documents without an application (no events, no open-documents list).</summary>
    Public Class ApprenticeServerComponent
        ''' <summary>
        ''' Each call reads the file into a new Document object that no document list holds.
        ''' Inventor's Apprentice server returns an ApprenticeServerDocument, which is a different
        ''' type from the application's Document.
        ''' </summary>
        Public Function Open(FullDocumentName As String) As Document
            Return Documents.ReadFile(FullDocumentName)
        End Function
    End Class

End Namespace
