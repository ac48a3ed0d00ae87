' Aligns all revision tables of a drawing with one style and layer. CheckRevisionTable iterates
' over every sheet's RevisionTables and logs the style and layer names it finds. It sets the
' default style or layer on any table whose corresponding name does not match.
#Region "Option"

#End Region 'Option

#Region "Import"

#End Region 'Import

#Region "Namespace"

Namespace myCnvLib
#End Region 'Namespace


    Module mod_InvConvert_RevisionTable

        Sub CheckRevisionTable(ByVal myCnv As myCnv, ByVal cText As String, ByVal oDoc As Inventor.DrawingDocument, ByVal oType As myCnv.ChkIdwStyle, ByVal oLayer As Inventor.Layer, ByVal oStyle As Inventor.Style)
            Dim oSheet As Inventor.Sheet
            Dim oAssy As Inventor.RevisionTables
            Dim oEntity As Inventor.RevisionTable

            myCnv.DebugMessage("", 0)
            myCnv.DebugMessage(cText, 0)
            myCnv.DebugMessage("", 0)

            ' oStyle and oLayer are dereferenced here, outside the Try, so a missing default
            ' raises to the caller instead of reaching the error handler.
            myCnv.DebugMessage("Default Style : " & oStyle.Name, 0)
            myCnv.DebugMessage("Default Layer : " & oLayer.Name, 0)
            myCnv.DebugMessage("", 0)
            Try
                For Each oSheet In oDoc.Sheets
                    oAssy = oSheet.RevisionTables
                    myCnv.DebugMessage("   Blatt : " & oSheet.Name, 0)
                    For Each oEntity In oAssy
                        myCnv.DebugMessage("      " & oEntity.Style.Name & " - " & oEntity.Layer.Name, 0)
                        If oEntity.Style.Name <> oStyle.Name Then
                            myCnv.DebugMessage("      Stil gesetzt", 0)
                            oEntity.Style = oStyle
                        End If
                        ' This check runs regardless of the style branch, so both properties can
                        ' change for the same table.
                        If oEntity.Layer.Name <> oLayer.Name Then
                            myCnv.DebugMessage("      Layer gesetzt", 0)
                            oEntity.Layer = oLayer
                        End If
                    Next
                    myCnv.DebugMessage("  ", 0)
                Next

                myCnv.DebugMessage("Ready ", 0)
            Catch ex As Exception
                myLib.ErrorCommon.Checkerror(ex, 0)
            End Try
        End Sub

    End Module
End Namespace
