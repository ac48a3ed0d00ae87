' Stamps the current date and time into a drawing custom property without that stamp alone marking
' the drawing modified.
Imports Inventor
Imports SpeedUp.myLib


Public Module mod_PrintDate


    Public Sub SetPrintDate(ByVal oDoc As Inventor._Document, ByVal cName As String)


        Try
            Dim oDDoc As DrawingDocument = oDoc

            Dim oCustomPropertySet As PropertySet
            oCustomPropertySet = oDDoc.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")

            Dim isDirty As Boolean
            isDirty = oDDoc.Dirty

            SetProp(oCustomPropertySet, cName, Date.Now().ToString)

            ' Reset only if the drawing was clean before, so earlier unsaved edits stay flagged.
            If isDirty = False And oDDoc.Dirty = True Then
                oDDoc.Dirty = False
            End If
        Catch ex As Exception
            Checkerror(ex, 0)
        End Try


    End Sub


End Module
