' Stand-in for the Autodesk Inventor API (namespace Inventor): parts lists and custom tables on a drawing
' sheet. A parts list holds its columns and rows; a row names the files of its component:
'   <PartsLists><PartsList PartsListStyle="Stückliste (DIN)" Layer="...">
'     <PartsListColumns><PartsListColumn Title="POS" PropertyType="kItemPartsListProperty"/>...</PartsListColumns>
'     <PartsListRows><PartsListRow Visible="true">
'       <PartsListRowFile Path="C:\Teile\Welle.ipt"/><PartsListCell Value="1"/>...</PartsListRow></PartsListRows>
'   </PartsList></PartsLists>
'   <CustomTables><CustomTable Title="Abmaße" X="15" Y="15" HeadingPlacement="kHeadingAtBottom">
'     <CustomTableColumns><CustomTableColumn Title="Maß" Width="2.4"/>...</CustomTableColumns>
'     <CustomTableRows><CustomTableRow><CustomTableCell Value="25.000"/>...</CustomTableRow></CustomTableRows>
'     <TableFormat OutsideLineWeight="0.1" InsideLineWeight="0.05"/></CustomTable></CustomTables>
Imports System.Text

Namespace Inventor

#Region "Parts lists"

    Public Class PartsList
        Inherits DrawingAnnotation(Of PartsListStyle)

        Public ReadOnly Property PartsListColumns As PartsListColumns
            Get
                Return Me.Part(Of PartsListColumns)("PartsListColumns")
            End Get
        End Property

        Public ReadOnly Property PartsListRows As PartsListRows
            Get
                Return Me.Part(Of PartsListRows)("PartsListRows")
            End Get
        End Property

        ''' <summary>
        ''' Writes the column titles and the visible rows to a text file: comma separated for the text
        ''' formats, tab separated for the others (an .xls-named file is such a tab separated table).
        ''' </summary>
        Public Sub Export(FileName As String, FileFormat As PartsListFileFormatEnum, Optional Options As NameValueMap = Nothing)
            Dim sep = If(FileFormat = PartsListFileFormatEnum.kTextFileCommaDelimited OrElse
                         FileFormat = PartsListFileFormatEnum.kUnicodeTextFileCommaDelimited, ",", vbTab)
            Dim quote = Function(v As String) If(v.Contains(sep) OrElse v.Contains("""") OrElse v.Contains(vbLf),
                                                  """" & v.Replace("""", """""") & """", v)
            Dim sb As New StringBuilder()
            sb.AppendLine(String.Join(sep, PartsListColumns.Cast(Of PartsListColumn)().Select(Function(c) quote(c.Title))))
            For Each row As PartsListRow In PartsListRows
                If row.Visible Then sb.AppendLine(String.Join(sep, row.Cast(Of PartsListCell)().Select(Function(c) quote(c.Value))))
            Next
            IO.File.WriteAllText(FileName, sb.ToString(), Encoding.UTF8)
        End Sub
    End Class

    Public Class PartsLists
        Inherits XmlCollection(Of PartsList)
    End Class

    Public Class PartsListColumn
        Inherits XmlObject

        Public ReadOnly Property Title As String
            Get
                Return GetValue("Title")
            End Get
        End Property

        Public ReadOnly Property PropertyType As PropertyTypeEnum
            Get
                Return GetProp(PropertyTypeEnum.kFileProperty, "PropertyType")
            End Get
        End Property
    End Class

    Public Class PartsListColumns
        Inherits XmlCollection(Of PartsListColumn)
    End Class

    ''' <summary>A row: its cells in column order (Count, Item), whether it is shown, the files of its component.</summary>
    Public Class PartsListRow
        Inherits XmlCollection(Of PartsListCell)

        Public ReadOnly Property Visible As Boolean
            Get
                Return GetBool("Visible", True)
            End Get
        End Property

        Public ReadOnly Property ReferencedFiles As PartsListRowFiles
            Get
                Return Wrap(Of PartsListRowFiles)(Node)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A file of a row's component, kept in a Path attribute: the files of the rows are no references of
    ''' the drawing itself (those are the models of its views).
    ''' </summary>
    Public Class PartsListRowFile
        Inherits XmlObject

        ''' <summary>The file, absolute or relative to the drawing's folder.</summary>
        Public ReadOnly Property FullFileName As String
            Get
                Return DocumentNode.Annotation(Of _Document)().ResolvePath(GetValue("Path"))
            End Get
        End Property

        ''' <summary>The kind of document, by the file's extension.</summary>
        Public ReadOnly Property DocumentType As DocumentTypeEnum
            Get
                Select Case IO.Path.GetExtension(GetValue("Path")).ToLowerInvariant()
                    Case ".ipt" : Return DocumentTypeEnum.kPartDocumentObject
                    Case ".iam" : Return DocumentTypeEnum.kAssemblyDocumentObject
                    Case ".ipn" : Return DocumentTypeEnum.kPresentationDocumentObject
                    Case ".idw", ".dwg" : Return DocumentTypeEnum.kDrawingDocumentObject
                End Select
                Return DocumentTypeEnum.kUnknownDocumentObject
            End Get
        End Property
    End Class

    Public Class PartsListRowFiles
        Inherits XmlCollection(Of PartsListRowFile)
    End Class

    Public Class PartsListRows
        Inherits XmlCollection(Of PartsListRow)
    End Class

    Public Class PartsListCell
        Inherits XmlObject

        Public Property Value As String
            Get
                Return GetProp("")
            End Get
            Set(value As String)
                SetProp(value)
            End Set
        End Property

        ''' <summary>The parts list the cell belongs to.</summary>
        Public ReadOnly Property Parent As PartsList
            Get
                Return Wrap(Of PartsList)(Node.Ancestors("PartsList").First())
            End Get
        End Property
    End Class

#End Region

#Region "Custom tables"

    Public Class CustomTable
        Inherits DrawingAnnotation(Of TableStyle)

        Public ReadOnly Property Title As String
            Get
                Return GetValue("Title")
            End Get
        End Property

        Public ReadOnly Property Columns As CustomTableColumns
            Get
                Return Me.Part(Of CustomTableColumns)("CustomTableColumns")
            End Get
        End Property

        Public Property HeadingPlacement As HeadingPlacementEnum
            Get
                Return GetProp(HeadingPlacementEnum.kHeadingAtTop)
            End Get
            Set(value As HeadingPlacementEnum)
                SetProp(value)
            End Set
        End Property

        ''' <summary>The table's own format; setting it stores a copy of the given format.</summary>
        Public Property OverrideFormat As TableFormat
            Get
                Return Wrap(Of TableFormat)(Node.Element("TableFormat"))
            End Get
            Set(value As TableFormat)
                Node.Elements("TableFormat").Remove()
                If value IsNot Nothing Then Node.Add(New XElement(value.Node))
            End Set
        End Property
    End Class

    Public Class CustomTables
        Inherits XmlCollection(Of CustomTable)

        ''' <summary>
        ''' Adds a table at PlacementPoint (cm) with the column titles, the contents row by row and the
        ''' column widths (cm); RowHeights and MoreOptions are not kept.
        ''' </summary>
        Public Function Add(Title As String, PlacementPoint As Point2d, NumberOfColumns As Integer, NumberOfRows As Integer,
                            ColumnTitles As Object, Optional Contents As Object = Nothing, Optional ColumnWidths As Object = Nothing,
                            Optional RowHeights As Object = Nothing, Optional MoreOptions As Object = Nothing) As CustomTable
            Dim t = AddNew()
            t.SetValue("Title", Title)
            t.SetValue("X", PlacementPoint.X)
            t.SetValue("Y", PlacementPoint.Y)
            Dim cols = t.Child("CustomTableColumns")
            For c = 0 To NumberOfColumns - 1
                Dim col As New XElement("CustomTableColumn", New XAttribute("Title", ColumnTitles(c)))
                If TypeOf ColumnWidths Is Array Then col.SetAttributeValue("Width", Convert.ToString(ColumnWidths(c), Globalization.CultureInfo.InvariantCulture))
                cols.Add(col)
            Next
            Dim rows = t.Child("CustomTableRows")
            For r = 0 To NumberOfRows - 1
                Dim row As New XElement("CustomTableRow")
                For c = 0 To NumberOfColumns - 1
                    row.Add(New XElement("CustomTableCell", New XAttribute("Value", If(TypeOf Contents Is Array, If(Contents(r * NumberOfColumns + c), ""), ""))))
                Next
                rows.Add(row)
            Next
            Return t
        End Function

        ''' <summary>A new format that belongs to no table until it is set as a table's OverrideFormat.</summary>
        Public Function CreateTableFormat() As TableFormat
            Return Wrap(Of TableFormat)(New XElement("TableFormat"))
        End Function
    End Class

    Public Class CustomTableColumn
        Inherits XmlObject

        Public Property ValueHorizontalJustification As HorizontalTextAlignmentEnum
            Get
                Return GetProp(HorizontalTextAlignmentEnum.kAlignTextLeft)
            End Get
            Set(value As HorizontalTextAlignmentEnum)
                SetProp(value)
            End Set
        End Property
    End Class

    Public Class CustomTableColumns
        Inherits XmlCollection(Of CustomTableColumn)
    End Class

    ''' <summary>Line weights (cm) of a table format.</summary>
    Public Class TableFormat
        Inherits XmlObject

        Public Property OutsideLineWeight As Double
            Get
                Return GetProp(0.0)
            End Get
            Set(value As Double)
                SetProp(value)
            End Set
        End Property

        Public Property InsideLineWeight As Double
            Get
                Return GetProp(0.0)
            End Get
            Set(value As Double)
                SetProp(value)
            End Set
        End Property
    End Class

#End Region

End Namespace
