' Makes every parts list in a drawing use the given style and layer. CheckPartsList goes sheet by
' sheet through the PartsLists collections and writes each list's style and layer names to the
' debug log. It reassigns any property whose name differs from the default.
#Region "Option"

#End Region 'Option

#Region "Import"

#End Region 'Import

#Region "Namespace"

Namespace myCnvLib
#End Region 'Namespace


    Module mod_InvConvert_PartsList

        Sub CheckPartsList(ByVal myCnv As myCnv, ByVal cText As String, ByVal oDoc As Inventor.DrawingDocument, ByVal oType As myCnv.ChkIdwStyle, ByVal oLayer As Inventor.Layer, ByVal oStyle As Inventor.Style)
            Dim oSheet As Inventor.Sheet
            Dim oAssy As Inventor.PartsLists
            Dim oEntity As Inventor.PartsList

            myCnv.DebugMessage("", 0)
            myCnv.DebugMessage(cText, 0)
            myCnv.DebugMessage("", 0)

            myCnv.DebugMessage("Default Style : " & oStyle.Name, 0)
            myCnv.DebugMessage("Default Layer : " & oLayer.Name, 0)
            myCnv.DebugMessage("", 0)
            Try
                For Each oSheet In oDoc.Sheets
                    oAssy = oSheet.PartsLists
                    myCnv.DebugMessage("   Blatt : " & oSheet.Name, 0)
                    For Each oEntity In oAssy
                        myCnv.DebugMessage("      " & oEntity.Style.Name & " - " & oEntity.Layer.Name, 0)
                        ' The comparison is by Name, not object identity, so a parts list already
                        ' using a style with the same name keeps it.
                        If oEntity.Style.Name <> oStyle.Name Then
                            myCnv.DebugMessage("      Stil gesetzt", 0)
                            oEntity.Style = oStyle
                        End If
                        If oEntity.Layer.Name <> oLayer.Name Then
                            myCnv.DebugMessage("      Layer gesetzt", 0)
                            oEntity.Layer = oLayer
                        End If
                    Next
                    myCnv.DebugMessage("  ", 0)
                Next

                myCnv.DebugMessage("Ready ", 0)
            Catch ex As Exception
                ' One failing parts list aborts processing of every later list and sheet. Earlier
                ' changes are not undone.
                myLib.ErrorCommon.Checkerror(ex, 0)
            End Try
        End Sub

    End Module
End Namespace
