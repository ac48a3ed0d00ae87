<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Select_Bom
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Select_Bom))
        Me.dgdBom = New System.Windows.Forms.DataGridView()
        Me.bt_Druck = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.bt_Abbrechen = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cb_MitDeckBlatt = New System.Windows.Forms.CheckBox()
        CType(Me.dgdBom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgdBom
        '
        Me.dgdBom.AllowUserToAddRows = False
        Me.dgdBom.AllowUserToDeleteRows = False
        Me.dgdBom.AllowUserToOrderColumns = True
        Me.dgdBom.AllowUserToResizeRows = False
        Me.dgdBom.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgdBom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgdBom.Location = New System.Drawing.Point(0, 0)
        Me.dgdBom.MultiSelect = False
        Me.dgdBom.Name = "dgdBom"
        Me.dgdBom.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgdBom.Size = New System.Drawing.Size(631, 403)
        Me.dgdBom.TabIndex = 0
        '
        'bt_Druck
        '
        Me.bt_Druck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bt_Druck.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bt_Druck.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.bt_Druck.ImageIndex = 4
        Me.bt_Druck.ImageList = Me.ImageList
        Me.bt_Druck.Location = New System.Drawing.Point(12, 29)
        Me.bt_Druck.Name = "bt_Druck"
        Me.bt_Druck.Size = New System.Drawing.Size(90, 25)
        Me.bt_Druck.TabIndex = 2
        Me.bt_Druck.Text = "Ok"
        Me.bt_Druck.UseVisualStyleBackColor = True
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "arrow-left.ico")
        Me.ImageList.Images.SetKeyName(1, "arrow-right.ico")
        Me.ImageList.Images.SetKeyName(2, "db.ico")
        Me.ImageList.Images.SetKeyName(3, "dialog-cancel-3.ico")
        Me.ImageList.Images.SetKeyName(4, "dialog-ok-3.ico")
        Me.ImageList.Images.SetKeyName(5, "document-print.ico")
        Me.ImageList.Images.SetKeyName(6, "list-add-4.ico")
        Me.ImageList.Images.SetKeyName(7, "list-remove-4.ico")
        '
        'bt_Abbrechen
        '
        Me.bt_Abbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Abbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_Abbrechen.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.bt_Abbrechen.ImageIndex = 3
        Me.bt_Abbrechen.ImageList = Me.ImageList
        Me.bt_Abbrechen.Location = New System.Drawing.Point(537, 433)
        Me.bt_Abbrechen.Name = "bt_Abbrechen"
        Me.bt_Abbrechen.Size = New System.Drawing.Size(90, 25)
        Me.bt_Abbrechen.TabIndex = 3
        Me.bt_Abbrechen.Text = "Abbrechen"
        Me.bt_Abbrechen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_Abbrechen.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 461)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(631, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(113, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cb_MitDeckBlatt)
        Me.Panel1.Controls.Add(Me.bt_Druck)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 403)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(631, 58)
        Me.Panel1.TabIndex = 5
        '
        'cb_MitDeckBlatt
        '
        Me.cb_MitDeckBlatt.AutoSize = True
        Me.cb_MitDeckBlatt.Location = New System.Drawing.Point(12, 6)
        Me.cb_MitDeckBlatt.Name = "cb_MitDeckBlatt"
        Me.cb_MitDeckBlatt.Size = New System.Drawing.Size(130, 17)
        Me.cb_MitDeckBlatt.TabIndex = 1
        Me.cb_MitDeckBlatt.Text = "Deckblatt mit drucken"
        Me.cb_MitDeckBlatt.UseVisualStyleBackColor = True
        '
        'frm_Select_Bom
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_Abbrechen
        Me.ClientSize = New System.Drawing.Size(631, 483)
        Me.Controls.Add(Me.bt_Abbrechen)
        Me.Controls.Add(Me.dgdBom)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_Select_Bom"
        Me.Text = "Auswahl drucken ...."
        CType(Me.dgdBom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgdBom As System.Windows.Forms.DataGridView
    Friend WithEvents bt_Druck As System.Windows.Forms.Button
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents bt_Abbrechen As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cb_MitDeckBlatt As System.Windows.Forms.CheckBox
End Class
