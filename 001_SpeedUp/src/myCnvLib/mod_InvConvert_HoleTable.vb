' Sets one style and layer on all hole tables in a drawing. CheckHoleTable steps through every
' sheet's HoleTables and logs each table's current style and layer names. It overwrites either
' property when its name differs from the name of the supplied default.
#Region "Option"

#End Region 'Option

#Region "Import"

#End Region 'Import

#Region "Namespace"

Namespace myCnvLib
#End Region 'Namespace


    Module mod_InvConvert_HoleTable

        Sub CheckHoleTable(ByVal myCnv As myCnv, ByVal cText As String, ByVal oDoc As Inventor.DrawingDocument, ByVal oType As myCnv.ChkIdwStyle, ByVal oLayer As Inventor.Layer, ByVal oStyle As Inventor.Style)
            Dim oSheet As Inventor.Sheet
            Dim oAssy As Inventor.HoleTables
            Dim oEntity As Inventor.HoleTable

            myCnv.DebugMessage("", 0)
            myCnv.DebugMessage(cText, 0)
            myCnv.DebugMessage("", 0)

            myCnv.DebugMessage("Default Style : " & oStyle.Name, 0)
            myCnv.DebugMessage("Default Layer : " & oLayer.Name, 0)
            myCnv.DebugMessage("", 0)
            Try
                For Each oSheet In oDoc.Sheets
                    oAssy = oSheet.HoleTables
                    myCnv.DebugMessage("   Blatt : " & oSheet.Name, 0)
                    ' Entity lines are indented under their sheet line, so the log reads as a
                    ' sheet-by-sheet listing.
                    For Each oEntity In oAssy
                        myCnv.DebugMessage("      " & oEntity.Style.Name & " - " & oEntity.Layer.Name, 0)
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

                ' This is reached only when every sheet was processed without an exception.
                myCnv.DebugMessage("Ready ", 0)
            Catch ex As Exception
                ' The exception goes to the shared error routine, and the sub then returns
                ' normally to its caller.
                myLib.ErrorCommon.Checkerror(ex, 0)
            End Try
        End Sub

    End Module
End Namespace
