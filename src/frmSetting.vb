''' <summary>
''' Manages a settings window with two list views: lvExtSetting shows a subset of the rows in
''' lvAllSetting, and frmMain.AddSetting refills it after it is cleared. Adding and copying open
''' frmFirstSetting modally, and editing opens frmSettingEdit modally. Before frmFirstSetting opens,
''' CopyFlag is set to True for a copy and False for an add.
''' </summary>
Public Class frmSetting
    Public CopyFlag As Boolean = False
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Hides the form instead of closing it, so the form instance and its list contents stay
        ' available.
        Me.Visible = False

    End Sub

    ''' <summary>
    ''' Opens the editor without checking how many rows are selected, unlike mnuiEdit_Click.
    ''' </summary>
    Private Sub lvExtSetting_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvExtSetting.DoubleClick
        Dim fEdit As New frmSettingEdit
        fEdit.Owner = Me
        fEdit.ShowDialog(Me)
        fEdit.Dispose()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        CopyFlag = False
        Dim fSetting As New frmFirstSetting
        fSetting.Owner = Me
        fSetting.ShowDialog(Me)
        fSetting.Dispose()

    End Sub

    Private Sub mnuiEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuiEdit.Click
        If lvExtSetting.SelectedItems.Count = 1 Then
            Dim fsetting As New frmSettingEdit
            fsetting.Owner = Me
            fsetting.ShowDialog(Me)
            fsetting.Dispose()
        End If
    End Sub

    Private Sub mnuiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuiDelete.Click
        Dim SelItemNum As Integer
        Dim AllItemNum As Integer
        Dim i As Integer
        Dim Listtext As String
        For SelItemNum = Me.lvExtSetting.Items.Count - 1 To 0 Step -1
            If Me.lvExtSetting.Items.Item(SelItemNum).Selected Then
                ' A row in lvAllSetting matches only if both its Text and SubItems(5) equal the
                ' selected row's. Exit For removes just the first match, so a duplicate pair
                ' leaves one copy behind.
                For AllItemNum = 0 To Me.lvAllSetting.Items.Count - 1
                    If Me.lvExtSetting.Items.Item(SelItemNum).Text = Me.lvAllSetting.Items.Item(AllItemNum).Text And _
                        Me.lvExtSetting.Items.Item(SelItemNum).SubItems(5).Text = Me.lvAllSetting.Items.Item(AllItemNum).SubItems(5).Text Then
                        Me.lvAllSetting.Items.Item(AllItemNum).Remove()
                        Exit For
                    End If
                Next
            End If

        Next
        ' The filtered view is rebuilt from scratch instead of removing rows one by one.
        Me.lvExtSetting.Items.Clear()
        frmMain.AddSetting()


        ' If no rows are left after the rebuild, the group lists are rebuilt in both this form and
        ' frmMain.
        If Me.lvExtSetting.Items.Count = 0 Then

            frmMain.GetGroupList()
            Me.cbGroup.Items.Clear()
            ' The main combo's text is saved before Items.Clear and put back afterwards.
            Listtext = frmMain.cbMainGroup.Text
            frmMain.cbMainGroup.Items.Clear()
            For i = 0 To frmMain.GroupList.Count - 1
                Me.cbGroup.Items.Add(frmMain.GroupList.Item(i))
                frmMain.cbMainGroup.Items.Add(frmMain.GroupList.Item(i))
            Next
            frmMain.cbMainGroup.Text = Listtext
        End If


    End Sub

    Private Sub cmnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCopy.Click
        ' Copying needs exactly one selected row; with zero or several rows nothing happens.
        If lvExtSetting.SelectedItems.Count = 1 Then
            CopyFlag = True
            Dim fSetting As New frmFirstSetting
            fSetting.Owner = Me
            fSetting.ShowDialog(Me)
            fSetting.Dispose()
        End If
    End Sub

    Private Sub btnReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturn.Click
        Me.lvExtSetting.Items.Clear()
        frmMain.LoadExtSetting()
    End Sub

    ''' <summary>
    ''' Both events can fire for one selection, so the list may be rebuilt twice.
    ''' </summary>
    Private Sub cbGroup_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGroup.TextChanged, cbGroup.SelectedIndexChanged
        Me.lvExtSetting.Items.Clear()
        frmMain.AddSetting()
    End Sub
End Class
