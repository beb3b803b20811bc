Public Class frmFirstSetting
    ''' <summary>
    ''' Index of the row selected in the owner's lvExtSetting; it is set only in Load when the form
    ''' opens in copy mode.
    ''' </summary>
    Public number As Integer '選択されている項目

    Private Sub txtAppPath_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtAppPath.DragEnter
        ' Only file drops are accepted, shown as a copy; any other drag is refused, so
        ' txtAppPath_DragDrop runs only with file data.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim SetName As String '一つ分の設定を格納してみる
        Dim Groupe As String

        ' Extension and group are required; if either is empty, the click does nothing and the
        ' dialog stays open.
        If txtExtention.Text = "" Or cbGroup.Text = "" Then
            Exit Sub
        End If

        '同じものが設定されていないかのチェック
        Dim DupeLoop As Integer
        ' The owner must be a frmSetting, or DirectCast throws; every row of its lvAllSetting is
        ' checked before anything is added.
        For DupeLoop = 0 To DirectCast(Me.Owner, frmSetting).lvAllSetting.Items.Count - 1
            ' A duplicate is the same lowercased extension in the same group (subitem 5). For
            ' example, "MP4" in "_標準" clashes with a row holding "mp4" and "_標準", while the same
            ' extension in another group is allowed.
            If txtExtention.Text.ToLower = DirectCast(Me.Owner, frmSetting).lvAllSetting.Items(DupeLoop).SubItems(0).Text And cbGroup.Text = DirectCast(Me.Owner, frmSetting).lvAllSetting.Items(DupeLoop).SubItems(5).Text Then
                Dim DupeDialogBox As New DoubleDialog
                DupeDialogBox.ShowDialog(Me)
                DupeDialogBox.Dispose()
                Exit Sub
            End If
        Next DupeLoop

        ' The record is six fields, each followed by "||". Blank optional fields get defaults that
        ' are also written back into their controls, so an empty path gives
        ' "mp4||CPU低負荷||||%file_path%||Commandをそのまま実行||_標準||".
        SetName = txtExtention.Text.ToLower & "||" '"拡張子||"
        If cbComplete.Text = "" Then
            cbComplete.Text = "CPU低負荷"
        End If
        SetName = SetName & cbComplete.Text & "||" '"拡張子||完了条件||"
        If txtAppPath.Text = "" Then
            txtAppPath.Text = ""
        End If
        SetName = SetName & txtAppPath.Text & "||" '"拡張子||完了条件||ソフトパス||"
        If txtCommand.Text = "" Then
            txtCommand.Text = "%file_path%"
        End If
        SetName = SetName & txtCommand.Text & "||" '"拡張子||完了条件||ソフトパス||コマンド"
        If cbCmdProcess.Text = "" Then
            cbCmdProcess.Text = "Commandをそのまま実行"
        End If
        SetName = SetName & cbCmdProcess.Text & "||" '"拡張子||完了条件||ソフトパス||コマンド||コマンド処理方法"
        If cbGroup.Text = "" Then
            cbGroup.Text = "_標準"
        End If
        SetName = SetName & cbGroup.Text & "||" '"拡張子||完了条件||ソフトパス||コマンド||コマンド処理方法||グループ"

        ' GetGroupList is called after the record is added so that GroupList includes a group
        ' typed here for the first time.
        frmMain.AddAllSetting(SetName)

        frmMain.GetGroupList() 'とりあえず更新して(新しいグループがあるかもしれないので)

        ' Both group combos are cleared and refilled from GroupList, so their current texts are
        ' saved first and put back afterwards.
        Groupe = DirectCast(Me.Owner, frmSetting).cbGroup.Text 'いま選択されてるグループを記録しておく
        Dim Groupe2 As String
        Groupe2 = frmMain.cbMainGroup.Text
        Dim loop2 As Integer
        DirectCast(Me.Owner, frmSetting).cbGroup.Items.Clear() '一旦クリア
        frmMain.cbMainGroup.Items.Clear()
        For loop2 = 0 To frmMain.GroupList.Count - 1
            DirectCast(Me.Owner, frmSetting).cbGroup.Items.Add(frmMain.GroupList.Item(loop2)) 'グループを追加する
            frmMain.cbMainGroup.Items.Add(frmMain.GroupList.Item(loop2))
        Next
        DirectCast(Me.Owner, frmSetting).cbGroup.Text = Groupe '元のに戻しておく
        frmMain.cbMainGroup.Text = Groupe2

        '閉じる
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtAppPath_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtAppPath.DragDrop
        'アプリパスに転送
        Dim s() As String
        ' With FileDrop the data is an array of paths; only the first dropped path is used.
        s = e.Data.GetData(DataFormats.FileDrop)
        txtAppPath.Text = s(0)
    End Sub

    Private Sub frmFirstSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim loop1 As Integer

        ' The group choices come from frmMain.GroupList. In copy mode the fields are filled from
        ' the selected row in the same subitem order as the record built in OK_Button_Click. A
        ' selected row must exist when CopyFlag is True, or SelectedItems(0) throws.
        With DirectCast(Me.Owner, frmSetting)
            '順番選べるように
            For loop1 = 0 To frmMain.GroupList.Count - 1
                cbGroup.Items.Add(frmMain.GroupList.Item(loop1))
            Next
            '現在選択されているのをコピーするなら
            If .CopyFlag = True Then
                '選択ナンバーの記録
                number = .lvExtSetting.SelectedItems(0).Index
                '値をコピーしておこう
                Dim Extention As String = .lvExtSetting.SelectedItems(0).SubItems(0).Text
                Dim Complete As String = .lvExtSetting.SelectedItems(0).SubItems(1).Text
                Dim AppPath As String = .lvExtSetting.SelectedItems(0).SubItems(2).Text
                Dim Command As String = .lvExtSetting.SelectedItems(0).SubItems(3).Text
                Dim CmdProcess As String = .lvExtSetting.SelectedItems(0).SubItems(4).Text
                Dim Group As String = .lvExtSetting.SelectedItems(0).SubItems(5).Text
                '入力してやるわ
                txtExtention.Text = Extention
                cbComplete.Text = Complete
                txtAppPath.Text = AppPath
                txtCommand.Text = Command
                cbCmdProcess.Text = CmdProcess
                cbGroup.Text = Group
            End If
        End With
    End Sub
End Class
