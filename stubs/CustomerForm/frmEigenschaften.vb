' Stand-in of the customer form DLL (class toDoClass): its dialog for editing a document's custom
' properties.

Imports System.Drawing
Imports System.Windows.Forms

Namespace CustomerForm

    ''' <summary>
    ''' Lists the given Inventor properties (late-bound: Name, Value) with their values as text.
    ''' OK writes every changed value back, converted to the type of the old value; a value that
    ''' does not convert is reported and the dialog stays open.
    ''' </summary>
    Public Class frmEigenschaften
        Inherits Form

        Private ReadOnly _props As List(Of Object)
        Private ReadOnly dgv_Props As New DataGridView
        Private ReadOnly bt_Ok As New Button
        Private ReadOnly bt_Abbruch As New Button

        Public Sub New(cDocName As String, aProps As List(Of Object))
            _props = aProps

            Text = "Eigenschaften - " & cDocName
            ClientSize = New Size(460, 320)
            StartPosition = FormStartPosition.CenterScreen
            MinimizeBox = False
            MaximizeBox = False

            dgv_Props.Name = "dgv_Props"
            dgv_Props.Location = New Point(8, 8)
            dgv_Props.Size = New Size(444, 266)
            dgv_Props.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            dgv_Props.AllowUserToAddRows = False
            dgv_Props.AllowUserToDeleteRows = False
            dgv_Props.RowHeadersVisible = False
            dgv_Props.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            dgv_Props.Columns.Add("Name", "Eigenschaft")
            dgv_Props.Columns.Add("Wert", "Wert")
            dgv_Props.Columns(0).ReadOnly = True
            For Each oProp As Object In _props
                dgv_Props.Rows.Add(CStr(oProp.Name), ValueText(oProp.Value))
            Next

            bt_Ok.Name = "bt_Ok"
            bt_Ok.Text = "OK"
            bt_Ok.Location = New Point(296, 284)
            bt_Ok.Size = New Size(75, 26)
            bt_Ok.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            AddHandler bt_Ok.Click, AddressOf bt_Ok_Click

            bt_Abbruch.Name = "bt_Abbruch"
            bt_Abbruch.Text = "Abbrechen"
            bt_Abbruch.Location = New Point(377, 284)
            bt_Abbruch.Size = New Size(75, 26)
            bt_Abbruch.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            bt_Abbruch.DialogResult = DialogResult.Cancel

            Controls.Add(dgv_Props)
            Controls.Add(bt_Ok)
            Controls.Add(bt_Abbruch)
            AcceptButton = bt_Ok
            CancelButton = bt_Abbruch
        End Sub

        Private Shared Function ValueText(oValue As Object) As String
            If oValue Is Nothing Then Return ""
            Return CStr(oValue)
        End Function

        Private Sub bt_Ok_Click(sender As Object, e As EventArgs)
            dgv_Props.EndEdit()

            ' Convert everything first, so nothing is written when one value is wrong.
            Dim aNew(_props.Count - 1) As Object
            For i As Integer = 0 To _props.Count - 1
                Dim cText As String = If(CStr(dgv_Props.Rows(i).Cells(1).Value), "")
                Dim oOld As Object = _props(i).Value
                If cText = ValueText(oOld) Then
                    aNew(i) = oOld
                    Continue For
                End If
                Try
                    aNew(i) = Convert(cText, oOld)
                Catch ex As InvalidCastException
                    MessageBox.Show("Ungültiger Wert für " & CStr(_props(i).Name) & " : " & cText, "Eigenschaften",
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End Try
            Next

            For i As Integer = 0 To _props.Count - 1
                If aNew(i) IsNot _props(i).Value AndAlso Not Equals(aNew(i), _props(i).Value) Then
                    _props(i).Value = aNew(i)
                End If
            Next

            DialogResult = DialogResult.OK
            Close()
        End Sub

        ''' <summary>Text to the type of the old value (String when there was none).</summary>
        Private Shared Function Convert(cText As String, oOld As Object) As Object
            Select Case True
                Case TypeOf oOld Is Double
                    Return CDbl(cText)
                Case TypeOf oOld Is Integer
                    Return CInt(cText)
                Case TypeOf oOld Is Date
                    Return CDate(cText)
                Case TypeOf oOld Is Boolean
                    Return CBool(cText)
                Case Else
                    Return cText
            End Select
        End Function

    End Class

End Namespace
