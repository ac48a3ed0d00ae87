' Stand-in for the Autodesk Inventor API (namespace Inventor): the parameters of a part or assembly
' (Parameters, UserParameters, ModelParameters and their items). They are elements of the document's XML:
'   <ComponentDefinition><Parameters>
'     <ModelParameters><ModelParameter Name="d0" Value="2.5" Units="mm" Expression="25 mm"/></ModelParameters>
'     <UserParameters><UserParameter Name="Laenge" Value="10" Units="mm" Expression="100 mm" Comment="" ExposedAsProperty="true"/></UserParameters>
'   </Parameters></ComponentDefinition>
' Value is kept in internal units (cm for lengths, rad for angles); Expression is the value in the
' parameter's units. Setting one of the two sets the other.
Imports System.Globalization

Namespace Inventor

    ''' <summary>One parameter (the common part of model and user parameters).</summary>
    Public Class Parameter
        Inherits XmlObject

        Public Property Name As String
            Get
                Return GetValue("Name")
            End Get
            Set(value As String)
                SetValue("Name", value)
            End Set
        End Property

        ''' <summary>Value in internal units (cm for lengths, rad for angles).</summary>
        Public Property Value As Object
            Get
                Return GetDouble("Value")
            End Get
            Set(value As Object)
                SetValue("Value", CDbl(value))
                SetValue("Expression", ModelUnits.Format(CDbl(value), Units))
                ExposedValueChanged()
            End Set
        End Property

        ''' <summary>The value as text in the parameter's units, e.g. "25 mm".</summary>
        Public Property Expression As String
            Get
                Return GetValue("Expression", ModelUnits.Format(GetDouble("Value"), Units))
            End Get
            Set(value As String)
                SetValue("Expression", value)
                Dim d As Double
                If ModelUnits.TryParse(value, Units, d) Then SetValue("Value", d)
                ExposedValueChanged()
            End Set
        End Property

        ''' <summary>Unit text, e.g. "mm", "grd", "oE".</summary>
        Public Property Units As String
            Get
                Return GetValue("Units", "mm")
            End Get
            Set(value As String)
                SetValue("Units", value)
                SetValue("Expression", ModelUnits.Format(GetDouble("Value"), value))
                ExposedValueChanged()
            End Set
        End Property

        Public Property Comment As String
            Get
                Return GetValue("Comment")
            End Get
            Set(value As String)
                SetValue("Comment", value)
            End Set
        End Property

        ''' <summary>When set, the parameter's value is also a custom iProperty of the document.</summary>
        Public Property ExposedAsProperty As Boolean
            Get
                Return GetBool("ExposedAsProperty")
            End Get
            Set(value As Boolean)
                SetValue("ExposedAsProperty", value)
                ExposedValueChanged()
            End Set
        End Property

        ''' <summary>Writes the value of an exposed parameter to the document's custom property of its name.</summary>
        Private Sub ExposedValueChanged()
            If Not ExposedAsProperty Then Exit Sub
            Dim doc As Document = ModelTools.OwnerDocument(Node)
            If doc Is Nothing Then Exit Sub
            ModelTools.SetCustomProperty(doc, Name, Expression)
        End Sub
    End Class

    Public Class UserParameter
        Inherits Parameter
    End Class

    Public Class ModelParameter
        Inherits Parameter
    End Class

    ''' <summary>All parameters of a component definition.</summary>
    Public Class Parameters
        Inherits XmlObject

        Public ReadOnly Property UserParameters As UserParameters
            Get
                Return Wrap(Of UserParameters)(Child("UserParameters"))
            End Get
        End Property

        Public ReadOnly Property ModelParameters As ModelParameters
            Get
                Return Wrap(Of ModelParameters)(Child("ModelParameters"))
            End Get
        End Property

        Private Function AllElements() As List(Of XElement)
            Return ModelParameters.Elements().Concat(UserParameters.Elements()).ToList()
        End Function

        ''' <summary>A model or user parameter by 1-based index or by name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Parameter
            Get
                Dim els = AllElements()
                Dim el As XElement
                If TypeOf Index Is String Then
                    el = els.FirstOrDefault(Function(e) String.Equals(CStr(e.Attribute("Name")), CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If el Is Nothing Then Throw New ArgumentException("Parameter nicht gefunden: " & CStr(Index))
                Else
                    Dim i As Integer = CInt(Index)
                    If i < 1 OrElse i > els.Count Then Throw New ArgumentException("Index außerhalb des Bereichs: " & i)
                    el = els(i - 1)
                End If
                If el.Name.LocalName = "UserParameter" Then Return Wrap(Of UserParameter)(el)
                Return Wrap(Of ModelParameter)(el)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return AllElements().Count
            End Get
        End Property
    End Class

    Public Class UserParameters
        Inherits XmlCollection(Of UserParameter)

        ''' <summary>New parameter; Value in internal units, UnitsSpecifier a unit text or a UnitsTypeEnum.</summary>
        Public Function AddByValue(Name As String, Value As Object, UnitsSpecifier As Object) As UserParameter
            Dim p = AddNew(Name)
            p.Units = ModelUnits.UnitText(UnitsSpecifier, Node)
            p.Value = Value
            Return p
        End Function
    End Class

    Public Class ModelParameters
        Inherits XmlCollection(Of ModelParameter)

        ''' <summary>New parameter; Value in internal units, UnitsSpecifier a unit text or a UnitsTypeEnum.</summary>
        Public Function AddByValue(Value As Object, UnitsSpecifier As Object, Optional Name As String = Nothing) As ModelParameter
            Dim p = AddNew(If(Name, "d" & Count))
            p.Units = ModelUnits.UnitText(UnitsSpecifier, Node)
            p.Value = Value
            Return p
        End Function
    End Class

    ''' <summary>Unit texts and conversion between internal units (cm, rad) and a parameter's units.</summary>
    Friend Module ModelUnits

        ''' <summary>Internal units per one unit of the given text (lengths in cm, angles in rad).</summary>
        Friend Function Factor(units As String) As Double
            Select Case If(units, "").Trim().ToLowerInvariant()
                Case "mm" : Return 0.1
                Case "cm" : Return 1
                Case "m" : Return 100
                Case "in", "zoll" : Return 2.54
                Case "ft" : Return 30.48
                Case "grd", "deg", "°" : Return Math.PI / 180
                Case Else : Return 1
            End Select
        End Function

        ''' <summary>"25 mm" for 2.5 in "mm"; a unitless value has no unit text.</summary>
        Friend Function Format(value As Double, units As String) As String
            Dim n = Math.Round(value / Factor(units), 10).ToString(CultureInfo.CurrentCulture)
            Select Case If(units, "").Trim().ToLowerInvariant()
                Case "", "oe", "ul" : Return n
                Case Else : Return n & " " & units
            End Select
        End Function

        ''' <summary>Reads "25", "25 mm" or "25mm" (current culture or invariant); a given unit overrides the parameter's.</summary>
        Friend Function TryParse(expression As String, units As String, ByRef value As Double) As Boolean
            If expression Is Nothing Then Return False
            Dim m = Text.RegularExpressions.Regex.Match(expression.Trim(), "^([-+]?[0-9.,]+(?:[eE][-+]?[0-9]+)?)\s*(\S*)$")
            If Not m.Success Then Return False
            Dim n As Double
            If Not Double.TryParse(m.Groups(1).Value, NumberStyles.Float, CultureInfo.CurrentCulture, n) AndAlso
               Not Double.TryParse(m.Groups(1).Value, NumberStyles.Float, CultureInfo.InvariantCulture, n) Then Return False
            value = n * Factor(If(m.Groups(2).Value = "", units, m.Groups(2).Value))
            Return True
        End Function

        ''' <summary>The unit text of a units specifier (a text or a UnitsTypeEnum value).</summary>
        Friend Function UnitText(spec As Object, owner As XElement) As String
            If TypeOf spec Is String Then Return CStr(spec)
            Select Case CType(spec, UnitsTypeEnum)
                Case UnitsTypeEnum.kMillimeterLengthUnits : Return "mm"
                Case UnitsTypeEnum.kCentimeterLengthUnits : Return "cm"
                Case UnitsTypeEnum.kMeterLengthUnits : Return "m"
                Case UnitsTypeEnum.kInchLengthUnits : Return "in"
                Case UnitsTypeEnum.kFootLengthUnits : Return "ft"
                Case UnitsTypeEnum.kRadianAngleUnits : Return "rad"
                Case UnitsTypeEnum.kDegreeAngleUnits : Return "grd"
                Case UnitsTypeEnum.kDefaultDisplayLengthUnits : Return ModelTools.DocumentLengthUnits(owner)
                Case Else : Return "oE"
            End Select
        End Function
    End Module

End Namespace
