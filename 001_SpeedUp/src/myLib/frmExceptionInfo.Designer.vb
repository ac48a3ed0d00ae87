Namespace myLib
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExceptionInfo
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
        Me.pb_Symbol = New System.Windows.Forms.PictureBox()
        Me.lb_Titel = New System.Windows.Forms.Label()
        Me.lb_Meldung = New System.Windows.Forms.Label()
        Me.tb_Details = New System.Windows.Forms.TextBox()
        Me.cb_Neustart = New System.Windows.Forms.CheckBox()
        Me.bt_Debug = New System.Windows.Forms.Button()
        Me.bt_Weiter = New System.Windows.Forms.Button()
        Me.bt_Abbrechen = New System.Windows.Forms.Button()
        CType(Me.pb_Symbol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pb_Symbol
        '
        Me.pb_Symbol.Location = New System.Drawing.Point(12, 12)
        Me.pb_Symbol.Name = "pb_Symbol"
        Me.pb_Symbol.Size = New System.Drawing.Size(32, 32)
        Me.pb_Symbol.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pb_Symbol.TabIndex = 0
        Me.pb_Symbol.TabStop = False
        '
        'lb_Titel
        '
        Me.lb_Titel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_Titel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_Titel.Location = New System.Drawing.Point(56, 12)
        Me.lb_Titel.Name = "lb_Titel"
        Me.lb_Titel.Size = New System.Drawing.Size(492, 20)
        Me.lb_Titel.TabIndex = 1
        Me.lb_Titel.Text = "Es ist ein Fehler aufgetreten !"
        '
        'lb_Meldung
        '
        Me.lb_Meldung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_Meldung.Location = New System.Drawing.Point(56, 36)
        Me.lb_Meldung.Name = "lb_Meldung"
        Me.lb_Meldung.Size = New System.Drawing.Size(492, 48)
        Me.lb_Meldung.TabIndex = 2
        Me.lb_Meldung.Text = "Meldung"
        '
        'tb_Details
        '
        Me.tb_Details.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_Details.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_Details.Location = New System.Drawing.Point(12, 92)
        Me.tb_Details.Multiline = True
        Me.tb_Details.Name = "tb_Details"
        Me.tb_Details.ReadOnly = True
        Me.tb_Details.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tb_Details.Size = New System.Drawing.Size(536, 240)
        Me.tb_Details.TabIndex = 3
        Me.tb_Details.WordWrap = False
        '
        'cb_Neustart
        '
        Me.cb_Neustart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cb_Neustart.AutoSize = True
        Me.cb_Neustart.Location = New System.Drawing.Point(12, 345)
        Me.cb_Neustart.Name = "cb_Neustart"
        Me.cb_Neustart.Size = New System.Drawing.Size(136, 17)
        Me.cb_Neustart.TabIndex = 4
        Me.cb_Neustart.Text = "Anwendung neu starten"
        Me.cb_Neustart.UseVisualStyleBackColor = True
        Me.cb_Neustart.Visible = False
        '
        'bt_Debug
        '
        Me.bt_Debug.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Debug.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.bt_Debug.Location = New System.Drawing.Point(296, 341)
        Me.bt_Debug.Name = "bt_Debug"
        Me.bt_Debug.Size = New System.Drawing.Size(80, 23)
        Me.bt_Debug.TabIndex = 7
        Me.bt_Debug.Text = "Debug"
        Me.bt_Debug.UseVisualStyleBackColor = True
        Me.bt_Debug.Visible = False
        '
        'bt_Weiter
        '
        Me.bt_Weiter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Weiter.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bt_Weiter.Location = New System.Drawing.Point(382, 341)
        Me.bt_Weiter.Name = "bt_Weiter"
        Me.bt_Weiter.Size = New System.Drawing.Size(80, 23)
        Me.bt_Weiter.TabIndex = 5
        Me.bt_Weiter.Text = "Weiter"
        Me.bt_Weiter.UseVisualStyleBackColor = True
        '
        'bt_Abbrechen
        '
        Me.bt_Abbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Abbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_Abbrechen.Location = New System.Drawing.Point(468, 341)
        Me.bt_Abbrechen.Name = "bt_Abbrechen"
        Me.bt_Abbrechen.Size = New System.Drawing.Size(80, 23)
        Me.bt_Abbrechen.TabIndex = 6
        Me.bt_Abbrechen.Text = "Abbrechen"
        Me.bt_Abbrechen.UseVisualStyleBackColor = True
        '
        'frmExceptionInfo
        '
        Me.AcceptButton = Me.bt_Weiter
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_Abbrechen
        Me.ClientSize = New System.Drawing.Size(560, 376)
        Me.Controls.Add(Me.bt_Abbrechen)
        Me.Controls.Add(Me.bt_Weiter)
        Me.Controls.Add(Me.bt_Debug)
        Me.Controls.Add(Me.cb_Neustart)
        Me.Controls.Add(Me.tb_Details)
        Me.Controls.Add(Me.lb_Meldung)
        Me.Controls.Add(Me.lb_Titel)
        Me.Controls.Add(Me.pb_Symbol)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 300)
        Me.Name = "frmExceptionInfo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SpeedUp Fehler ..."
        CType(Me.pb_Symbol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pb_Symbol As System.Windows.Forms.PictureBox
    Friend WithEvents lb_Titel As System.Windows.Forms.Label
    Friend WithEvents lb_Meldung As System.Windows.Forms.Label
    Friend WithEvents tb_Details As System.Windows.Forms.TextBox
    Friend WithEvents cb_Neustart As System.Windows.Forms.CheckBox
    Friend WithEvents bt_Debug As System.Windows.Forms.Button
    Friend WithEvents bt_Weiter As System.Windows.Forms.Button
    Friend WithEvents bt_Abbrechen As System.Windows.Forms.Button
End Class
End Namespace
