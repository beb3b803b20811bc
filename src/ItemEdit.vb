''' <summary>
''' Edits the row currently selected in frmMain's lvFileList through a dialog. Load copies the row's
''' text and its five subitems into the form's controls, OK writes them back in the same column
''' order, and Cancel leaves the row untouched. Both Load and OK read SelectedItems(0), so a row
''' must be selected before the form opens. ExecCondition carries the row's original status from
''' Load to OK.
''' </summary>
Public Class ItemEdit

    ' Public Varaiables
    Public ExecCondition As String

    ' Form Events
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        ' If the status combo is left empty, the status captured at load is kept, so the row's
        ' first column is never blanked.
        If cmbExecCondition.Text = "" Then
            frmMain.lvFileList.SelectedItems(0).Text = ExecCondition
        Else
            frmMain.lvFileList.SelectedItems(0).Text = cmbExecCondition.Text
            ' Choosing the 実行待ち status also resets the row's background to white; any other choice
            ' leaves its color unchanged.
            If cmbExecCondition.Text = "実行待ち" Then
                frmMain.lvFileList.SelectedItems(0).BackColor = Color.White
            End If
        End If
        ' Subitem indexes 1 to 5 must match the ones Load reads, or the values land in the wrong
        ' columns.
        frmMain.lvFileList.SelectedItems(0).SubItems(1).Text = cmbCompleteCondition.Text
        frmMain.lvFileList.SelectedItems(0).SubItems(2).Text = txtCommand.Text
        frmMain.lvFileList.SelectedItems(0).SubItems(3).Text = txtPath.Text
        frmMain.lvFileList.SelectedItems(0).SubItems(4).Text = txtAppPath.Text
        frmMain.lvFileList.SelectedItems(0).SubItems(5).Text = cbCmdProcess.Text
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub ItemEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim AppPath As String
        Dim CmdProcess As String
        Dim Command As String
        Dim Path As String
        Dim CompleteCondition As String

        ' The status is kept in the field so OK can restore it if the combo is cleared.
        ExecCondition = frmMain.lvFileList.SelectedItems(0).Text
        CompleteCondition = frmMain.lvFileList.SelectedItems(0).SubItems(1).Text
        Command = frmMain.lvFileList.SelectedItems(0).SubItems(2).Text
        Path = frmMain.lvFileList.SelectedItems(0).SubItems(3).Text
        AppPath = frmMain.lvFileList.SelectedItems(0).SubItems(4).Text
        CmdProcess = frmMain.lvFileList.SelectedItems(0).SubItems(5).Text

        cmbExecCondition.Text = ExecCondition
        cmbCompleteCondition.Text = CompleteCondition
        txtCommand.Text = Command
        txtPath.Text = Path
        txtAppPath.Text = AppPath
        cbCmdProcess.Text = CmdProcess


    End Sub
End Class
