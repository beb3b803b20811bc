''' <summary>
''' Collects one entry and, on OK, appends it as a row to the main form's lvFileList, with the
''' execution condition as the row text and five more values as subitems; Cancel closes without
''' changing the list.
''' </summary>
Public Class AddPID

    '外部公開変数
    Public ExecCondition As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        frmMain.lvFileList.Items.Add(cmbExecCondition.Text)
        ' Count - 1 addresses the row added just above; each SubItems.Add call fills the next
        ' column, so this order sets the column layout.
        frmMain.lvFileList.Items(frmMain.lvFileList.Items.Count - 1).SubItems.Add(cmbCompleteCondition.Text)
        frmMain.lvFileList.Items(frmMain.lvFileList.Items.Count - 1).SubItems.Add(txtCommand.Text)
        frmMain.lvFileList.Items(frmMain.lvFileList.Items.Count - 1).SubItems.Add(txtPath.Text)
        frmMain.lvFileList.Items(frmMain.lvFileList.Items.Count - 1).SubItems.Add(txtAppPath.Text)
        frmMain.lvFileList.Items(frmMain.lvFileList.Items.Count - 1).SubItems.Add(cbCmdProcess.Text)
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '※フォームのLoadイベント
    Private Sub AddPID_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初期値の設定
        cmbExecCondition.Text = "実行待ち"
        ' These presets are copied into the list as they are if the user changes nothing.
        cmbCompleteCondition.Text = "CPU低負荷"
        cbCmdProcess.Text = "プロセスIDとして処理する"
    End Sub
End Class
