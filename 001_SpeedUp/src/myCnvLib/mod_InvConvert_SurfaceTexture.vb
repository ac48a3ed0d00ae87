' Assigns one style and layer to every surface texture symbol in a drawing. CheckSurfaceTexture
' walks the sheets' SurfaceTextureSymbols and logs each symbol's style and layer names. It
' replaces whichever of the two differs by name from the defaults passed in.
#Region "Option"

#End Region 'Option

#Region "Import"

#End Region 'Import

#Region "Namespace"

Namespace myCnvLib
#End Region 'Namespace


    Module mod_InvConvert_SurfaceTexture

        Sub CheckSurfaceTexture(ByVal myCnv As myCnv, ByVal cText As String, ByVal oDoc As Inventor.DrawingDocument, ByVal oType As myCnv.ChkIdwStyle, ByVal oLayer As Inventor.Layer, ByVal oStyle As Inventor.Style)
            Dim oSheet As Inventor.Sheet
            Dim oAssy As Inventor.SurfaceTextureSymbols
            Dim oEntity As Inventor.SurfaceTextureSymbol

            myCnv.DebugMessage("", 0)
            myCnv.DebugMessage(cText, 0)
            myCnv.DebugMessage("", 0)

            myCnv.DebugMessage("Default Style : " & oStyle.Name, 0)
            myCnv.DebugMessage("Default Layer : " & oLayer.Name, 0)
            myCnv.DebugMessage("", 0)
            Try
                For Each oSheet In oDoc.Sheets
                    oAssy = oSheet.SurfaceTextureSymbols
                    myCnv.DebugMessage("   Blatt : " & oSheet.Name, 0)
                    ' For example, a symbol already on the default style but on another layer logs
                    ' only Layer gesetzt, and only its layer is reassigned.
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

                ' This is logged only after all sheets finish. An exception skips this line and
                ' the remaining sheets.
                myCnv.DebugMessage("Ready ", 0)
            Catch ex As Exception
                myLib.ErrorCommon.Checkerror(ex, 0)
            End Try
        End Sub

    End Module
End Namespace
