' Stand-in for the Autodesk Inventor API (namespace Inventor): the settings a document keeps (units,
' display, modeling and sketch settings). Each is an element of the document's XML whose attributes are
' the settings, named after the properties; a missing attribute reads as Inventor's default.
Imports System.Globalization

Namespace Inventor

    Public Class UnitsOfMeasure
        Inherits XmlObject

        Public Property LengthUnits As UnitsTypeEnum
            Get
                Return GetProp(UnitsTypeEnum.kMillimeterLengthUnits)
            End Get
            Set(value As UnitsTypeEnum)
                SetProp(value)
            End Set
        End Property

        Public Property LengthDisplayPrecision As Integer
            Get
                Return GetProp(3)
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        Public Property AngleUnits As UnitsTypeEnum
            Get
                Return GetProp(UnitsTypeEnum.kDegreeAngleUnits)
            End Get
            Set(value As UnitsTypeEnum)
                SetProp(value)
            End Set
        End Property

        Public Property AngleDisplayPrecision As Integer
            Get
                Return GetProp(2)
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        Public Property MassUnits As UnitsTypeEnum
            Get
                Return GetProp(UnitsTypeEnum.kKilogramMassUnits)
            End Get
            Set(value As UnitsTypeEnum)
                SetProp(value)
            End Set
        End Property

        Public Property TimeUnits As UnitsTypeEnum
            Get
                Return GetProp(UnitsTypeEnum.kSecondTimeUnits)
            End Get
            Set(value As UnitsTypeEnum)
                SetProp(value)
            End Set
        End Property

        ''' <summary>Unit text, kind ("L"ength, "A"ngle, "M"ass, "T"ime, "U"nitless) and units per database unit (cm, rad, kg, s).</summary>
        Private Shared ReadOnly Units As Object(,) = {
            {"mm", "L", 10.0}, {"cm", "L", 1.0}, {"m", "L", 0.01}, {"in", "L", 1 / 2.54}, {"ft", "L", 1 / 30.48},
            {"grd", "A", 180 / Math.PI}, {"deg", "A", 180 / Math.PI}, {"rad", "A", 1.0},
            {"kg", "M", 1.0}, {"g", "M", 1000.0}, {"lbmass", "M", 1 / 0.45359237},
            {"s", "T", 1.0}, {"min", "T", 1 / 60}, {"h", "T", 1 / 3600}, {"oE", "U", 1.0}, {"ul", "U", 1.0}}

        ''' <summary>
        ''' The value (in database units: cm, rad, kg, s) as text in the given units (a UnitsTypeEnum value or
        ''' a unit text such as "mm"), with the document's display precision, e.g. 2.5 and "mm" give "25,000 mm".
        ''' </summary>
        Public Function GetStringFromValue(Value As Double, UnitsSpecifier As Object) As String
            Dim unit = UnitText(UnitsSpecifier)
            Dim row = -1
            For i = 0 To Units.GetLength(0) - 1
                If String.Equals(CStr(Units(i, 0)), unit, StringComparison.OrdinalIgnoreCase) Then row = i
            Next
            ' Only the single units in this table are known here, so a compound unit text such as
            ' "mm^2" throws ArgumentException, whereas Inventor also accepts unit expressions.
            If row < 0 Then Throw New ArgumentException("Unbekannte Einheit: " & unit)
            Dim kind = CStr(Units(row, 1))
            Dim decimals = If(kind = "A", AngleDisplayPrecision, LengthDisplayPrecision)
            Dim text = (Value * CDbl(Units(row, 2))).ToString("F" & decimals, CultureInfo.CurrentCulture)
            Return If(kind = "U", text, text & " " & CStr(Units(row, 0)))
        End Function

        Private Function UnitText(spec As Object) As String
            If TypeOf spec Is String Then Return CStr(spec)
            Dim u As UnitsTypeEnum = CType(spec, UnitsTypeEnum)
            Select Case u
                Case UnitsTypeEnum.kDefaultDisplayLengthUnits : u = LengthUnits
                Case UnitsTypeEnum.kDefaultDisplayAngleUnits : u = AngleUnits
                Case UnitsTypeEnum.kDefaultDisplayMassUnits : u = MassUnits
                Case UnitsTypeEnum.kDefaultDisplayTimeUnits : u = TimeUnits
            End Select
            Select Case u
                Case UnitsTypeEnum.kMillimeterLengthUnits : Return "mm"
                Case UnitsTypeEnum.kCentimeterLengthUnits : Return "cm"
                Case UnitsTypeEnum.kMeterLengthUnits : Return "m"
                Case UnitsTypeEnum.kInchLengthUnits : Return "in"
                Case UnitsTypeEnum.kFootLengthUnits : Return "ft"
                Case UnitsTypeEnum.kDegreeAngleUnits : Return "grd"
                Case UnitsTypeEnum.kRadianAngleUnits : Return "rad"
                Case UnitsTypeEnum.kKilogramMassUnits : Return "kg"
                Case UnitsTypeEnum.kGramMassUnits : Return "g"
                Case UnitsTypeEnum.kLbMassMassUnits : Return "lbmass"
                Case UnitsTypeEnum.kSecondTimeUnits : Return "s"
                Case UnitsTypeEnum.kMinuteTimeUnits : Return "min"
                Case UnitsTypeEnum.kHourTimeUnits : Return "h"
            End Select
            ' Any UnitsTypeEnum value not named above is treated as unitless in this stub, which
            ' prints the database value unconverted and without a unit text; Inventor converts to
            ' that unit instead.
            Return "oE"
        End Function
    End Class

    Public Class DisplaySettings
        Inherits XmlObject

        Public Property DepthDimming As Boolean
            Get
                Return GetProp(True)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        Public Property DisplaySilhouettes As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        ''' <summary>Edge colour as ARGB value.</summary>
        Public Property EdgeColor As Integer
            Get
                Return GetProp(System.Drawing.Color.Black.ToArgb())
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        Public Property HiddenLineDimmingPercent As Integer
            Get
                Return GetProp(50)
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        Public Property NewWindowDisplayMode As Integer
            Get
                Return GetProp(0)
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        Public Property NewWindowProjectionType As Integer
            Get
                Return GetProp(0)
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        Public Property NewWindowShowAmbientShadows As Boolean
            Get
                Return GetProp(True)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        Public Property NewWindowShowGroundPlane As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        Public Property NewWindowShowGroundReflections As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        Public Property NewWindowShowGroundShadows As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        Public Property NewWindowShowObjectShadows As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        Public Property SolidLinesForHiddenEdges As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property
    End Class

    Public Class ModelingSettings
        Inherits XmlObject

        Public Property AdaptivelyUsedInAssembly As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        Public Property AdvancedFeatureValidation As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        Public Property AllowSectioningThruPart As Boolean
            Get
                Return GetProp(True)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        Public Property CompactModelHistory As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        ''' <summary>In cm.</summary>
        Public Property InitialDrawingViewHeight As Double
            Get
                Return GetProp(10.0)
            End Get
            Set(value As Double)
                SetProp(value)
            End Set
        End Property

        ''' <summary>In cm.</summary>
        Public Property InitialDrawingViewWidth As Double
            Get
                Return GetProp(10.0)
            End Get
            Set(value As Double)
                SetProp(value)
            End Set
        End Property

        Public Property MaintainEnhancedGraphicsDetail As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        ''' <summary>In rad.</summary>
        Public Property Snap3DAngle As Double
            Get
                Return GetProp(Math.PI / 12)
            End Get
            Set(value As Double)
                SetProp(value)
            End Set
        End Property

        ''' <summary>In cm.</summary>
        Public Property Snap3DDistance As Double
            Get
                Return GetProp(0.1)
            End Get
            Set(value As Double)
                SetProp(value)
            End Set
        End Property

        Public Property SolidBodyNamePrefix As String
            Get
                Return GetProp("Volumenkörper")
            End Get
            Set(value As String)
                SetProp(value)
            End Set
        End Property

        Public Property SurfaceBodyNamePrefix As String
            Get
                Return GetProp("Fläche")
            End Get
            Set(value As String)
                SetProp(value)
            End Set
        End Property

        Public Property TappedHoleDiameter As Integer
            Get
                Return GetProp(0)
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        Public Property UpdateLegacyHoles As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property
    End Class

    Public Class SketchSettings
        Inherits XmlObject

        Public Property DisplayLineWeights As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        Public Property LineWeightType As Integer
            Get
                Return GetProp(0)
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        Public Property MinorLinesPerMajorGridLine As Integer
            Get
                Return GetProp(10)
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        Public Property SnapsPerMinorGrid As Integer
            Get
                Return GetProp(2)
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        ''' <summary>In cm.</summary>
        Public Property UpperLimitForFirstRangeOfLineWeights As Double
            Get
                Return GetProp(0.025)
            End Get
            Set(value As Double)
                SetProp(value)
            End Set
        End Property

        ''' <summary>In cm.</summary>
        Public Property UpperLimitForSecondRangeOfLineWeights As Double
            Get
                Return GetProp(0.05)
            End Get
            Set(value As Double)
                SetProp(value)
            End Set
        End Property

        ''' <summary>In cm.</summary>
        Public Property UpperLimitForThirdRangeOfLineWeights As Double
            Get
                Return GetProp(0.1)
            End Get
            Set(value As Double)
                SetProp(value)
            End Set
        End Property
    End Class

    Public Class Sketch3DSettings
        Inherits XmlObject

        ''' <summary>In cm.</summary>
        Public Property AutoBendRadius As Double
            Get
                Return GetProp(0.3)
            End Get
            Set(value As Double)
                SetProp(value)
            End Set
        End Property
    End Class

End Namespace
