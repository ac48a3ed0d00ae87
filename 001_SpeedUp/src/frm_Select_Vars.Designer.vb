<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Select_Vars
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Select_Vars))
        Me.lb_Label01 = New System.Windows.Forms.Label()
        Me.tb_Value01 = New System.Windows.Forms.TextBox()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.bt_Esc = New System.Windows.Forms.Button()
        Me.bt_Ok = New System.Windows.Forms.Button()
        Me.tb_Value02 = New System.Windows.Forms.TextBox()
        Me.lb_Label02 = New System.Windows.Forms.Label()
        Me.tb_Value03 = New System.Windows.Forms.TextBox()
        Me.lb_Label03 = New System.Windows.Forms.Label()
        Me.tb_Value04 = New System.Windows.Forms.TextBox()
        Me.lb_Label04 = New System.Windows.Forms.Label()
        Me.tb_Value05 = New System.Windows.Forms.TextBox()
        Me.lb_Label05 = New System.Windows.Forms.Label()
        Me.tb_Value06 = New System.Windows.Forms.TextBox()
        Me.lb_Label06 = New System.Windows.Forms.Label()
        Me.tb_Value07 = New System.Windows.Forms.TextBox()
        Me.lb_Label07 = New System.Windows.Forms.Label()
        Me.tb_Value08 = New System.Windows.Forms.TextBox()
        Me.lb_Label08 = New System.Windows.Forms.Label()
        Me.tb_Value09 = New System.Windows.Forms.TextBox()
        Me.lb_Label09 = New System.Windows.Forms.Label()
        Me.tb_Value10 = New System.Windows.Forms.TextBox()
        Me.lb_Label10 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lb_Label01
        '
        Me.lb_Label01.Location = New System.Drawing.Point(12, 15)
        Me.lb_Label01.Name = "lb_Label01"
        Me.lb_Label01.Size = New System.Drawing.Size(120, 13)
        Me.lb_Label01.TabIndex = 0
        Me.lb_Label01.Text = "Value01"
        Me.lb_Label01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_Value01
        '
        Me.tb_Value01.Location = New System.Drawing.Point(142, 12)
        Me.tb_Value01.Name = "tb_Value01"
        Me.tb_Value01.Size = New System.Drawing.Size(163, 20)
        Me.tb_Value01.TabIndex = 1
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
        'bt_Esc
        '
        Me.bt_Esc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Esc.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_Esc.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.bt_Esc.ImageIndex = 3
        Me.bt_Esc.ImageList = Me.ImageList
        Me.bt_Esc.Location = New System.Drawing.Point(214, 273)
        Me.bt_Esc.Name = "bt_Esc"
        Me.bt_Esc.Size = New System.Drawing.Size(90, 25)
        Me.bt_Esc.TabIndex = 12
        Me.bt_Esc.Text = "Abbrechen"
        Me.bt_Esc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_Esc.UseVisualStyleBackColor = True
        '
        'bt_Ok
        '
        Me.bt_Ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bt_Ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bt_Ok.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.bt_Ok.ImageIndex = 4
        Me.bt_Ok.ImageList = Me.ImageList
        Me.bt_Ok.Location = New System.Drawing.Point(10, 273)
        Me.bt_Ok.Name = "bt_Ok"
        Me.bt_Ok.Size = New System.Drawing.Size(90, 25)
        Me.bt_Ok.TabIndex = 11
        Me.bt_Ok.Text = "Ok"
        Me.bt_Ok.UseVisualStyleBackColor = True
        '
        'tb_Value02
        '
        Me.tb_Value02.Location = New System.Drawing.Point(142, 38)
        Me.tb_Value02.Name = "tb_Value02"
        Me.tb_Value02.Size = New System.Drawing.Size(163, 20)
        Me.tb_Value02.TabIndex = 2
        '
        'lb_Label02
        '
        Me.lb_Label02.Location = New System.Drawing.Point(12, 41)
        Me.lb_Label02.Name = "lb_Label02"
        Me.lb_Label02.Size = New System.Drawing.Size(120, 13)
        Me.lb_Label02.TabIndex = 10
        Me.lb_Label02.Text = "Value02"
        Me.lb_Label02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_Value03
        '
        Me.tb_Value03.Location = New System.Drawing.Point(142, 64)
        Me.tb_Value03.Name = "tb_Value03"
        Me.tb_Value03.Size = New System.Drawing.Size(163, 20)
        Me.tb_Value03.TabIndex = 3
        '
        'lb_Label03
        '
        Me.lb_Label03.Location = New System.Drawing.Point(12, 67)
        Me.lb_Label03.Name = "lb_Label03"
        Me.lb_Label03.Size = New System.Drawing.Size(120, 13)
        Me.lb_Label03.TabIndex = 12
        Me.lb_Label03.Text = "Value03"
        Me.lb_Label03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_Value04
        '
        Me.tb_Value04.Location = New System.Drawing.Point(142, 90)
        Me.tb_Value04.Name = "tb_Value04"
        Me.tb_Value04.Size = New System.Drawing.Size(163, 20)
        Me.tb_Value04.TabIndex = 4
        '
        'lb_Label04
        '
        Me.lb_Label04.Location = New System.Drawing.Point(12, 93)
        Me.lb_Label04.Name = "lb_Label04"
        Me.lb_Label04.Size = New System.Drawing.Size(120, 13)
        Me.lb_Label04.TabIndex = 14
        Me.lb_Label04.Text = "Value04"
        Me.lb_Label04.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_Value05
        '
        Me.tb_Value05.Location = New System.Drawing.Point(142, 116)
        Me.tb_Value05.Name = "tb_Value05"
        Me.tb_Value05.Size = New System.Drawing.Size(163, 20)
        Me.tb_Value05.TabIndex = 5
        '
        'lb_Label05
        '
        Me.lb_Label05.Location = New System.Drawing.Point(12, 119)
        Me.lb_Label05.Name = "lb_Label05"
        Me.lb_Label05.Size = New System.Drawing.Size(120, 13)
        Me.lb_Label05.TabIndex = 16
        Me.lb_Label05.Text = "Value05"
        Me.lb_Label05.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_Value06
        '
        Me.tb_Value06.Location = New System.Drawing.Point(142, 142)
        Me.tb_Value06.Name = "tb_Value06"
        Me.tb_Value06.Size = New System.Drawing.Size(163, 20)
        Me.tb_Value06.TabIndex = 6
        '
        'lb_Label06
        '
        Me.lb_Label06.Location = New System.Drawing.Point(12, 145)
        Me.lb_Label06.Name = "lb_Label06"
        Me.lb_Label06.Size = New System.Drawing.Size(120, 13)
        Me.lb_Label06.TabIndex = 18
        Me.lb_Label06.Text = "Value06"
        Me.lb_Label06.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_Value07
        '
        Me.tb_Value07.Location = New System.Drawing.Point(142, 168)
        Me.tb_Value07.Name = "tb_Value07"
        Me.tb_Value07.Size = New System.Drawing.Size(163, 20)
        Me.tb_Value07.TabIndex = 7
        '
        'lb_Label07
        '
        Me.lb_Label07.Location = New System.Drawing.Point(12, 171)
        Me.lb_Label07.Name = "lb_Label07"
        Me.lb_Label07.Size = New System.Drawing.Size(120, 13)
        Me.lb_Label07.TabIndex = 20
        Me.lb_Label07.Text = "Value07"
        Me.lb_Label07.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_Value08
        '
        Me.tb_Value08.Location = New System.Drawing.Point(142, 194)
        Me.tb_Value08.Name = "tb_Value08"
        Me.tb_Value08.Size = New System.Drawing.Size(163, 20)
        Me.tb_Value08.TabIndex = 8
        '
        'lb_Label08
        '
        Me.lb_Label08.Location = New System.Drawing.Point(12, 197)
        Me.lb_Label08.Name = "lb_Label08"
        Me.lb_Label08.Size = New System.Drawing.Size(120, 13)
        Me.lb_Label08.TabIndex = 22
        Me.lb_Label08.Text = "Value08"
        Me.lb_Label08.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_Value09
        '
        Me.tb_Value09.Location = New System.Drawing.Point(142, 220)
        Me.tb_Value09.Name = "tb_Value09"
        Me.tb_Value09.Size = New System.Drawing.Size(163, 20)
        Me.tb_Value09.TabIndex = 9
        '
        'lb_Label09
        '
        Me.lb_Label09.Location = New System.Drawing.Point(12, 223)
        Me.lb_Label09.Name = "lb_Label09"
        Me.lb_Label09.Size = New System.Drawing.Size(120, 13)
        Me.lb_Label09.TabIndex = 24
        Me.lb_Label09.Text = "Value09"
        Me.lb_Label09.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_Value10
        '
        Me.tb_Value10.Location = New System.Drawing.Point(142, 246)
        Me.tb_Value10.Name = "tb_Value10"
        Me.tb_Value10.Size = New System.Drawing.Size(163, 20)
        Me.tb_Value10.TabIndex = 10
        '
        'lb_Label10
        '
        Me.lb_Label10.Location = New System.Drawing.Point(12, 249)
        Me.lb_Label10.Name = "lb_Label10"
        Me.lb_Label10.Size = New System.Drawing.Size(120, 13)
        Me.lb_Label10.TabIndex = 26
        Me.lb_Label10.Text = "Value10"
        Me.lb_Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_Select_Vars
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_Esc
        Me.ClientSize = New System.Drawing.Size(320, 305)
        Me.Controls.Add(Me.tb_Value10)
        Me.Controls.Add(Me.lb_Label10)
        Me.Controls.Add(Me.tb_Value09)
        Me.Controls.Add(Me.lb_Label09)
        Me.Controls.Add(Me.tb_Value08)
        Me.Controls.Add(Me.lb_Label08)
        Me.Controls.Add(Me.tb_Value07)
        Me.Controls.Add(Me.lb_Label07)
        Me.Controls.Add(Me.tb_Value06)
        Me.Controls.Add(Me.lb_Label06)
        Me.Controls.Add(Me.tb_Value05)
        Me.Controls.Add(Me.lb_Label05)
        Me.Controls.Add(Me.tb_Value04)
        Me.Controls.Add(Me.lb_Label04)
        Me.Controls.Add(Me.tb_Value03)
        Me.Controls.Add(Me.lb_Label03)
        Me.Controls.Add(Me.tb_Value02)
        Me.Controls.Add(Me.lb_Label02)
        Me.Controls.Add(Me.bt_Esc)
        Me.Controls.Add(Me.bt_Ok)
        Me.Controls.Add(Me.tb_Value01)
        Me.Controls.Add(Me.lb_Label01)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Select_Vars"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Benutzer Variablen ..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lb_Label01 As Label
    Friend WithEvents tb_Value01 As TextBox
    Friend WithEvents ImageList As ImageList
    Friend WithEvents bt_Esc As Button
    Friend WithEvents bt_Ok As Button
    Friend WithEvents tb_Value02 As TextBox
    Friend WithEvents lb_Label02 As Label
    Friend WithEvents tb_Value03 As TextBox
    Friend WithEvents lb_Label03 As Label
    Friend WithEvents tb_Value04 As TextBox
    Friend WithEvents lb_Label04 As Label
    Friend WithEvents tb_Value05 As TextBox
    Friend WithEvents lb_Label05 As Label
    Friend WithEvents tb_Value06 As TextBox
    Friend WithEvents lb_Label06 As Label
    Friend WithEvents tb_Value07 As TextBox
    Friend WithEvents lb_Label07 As Label
    Friend WithEvents tb_Value08 As TextBox
    Friend WithEvents lb_Label08 As Label
    Friend WithEvents tb_Value09 As TextBox
    Friend WithEvents lb_Label09 As Label
    Friend WithEvents tb_Value10 As TextBox
    Friend WithEvents lb_Label10 As Label
End Class
