''' <summary>
''' Edits one row of the owner form's extension list in a dialog. On load it copies the selected
''' row's cells into the controls. OK writes them back to that row and to the matching row of the
''' owner's full list. The Owner must be a frmSetting with a row selected in lvExtSetting, both when
''' the dialog loads and when OK is clicked. The application path box also accepts a dropped file.
''' </summary>
Public Class frmSettingEdit
    ''' <summary>
    ''' Set on load to the index of the row being edited.
    ''' </summary>
    Public number As Integer
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim f As frmSetting = Me.Owner
        f.lvExtSetting.SelectedItems(0).SubItems(1).Text = Me.cbComplete.Text
        f.lvExtSetting.SelectedItems(0).SubItems(2).Text = Me.txtAppPath.Text
        f.lvExtSetting.SelectedItems(0).SubItems(3).Text = Me.txtCommand.Text
        f.lvExtSetting.SelectedItems(0).SubItems(4).Text = Me.cbCmdProcess.Text
        'AllSetting
        Dim n As Integer
        ' Linear scan that stops at the first match; if no row matches, lvAllSetting is left
        ' unchanged.
        For n = 0 To f.lvAllSetting.Items.Count() - 1
            ' A row matches only when both column 0 (extension) and column 5 agree, so the same
            ' extension can appear in several rows.
            If f.lvExtSetting.SelectedItems(0).SubItems(0).Text = f.lvAllSetting.Items(n).SubItems(0).Text And f.lvExtSetting.SelectedItems(0).SubItems(5).Text = f.lvAllSetting.Items(n).SubItems(5).Text Then
                f.lvAllSetting.Items(n).SubItems(1).Text = Me.cbComplete.Text
                f.lvAllSetting.Items(n).SubItems(2).Text = Me.txtAppPath.Text
                f.lvAllSetting.Items(n).SubItems(3).Text = Me.txtCommand.Text
                f.lvAllSetting.Items(n).SubItems(4).Text = Me.cbCmdProcess.Text
                Exit For
            End If
        Next
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSettingEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim f As frmSetting = Me.Owner
        ' SelectedItems(0) throws if nothing is selected.
        Me.number = f.lvExtSetting.SelectedItems(0).Index
        Dim Extention As String = f.lvExtSetting.SelectedItems(0).SubItems(0).Text
        Dim Complete As String = f.lvExtSetting.SelectedItems(0).SubItems(1).Text
        Dim Application As String = f.lvExtSetting.SelectedItems(0).SubItems(2).Text
        Dim Command As String = f.lvExtSetting.SelectedItems(0).SubItems(3).Text
        Dim CmdProcess As String = f.lvExtSetting.SelectedItems(0).SubItems(4).Text
        Me.lblExtention.Text = "拡張子   " & Extention
        Me.cbComplete.Text = Complete
        Me.txtAppPath.Text = Application
        Me.txtCommand.Text = Command
        Me.cbCmdProcess.Text = CmdProcess

    End Sub

    Private Sub txtAppPath_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtAppPath.DragDrop
        ' When several files are dropped, only the first path is kept.
        Dim path() As String = e.Data.GetData(DataFormats.FileDrop)
        txtAppPath.Text = path(0)
    End Sub

    Private Sub txtAppPath_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtAppPath.DragEnter
        ' Only file drops get the Copy effect, so DragDrop fires only with a file list.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
End Class
