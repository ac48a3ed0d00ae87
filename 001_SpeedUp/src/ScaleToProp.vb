Imports System.Runtime.Serialization.Formatters.Soap

Imports Inventor
Imports SpeedUp.myLib


''' <summary>
''' Writes the scale of the first view on the first sheet into a custom property as a ratio such as
''' "1:2".
''' </summary>
Public Module ScaleToProp


    Private Const HowToDisplayFirstViewScale As String = "X:Y"
    Private Const HowToDisplayAllViewScales As String = "X:Y"
    Sub FirstViewScaleToProp(ByRef oDoc As Inventor._Document, ByVal cNameProp As String)
        Try
            Dim oDDoc As DrawingDocument = oDoc
            Dim sTempScale As System.String
            Dim oCustomPropertySet As PropertySet
            oCustomPropertySet = oDDoc.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
            ' Inventor collections count from 1. A drawing without views leaves the property
            ' untouched.
            If oDDoc.Sheets.Item(1).DrawingViews.Count > 0 Then
                sTempScale = ConvScale2Fraction(oDDoc.Sheets(1).DrawingViews(1).Scale, True)

                SetProp(oCustomPropertySet, cNameProp, sTempScale)

            End If

        Catch ex As Exception
            Checkerror(ex, 0)
        End Try

    End Sub

    ''' <summary>
    ''' X becomes the numerator and Y the denominator. Both branches use the same format, so a scale
    ''' of 0.5 gives "1:2" and a scale of 2 gives "2:1".
    ''' </summary>
    Private Function ConvScale2Fraction(ByRef valScale As Double, ByRef firstView As Boolean) As String
        Dim i As Integer
        Dim iIntScale As Integer
        Dim iFracScale As Integer
        Dim sRetVal As System.String
        Dec2Frac(valScale, iIntScale, iFracScale)
        If firstView = True Then
            'Replace all occurences of "X", "Y" with their values
            sRetVal = Replace(UCase(HowToDisplayFirstViewScale), "X", iIntScale)
        Else
            sRetVal = Replace(UCase(HowToDisplayFirstViewScale), "X", iIntScale)
        End If
        Return Replace(sRetVal, "Y", iFracScale)
    End Function
    Private Sub Dec2Frac(ByVal dblDecimal As Double, ByRef numerator As Integer, ByRef denom As Integer)
        'Convert scale to simplest whole factors, rounded to 2 digits
        Dim dblTolerance As Double = 0.1
        Dim sDecString As System.String = dblDecimal.ToString()
        ' With a comma as the decimal separator no "." would be found and the tolerance would stay
        ' at 0.1.
        sDecString = sDecString.Replace(",", ".")
        Dim intLen As Integer = sDecString.Length
        Dim intNum As Integer
        Dim intDen As Integer
        Dim intSign As Integer
        Dim dblFracValue As Double
        Dim i As Integer
        For i = 0 To intLen - 1
            If sDecString.Substring(i, 1) = "." Then
                'Set tolerance to correspond to precision of decimal value
                ' Relative to the value: near 1/50 the fractions 1/n lie only 0.0004 apart, so an
                ' absolute 0.001 would stop at 1/48.
                dblTolerance = Math.Abs(dblDecimal) / (10 ^ (intLen - i))
                Exit For
            End If
        Next i

        intNum = 0
        intDen = 1
        intSign = 1
        If dblDecimal < 0 Then
            intSign = -1
        End If
        dblFracValue = 0
        'Find terms of continued product representation of decimal value
        'Add or subtract these terms successively to find fraction
        Do While (Math.Abs(dblFracValue - dblDecimal) > dblTolerance)
            If Math.Abs(dblFracValue) > Math.Abs(dblDecimal) Then
                intDen += 1
            Else
                intNum += intSign
            End If
            dblFracValue = intNum / intDen
        Loop
        numerator = intNum
        denom = intDen
    End Sub
    ''' <summary>
    ''' This is the same walk as Dec2Frac without the comma replacement, and it returns only the
    ''' numerator.
    ''' </summary>
    Function Num(ByVal dblDecimal As Double) As String
        Dim dblTolerance As Double = 0.1
        Dim sDecString As System.String = dblDecimal.ToString()
        Dim intLen As Integer = sDecString.Length
        Dim intNum As Integer
        Dim intDen As Integer
        Dim intSign As Integer
        Dim dblFracValue As Double
        Dim i As Integer
        For i = 0 To intLen - 1
            If sDecString.Substring(i, 1) = "." Then
                'Set tolerance to correspond to precision of decimal value
                dblTolerance = 1 / (10 ^ (intLen - i))
                Exit For
            End If
        Next i

        intNum = 0
        intDen = 1
        intSign = 1
        If dblDecimal < 0 Then
            intSign = -1
        End If
        dblFracValue = 0
        'Find terms of continued product representation of decimal value
        'Add or subtract these terms successively to find fraction
        Do While (Math.Abs(dblFracValue - dblDecimal) > dblTolerance)
            If Math.Abs(dblFracValue) > Math.Abs(dblDecimal) Then
                intDen += 1
            Else
                intNum += intSign
            End If
            dblFracValue = intNum / intDen
        Loop
        Num = intNum.ToString()
    End Function
    ''' <summary>
    ''' This is the same walk again, and it returns only the denominator.
    ''' </summary>
    Function Den(ByVal dblDecimal As Double) As String
        Dim dblTolerance As Double = 0.1
        Dim sDecString As System.String = dblDecimal.ToString()
        Dim intLen As Integer = sDecString.Length
        Dim intNum As Integer
        Dim intDen As Integer
        Dim intSign As Integer
        Dim dblFracValue As Double
        Dim i As Integer
        For i = 0 To intLen - 1
            If sDecString.Substring(i, 1) = "." Then
                'Set tolerance to correspond to precision of decimal value
                dblTolerance = 1 / (10 ^ (intLen - i))
                Exit For
            End If
        Next i

        intNum = 0
        intDen = 1
        intSign = 1
        If dblDecimal < 0 Then
            intSign = -1
        End If
        dblFracValue = 0
        'Find terms of continued product representation of decimal value
        'Add or subtract these terms successively to find fraction
        Do While (Math.Abs(dblFracValue - dblDecimal) > dblTolerance)
            If Math.Abs(dblFracValue) > Math.Abs(dblDecimal) Then
                intDen += 1
            Else
                intNum += intSign
            End If
            dblFracValue = intNum / intDen
        Loop
        Den = intDen.ToString()
    End Function

    Public Sub SetProp(ByRef oPropSet As PropertySet, ByVal cPropName As String, ByVal cPropWert As String)
        'Write the String to the iProperty
        Try

            ' A missing property throws here, and the catch then creates it.
            Dim sVal As String = oPropSet.Item(cPropName).Value

            ' The value is written only when the trimmed text differs, so an unchanged value
            ' leaves the document untouched.
            If sVal.Trim <> cPropWert.Trim Then
                oPropSet.Item(cPropName).Value = cPropWert
            End If

        Catch
            ' Add takes the value first and then the name. The property id is left unspecified.
            oPropSet.Add(cPropWert, cPropName, Reflection.Missing.Value)
        End Try

        'No Change No Prop Set
    End Sub
End Module
