''' <summary>ジョブ 11: 設定ウィンドウ(frmMain の Setting)とそのダイアログ</summary>
Public Class SettingsTests
    ''' <summary>
    ''' One record in group A and one in group B, so which records show depends on the selected
    ''' group.
    ''' </summary>
    Private Const Records As String =
        "bat||アプリ終了||||%file_path%||Commandをそのまま実行||A||@@" &
        "zip||アプリ終了||/bin/unzip||-o %file_path%||AppPath+Commandで実行||B||@@"

    ''' <summary>
    ''' Turns ListViewItems into their six-column Row text and other items into ToString, then sorts
    ''' them so the checks do not depend on order.
    ''' </summary>
    Private Shared Function Texts(ByVal items As IEnumerable) As String()
        Return items.Cast(Of Object).Select(Function(i) If(TypeOf i Is ListViewItem, Row(CType(i, ListViewItem).ListView, CType(i, ListViewItem).Index), i.ToString())).OrderBy(Function(t) t).ToArray()
    End Function

    <Fact>
    Public Sub SettingsWindowSwitchesGroupAddsARecordAndHides()
        Dim f = Program.Start(Config(Records, group:="A"))
        Ui(Sub()
               ' The settings window is the form's Setting instance, and this click shows it.
               f.btnSetting.PerformClick()
               Dim s = f.Setting
               Assert.True(s.Visible)
               ' Choosing group B in the settings window filters lvExtSetting down to B's zip
               ' record.
               s.cbGroup.Text = "B"
               Assert.Equal({"zip|アプリ終了|/bin/unzip|-o %file_path%|AppPath+Commandで実行|B"}, Texts(s.lvExtSetting.Items))
               ' frmFirstSetting is modal, so the answer is queued before btnAdd opens it.
               Answer(Of ExecS.frmFirstSetting)(Sub(d)
                                                    d.txtExtention.Text = "TXT"
                                                    d.cbGroup.Text = "新"
                                                    d.OK_Button.PerformClick()
                                                End Sub)
               s.btnAdd.PerformClick()
               ' "TXT" is stored as "txt". Fields left untouched get condition "CPU低負荷", an empty
               ' app path, command "%file_path%" and mode "Commandをそのまま実行".
               Assert.Contains("txt|CPU低負荷||%file_path%|Commandをそのまま実行|新", Texts(s.lvAllSetting.Items))
               Assert.Equal({"A", "B", "新"}, Texts(s.cbGroup.Items))
               ' The new group "新" is added to both group lists.
               Assert.Equal({"A", "B", "新"}, Texts(f.cbMainGroup.Items))
               Assert.Equal("B", s.cbGroup.Text)
               ' Adding a record does not change the group chosen in either window.
               Assert.Equal("A", f.cbMainGroup.Text)
               ' OK hides the settings window instead of closing it.
               s.btnOK.PerformClick()
               Assert.False(s.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub AddRefusesEmptyFieldsAndDuplicateExtension()
        Dim f = Program.Start(Config(Records, group:="A"))
        Dim stillOpen As New List(Of Boolean)
        Dim duplicate = False
        Ui(Sub()
               f.btnSetting.PerformClick()
               Dim s = f.Setting
               ' One callback tries OK three times: first with no extension, then with no group,
               ' then with "BAT", which repeats "bat". stillOpen records after each try that the
               ' dialog stayed open.
               Answer(Of ExecS.frmFirstSetting)(Sub(d)
                                                    d.cbGroup.Text = "A"
                                                    d.OK_Button.PerformClick()
                                                    stillOpen.Add(d.Visible)
                                                    d.txtExtention.Text = "BAT"
                                                    d.cbGroup.Text = ""
                                                    d.OK_Button.PerformClick()
                                                    stillOpen.Add(d.Visible)
                                                    d.cbGroup.Text = "A"
                                                    ' The duplicate warning is itself modal, so its
                                                    ' answer is queued before the third OK.
                                                    Answer(Of ExecS.DoubleDialog)(Sub(dd)
                                                                                      duplicate = True
                                                                                      dd.OK_Button.PerformClick()
                                                                                  End Sub)
                                                    d.OK_Button.PerformClick()
                                                    stillOpen.Add(d.Visible)
                                                    ' Cancel closes the dialog, so btnAdd can return.
                                                    d.Cancel_Button.PerformClick()
                                                End Sub)
               s.btnAdd.PerformClick()
               Assert.Equal({True, True, True}, stillOpen)
               Assert.True(duplicate)
               ' None of the three tries added a record.
               Assert.Equal(2, s.lvAllSetting.Items.Count)
           End Sub)
    End Sub

    <Fact>
    Public Sub CopyAndEditChangeTheRecords()
        Dim f = Program.Start(Config(Records, group:="B"))
        Dim copied As String = Nothing
        Ui(Sub()
               f.btnSetting.PerformClick()
               Dim s = f.Setting
               ' Group B shows only zip, so item 0 is the record to copy.
               s.lvExtSetting.Items(0).Selected = True
               Answer(Of ExecS.frmFirstSetting)(Sub(d)
                                                    ' The copy dialog opens filled with the selected
                                                    ' record's fields.
                                                    copied = String.Join("|", d.txtExtention.Text, d.cbComplete.Text, d.txtAppPath.Text, d.txtCommand.Text, d.cbCmdProcess.Text, d.cbGroup.Text)
                                                    ' Only the extension changes, so the new "7z" record
                                                    ' keeps zip's other fields and group.
                                                    d.txtExtention.Text = "7z"
                                                    d.OK_Button.PerformClick()
                                                End Sub)
               s.cmnuCopy.PerformClick()
               Assert.Equal("zip|アプリ終了|/bin/unzip|-o %file_path%|AppPath+Commandで実行|B", copied)
               Assert.Contains("7z|アプリ終了|/bin/unzip|-o %file_path%|AppPath+Commandで実行|B", Texts(s.lvAllSetting.Items))

               ' Group B now also holds "7z", so zip is found by its text, not by its position.
               Dim zip = s.lvExtSetting.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "zip")
               ' Clearing the selection leaves only zip selected for the edits.
               s.lvExtSetting.SelectedItems.Clear()
               zip.Selected = True
               Answer(Of ExecS.frmSettingEdit)(Sub(d)
                                                   d.cbComplete.Text = "CPU低負荷"
                                                   d.txtCommand.Text = "x %filename%"
                                                   d.OK_Button.PerformClick()
                                               End Sub)
               ' A double-click opens frmSettingEdit, and here the condition and command are
               ' changed.
               Fire(s.lvExtSetting, "OnDoubleClick", EventArgs.Empty)
               Answer(Of ExecS.frmSettingEdit)(Sub(d)
                                                   d.txtAppPath.Text = "/bin/7z"
                                                   d.cbCmdProcess.Text = "CommandをCMD.EXEに渡す"
                                                   d.OK_Button.PerformClick()
                                               End Sub)
               ' The menu edit changes the app path and mode. The expected record shows that both
               ' edits took effect.
               s.mnuiEdit.PerformClick()
               Const edited = "zip|CPU低負荷|/bin/7z|x %filename%|CommandをCMD.EXEに渡す|B"
               Assert.Equal(edited, Row(s.lvExtSetting, zip.Index))
               ' The edit also shows in lvAllSetting.
               Assert.Contains(edited, Texts(s.lvAllSetting.Items))
           End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRebuildsEmptiedGroupsAndRestoreReloads()
        Dim f = Program.Start(Config(Records, group:="A"))
        Ui(Sub()
               f.btnSetting.PerformClick()
               Dim s = f.Setting
               s.cbGroup.Text = "B"
               s.lvExtSetting.Items(0).Selected = True
               ' Deletes zip, group B's only record.
               s.mnuiDelete.PerformClick()
               Assert.Equal({"bat|アプリ終了||%file_path%|Commandをそのまま実行|A"}, Texts(s.lvAllSetting.Items))
               Assert.Equal({"A"}, Texts(s.cbGroup.Items))
               ' The emptied group B disappears from both group lists, and the main group stays A.
               Assert.Equal({"A"}, Texts(f.cbMainGroup.Items))
               Assert.Equal("A", f.cbMainGroup.Text)
               ' btnReturn brings back both records and group B in the main window's list.
               s.btnReturn.PerformClick()
               Assert.Equal(2, s.lvAllSetting.Items.Count)
               Assert.Equal({"A", "B"}, Texts(f.cbMainGroup.Items))
           End Sub)
    End Sub
End Class
