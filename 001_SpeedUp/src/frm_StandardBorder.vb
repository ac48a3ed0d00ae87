' Reads standard border settings from the form into a local StdRahmen when Button1 is clicked.
' Zone counts and margins are parsed first inside a Try, so invalid numeric input stops the
' handler before the style and layer names are read. Only the name strings are filled, not the
' Inventor object fields.
Imports System.Data.OleDb

Imports Inventor

Public Class frm_StandardBorder

    Enum BorderType
        Text = 29953
        Zahl = 29954
        Nix = 29955
    End Enum


    ''' <summary>
    ''' Holds one border definition; the fields ending in N carry names taken from the combo boxes.
    ''' </summary>
    Structure StdRahmen
        Dim cName As String
        Dim TextStyles As TextStyles
        Dim Layers As LayersEnumerator
        Dim HorizontalZoneCount As Long
        Dim HorizontalZoneLabelMode As BorderType
        Dim VerticalZoneCount As Long
        Dim VerticalZoneLabelMode As BorderType
        Dim TopMargin As Double
        Dim BottomMargin As Double
        Dim LeftMargin As Double
        Dim RightMargin As Double
        Dim LabelFromBottomRight As Boolean
        Dim DelimitByLines As Boolean
        Dim Centermarks As Boolean
        Dim TextStyle As TextStyle
        Dim TextStyleN As String
        Dim TextLayer As Layer
        Dim TextLayerN As String
        Dim LineLayer As Layer
        Dim LineLayerN As String
    End Structure

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim iStdRahmen As StdRahmen

        iStdRahmen.cName = Me.tb_Name.Text

        Try
            ' CLng throws InvalidCastException for text such as "abc", which is caught below;
            ' "2.5" becomes 2.
            iStdRahmen.HorizontalZoneCount = CLng(Me.tb_HorzZone.Text)

            ' If no radio button is checked, the mode keeps its default of 0, which matches no
            ' BorderType member.
            If Me.rb_Horz_Alpha.Checked = True Then iStdRahmen.HorizontalZoneLabelMode = BorderType.Text
            If Me.rb_Horz_Num.Checked = True Then iStdRahmen.HorizontalZoneLabelMode = BorderType.Zahl
            If Me.rb_Horz_Nix.Checked = True Then iStdRahmen.HorizontalZoneLabelMode = BorderType.Nix

            iStdRahmen.VerticalZoneCount = CLng(Me.tb_VertZone.Text)

            If Me.rb_Vert_Alpha.Checked = True Then iStdRahmen.VerticalZoneLabelMode = BorderType.Text
            If Me.rb_Vert_Num.Checked = True Then iStdRahmen.VerticalZoneLabelMode = BorderType.Zahl
            If Me.rb_Vert_Nix.Checked = True Then iStdRahmen.VerticalZoneLabelMode = BorderType.Nix

            ' CDbl parses with the current culture, so the decimal separator follows system
            ' settings.
            iStdRahmen.BottomMargin = CDbl(Me.tb_BotM.Text)
            iStdRahmen.TopMargin = CDbl(Me.tb_TopM.Text)
            iStdRahmen.RightMargin = CDbl(Me.tb_RigM.Text)
            iStdRahmen.LeftMargin = CDbl(Me.tb_LefM.Text)
        Catch ex As InvalidCastException
            MsgBox("Bitte gültige Zahlen für Zonen und Ränder eingeben.")
            Exit Sub
        End Try
        iStdRahmen.TextStyleN = Me.cb_TextStil.Text

        iStdRahmen.TextLayerN = Me.cb_TextLayer.Text
        iStdRahmen.LineLayerN = Me.cb_LineLayer.Text
    End Sub
End Class
