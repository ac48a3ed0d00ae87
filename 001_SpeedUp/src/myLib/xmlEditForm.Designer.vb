Namespace myLib
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xmlEditForm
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
        Me.lb_Tabellen = New System.Windows.Forms.ListBox()
        Me.dg_Tabelle = New System.Windows.Forms.DataGridView()
        Me.bt_Speichern = New System.Windows.Forms.Button()
        Me.bt_Schliessen = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.dg_Tabelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lb_Tabellen
        '
        Me.lb_Tabellen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lb_Tabellen.FormattingEnabled = True
        Me.lb_Tabellen.IntegralHeight = False
        Me.lb_Tabellen.Location = New System.Drawing.Point(8, 8)
        Me.lb_Tabellen.Name = "lb_Tabellen"
        Me.lb_Tabellen.Size = New System.Drawing.Size(200, 400)
        Me.lb_Tabellen.TabIndex = 0
        '
        'dg_Tabelle
        '
        Me.dg_Tabelle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dg_Tabelle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_Tabelle.Location = New System.Drawing.Point(216, 8)
        Me.dg_Tabelle.Name = "dg_Tabelle"
        Me.dg_Tabelle.Size = New System.Drawing.Size(560, 400)
        Me.dg_Tabelle.TabIndex = 1
        '
        'bt_Speichern
        '
        Me.bt_Speichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Speichern.Location = New System.Drawing.Point(580, 416)
        Me.bt_Speichern.Name = "bt_Speichern"
        Me.bt_Speichern.Size = New System.Drawing.Size(94, 25)
        Me.bt_Speichern.TabIndex = 2
        Me.bt_Speichern.Text = "Speichern"
        Me.bt_Speichern.UseVisualStyleBackColor = True
        '
        'bt_Schliessen
        '
        Me.bt_Schliessen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Schliessen.Location = New System.Drawing.Point(682, 416)
        Me.bt_Schliessen.Name = "bt_Schliessen"
        Me.bt_Schliessen.Size = New System.Drawing.Size(94, 25)
        Me.bt_Schliessen.TabIndex = 3
        Me.bt_Schliessen.Text = "Schließen"
        Me.bt_Schliessen.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 449)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(784, 22)
        Me.StatusStrip1.TabIndex = 4
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'xmlEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 471)
        Me.Controls.Add(Me.lb_Tabellen)
        Me.Controls.Add(Me.dg_Tabelle)
        Me.Controls.Add(Me.bt_Speichern)
        Me.Controls.Add(Me.bt_Schliessen)
        Me.Controls.Add(Me.StatusStrip1)
        Me.MinimizeBox = False
        Me.Name = "xmlEditForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Konfiguration bearbeiten"
        CType(Me.dg_Tabelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lb_Tabellen As System.Windows.Forms.ListBox
    Friend WithEvents dg_Tabelle As System.Windows.Forms.DataGridView
    Friend WithEvents bt_Speichern As System.Windows.Forms.Button
    Friend WithEvents bt_Schliessen As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel

End Class
End Namespace
