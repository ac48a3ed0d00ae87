Imports System.IO
Imports System.Xml

Namespace myLib
''' <summary>
''' Modal editor of a configuration XML file. The file is read into one DataSet, as xmlEditHelper
''' and myCfgCls do; the list shows its tables and the grid the rows of the chosen one. "Speichern"
''' writes the whole DataSet back with its schema.
''' </summary>
Public Class xmlEditForm

#Region "Var"
    Private ReadOnly _datSet As New DataSet
#End Region

#Region "Properties"
    ''' <summary>
    ''' The file to edit. Empty: the configuration file of the program, found as myCfgCls finds it.
    ''' </summary>
    Public Property Filename As String = ""

    ''' <summary>
    ''' Only the tables whose names start with this text are listed (case does not matter); empty
    ''' lists every table.
    ''' </summary>
    Public Property Tabelle As String = ""
#End Region

    Private Sub xmlEditForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If String.IsNullOrEmpty(Filename) Then Filename = CfgDateiSuchen()

        If Not File.Exists(Filename) Then
            MessageBox.Show("Config XML File nicht gefunden ! " & vbCrLf & vbCrLf & Filename, "Speedup", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        ' The reader is closed right after loading, so the file can be written again.
        Dim xmlFile As XmlReader = XmlReader.Create(Filename, New XmlReaderSettings())
        _datSet.ReadXml(xmlFile)
        xmlFile.Close()
        ' Loaded rows count as unchanged, so HasChanges only reports edits made here.
        _datSet.AcceptChanges()

        ToolStripStatusLabel1.Text = Filename

        Dim cFilter As String = If(Tabelle, "").ToUpper
        lb_Tabellen.Items.Clear()
        For Each dt As DataTable In _datSet.Tables
            If dt.TableName.ToUpper.StartsWith(cFilter) Then
                lb_Tabellen.Items.Add(dt.TableName)
            End If
        Next
        If lb_Tabellen.Items.Count > 0 Then lb_Tabellen.SelectedIndex = 0
    End Sub

    Private Sub lb_Tabellen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lb_Tabellen.SelectedIndexChanged
        If lb_Tabellen.SelectedIndex < 0 Then Exit Sub
        dg_Tabelle.EndEdit()
        dg_Tabelle.DataSource = _datSet.Tables(lb_Tabellen.SelectedItem.ToString)
    End Sub

    Private Sub bt_Speichern_Click(sender As Object, e As EventArgs) Handles bt_Speichern.Click
        Speichern()
    End Sub

    Private Sub bt_Schliessen_Click(sender As Object, e As EventArgs) Handles bt_Schliessen.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unsaved edits are offered for saving; Cancel keeps the editor open.
    ''' </summary>
    Private Sub xmlEditForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        EditBeenden()
        If Not _datSet.HasChanges Then Exit Sub

        Select Case MessageBox.Show("Änderungen speichern ?", "Speedup", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case DialogResult.Yes
                If Not Speichern() Then e.Cancel = True
            Case DialogResult.Cancel
                e.Cancel = True
        End Select
    End Sub

#Region "Helper"
    ''' <summary>
    ''' Writes the DataSet with its schema, so column types and empty tables survive a reload.
    ''' False when the file is write-protected.
    ''' </summary>
    Private Function Speichern() As Boolean
        EditBeenden()

        Dim myFileInfo As New FileInfo(Filename)
        If myFileInfo.IsReadOnly Then
            MessageBox.Show("Config File schreibgeschützt ! " & vbCrLf & vbCrLf & Filename, "Speedup", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        _datSet.WriteXml(Filename, XmlWriteMode.WriteSchema)
        _datSet.AcceptChanges()
        Return True
    End Function

    ''' <summary>
    ''' Takes over the cell and row being edited in the grid.
    ''' </summary>
    Private Sub EditBeenden()
        dg_Tabelle.EndEdit()
        If dg_Tabelle.DataSource IsNot Nothing Then
            BindingContext(dg_Tabelle.DataSource).EndCurrentEdit()
        End If
    End Sub

    ''' <summary>
    ''' The configuration file beside the program (".SpeedUpCfg" in place of ".exe"/".dll"), else
    ''' the one stored in the registry, as myCfgCls looks for it.
    ''' </summary>
    Private Shared Function CfgDateiSuchen() As String
        Dim cDatei As String = Application.ExecutablePath
        cDatei = cDatei.ToLower.Replace(".exe", ".SpeedUpCfg")
        cDatei = cDatei.ToLower.Replace(".dll", ".SpeedUpCfg")
        If Not File.Exists(cDatei) Then
            cDatei = MyTools.UserValueLoad(myCfgCls.RegKeyName, "")
        End If
        Return cDatei
    End Function
#End Region

End Class
End Namespace
