<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AboutBox
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lb_Titel = New System.Windows.Forms.Label()
        Me.lb_Beschreibung = New System.Windows.Forms.Label()
        Me.lb_Version = New System.Windows.Forms.Label()
        Me.lb_Copyright = New System.Windows.Forms.Label()
        Me.rtb_MoreInfo = New System.Windows.Forms.RichTextBox()
        Me.tb_Details = New System.Windows.Forms.TextBox()
        Me.bt_Details = New System.Windows.Forms.Button()
        Me.bt_Ok = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lb_Titel
        '
        Me.lb_Titel.AutoEllipsis = True
        Me.lb_Titel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_Titel.Location = New System.Drawing.Point(12, 9)
        Me.lb_Titel.Name = "lb_Titel"
        Me.lb_Titel.Size = New System.Drawing.Size(410, 23)
        Me.lb_Titel.TabIndex = 0
        Me.lb_Titel.Text = "Titel"
        '
        'lb_Beschreibung
        '
        Me.lb_Beschreibung.AutoEllipsis = True
        Me.lb_Beschreibung.Location = New System.Drawing.Point(12, 36)
        Me.lb_Beschreibung.Name = "lb_Beschreibung"
        Me.lb_Beschreibung.Size = New System.Drawing.Size(410, 32)
        Me.lb_Beschreibung.TabIndex = 1
        Me.lb_Beschreibung.Text = "Beschreibung"
        '
        'lb_Version
        '
        Me.lb_Version.AutoEllipsis = True
        Me.lb_Version.Location = New System.Drawing.Point(12, 72)
        Me.lb_Version.Name = "lb_Version"
        Me.lb_Version.Size = New System.Drawing.Size(410, 17)
        Me.lb_Version.TabIndex = 2
        Me.lb_Version.Text = "Version"
        '
        'lb_Copyright
        '
        Me.lb_Copyright.AutoEllipsis = True
        Me.lb_Copyright.Location = New System.Drawing.Point(12, 93)
        Me.lb_Copyright.Name = "lb_Copyright"
        Me.lb_Copyright.Size = New System.Drawing.Size(410, 17)
        Me.lb_Copyright.TabIndex = 3
        Me.lb_Copyright.Text = "Copyright"
        '
        'rtb_MoreInfo
        '
        Me.rtb_MoreInfo.BackColor = System.Drawing.SystemColors.Control
        Me.rtb_MoreInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtb_MoreInfo.Location = New System.Drawing.Point(12, 116)
        Me.rtb_MoreInfo.Name = "rtb_MoreInfo"
        Me.rtb_MoreInfo.ReadOnly = True
        Me.rtb_MoreInfo.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.rtb_MoreInfo.Size = New System.Drawing.Size(410, 80)
        Me.rtb_MoreInfo.TabIndex = 4
        Me.rtb_MoreInfo.TabStop = False
        Me.rtb_MoreInfo.Text = ""
        '
        'tb_Details
        '
        Me.tb_Details.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_Details.Location = New System.Drawing.Point(12, 239)
        Me.tb_Details.Multiline = True
        Me.tb_Details.Name = "tb_Details"
        Me.tb_Details.ReadOnly = True
        Me.tb_Details.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tb_Details.Size = New System.Drawing.Size(410, 200)
        Me.tb_Details.TabIndex = 7
        Me.tb_Details.Visible = False
        Me.tb_Details.WordWrap = False
        '
        'bt_Details
        '
        Me.bt_Details.Location = New System.Drawing.Point(12, 206)
        Me.bt_Details.Name = "bt_Details"
        Me.bt_Details.Size = New System.Drawing.Size(90, 25)
        Me.bt_Details.TabIndex = 6
        Me.bt_Details.Text = "Details >>"
        Me.bt_Details.UseVisualStyleBackColor = True
        Me.bt_Details.Visible = False
        '
        'bt_Ok
        '
        Me.bt_Ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bt_Ok.Location = New System.Drawing.Point(332, 206)
        Me.bt_Ok.Name = "bt_Ok"
        Me.bt_Ok.Size = New System.Drawing.Size(90, 25)
        Me.bt_Ok.TabIndex = 5
        Me.bt_Ok.Text = "OK"
        Me.bt_Ok.UseVisualStyleBackColor = True
        '
        'frm_AboutBox
        '
        Me.AcceptButton = Me.bt_Ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_Ok
        Me.ClientSize = New System.Drawing.Size(434, 241)
        Me.Controls.Add(Me.lb_Titel)
        Me.Controls.Add(Me.lb_Beschreibung)
        Me.Controls.Add(Me.lb_Version)
        Me.Controls.Add(Me.lb_Copyright)
        Me.Controls.Add(Me.rtb_MoreInfo)
        Me.Controls.Add(Me.bt_Ok)
        Me.Controls.Add(Me.bt_Details)
        Me.Controls.Add(Me.tb_Details)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_AboutBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Info über ..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lb_Titel As System.Windows.Forms.Label
    Friend WithEvents lb_Beschreibung As System.Windows.Forms.Label
    Friend WithEvents lb_Version As System.Windows.Forms.Label
    Friend WithEvents lb_Copyright As System.Windows.Forms.Label
    Friend WithEvents rtb_MoreInfo As System.Windows.Forms.RichTextBox
    Friend WithEvents tb_Details As System.Windows.Forms.TextBox
    Friend WithEvents bt_Details As System.Windows.Forms.Button
    Friend WithEvents bt_Ok As System.Windows.Forms.Button

End Class
