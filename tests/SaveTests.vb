''' <summary>ジョブ 13 と 14: アプリのウィンドウの状態と、終了時の保存</summary>
Public Class SaveTests
    ''' <summary>
    ''' Two records in groups B and A, so a switch of the main group from B to A can be seen after
    ''' reload.
    ''' </summary>
    Private Const Records As String =
        "bat||アプリ終了||||b||Commandをそのまま実行||B||@@" &
        "zip||アプリ終了||||z||Commandをそのまま実行||A||@@"
    ''' <summary>
    ''' Four rows with different states, conditions and modes. They include "終了待ち", which is not
    ''' read back as it was saved.
    ''' </summary>
    Private Const Rows As String =
        "完了||アプリ終了||a||/tmp/a||||Commandをそのまま実行||@@" &
        "実行待ち||CPU低負荷||b||/tmp/b||/bin/b||AppPath+Commandで実行||@@" &
        "中止||強制終了||c||/tmp/c||||CommandをCMD.EXEに渡す||@@" &
        "終了待ち||アプリ終了||d||/tmp/d||||Commandをそのまま実行||@@"

    <Fact>
    Public Sub WindowStateItemsAreExclusiveAndReadBack()
        Dim f = Program.Start(Config(Bat))
        ' Reads the three window-state items in order: normal, minimize, hide.
        Dim checks = Function() {f.cmnuWinNormal.Checked, f.cmnuWinMinimize.Checked, f.cmnuWinHide.Checked}
        Ui(Sub()
               f.cmnuWinMinimize.PerformClick()
               Assert.Equal({False, True, False}, checks())
               f.cmnuWinHide.PerformClick()
               ' Clicking the checked item again keeps it checked, so the items act as a choice of
               ' one, not as toggles.
               f.cmnuWinHide.PerformClick()
               Assert.Equal({False, False, True}, checks())
               ' Closing writes the config file. The next Start reads that saved file, and the
               ' hide choice must come back.
               f.Close()
           End Sub)
        f = Program.Start(IO.File.ReadAllText(ConfigPath))
        Ui(Sub() Assert.Equal({False, False, True}, checks()))
    End Sub

    <Fact>
    Public Sub CloseSavesSettingsQueueAndGroup()
        ' Starts with group B and window state "最小化".
        Dim f = Program.Start(Config(Records, Rows, "B", "最小化"))
        Ui(Sub()
               ' Changing the main group before closing must save "A" as the group.
               f.cbMainGroup.Text = "A"
               f.Close()
           End Sub)
        f = Program.Start(IO.File.ReadAllText(ConfigPath))
        Ui(Sub()
               ' A row saved as "終了待ち" comes back as "完了(異常終了)".
               Assert.Equal({"完了", "実行待ち", "中止", "完了(異常終了)"}, f.lvFileList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
               Assert.Equal("実行待ち|CPU低負荷|b|/tmp/b|/bin/b|AppPath+Commandで実行", Row(f.lvFileList, 1))
               ' The "実行待ち" row keeps the list's default colour, and failed or stopped rows are
               ' LightPink.
               Assert.Equal({Color.PaleGreen, f.lvFileList.BackColor, Color.LightPink, Color.LightPink}, f.lvFileList.Items.Cast(Of ListViewItem).Select(Function(i) i.BackColor))
               ' lvAllSetting holds the records of every group. Sorting makes the check ignore
               ' order.
               Assert.Equal({"bat", "zip"}, f.Setting.lvAllSetting.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t))
               Assert.Equal("A", f.cbMainGroup.Text)
               Assert.Equal("A", f.Setting.cbGroup.Text)
               Assert.True(f.cmnuWinMinimize.Checked)
           End Sub)
        ' メインのグループの設定を設定ウィンドウで全部消すと、メインのグループは選ばれていない。それでも閉じるときに保存される。
        f = Program.Start(Config(Records, Rows, "A"))
        Ui(Sub()
               ' In group A, zip is the only record, so deleting it leaves the main group with no
               ' records.
               f.Setting.lvExtSetting.Items(0).Selected = True
               f.Setting.mnuiDelete.PerformClick()
               f.Close()
           End Sub)
        Dim saved = IO.File.ReadAllText(ConfigPath)
        ' The deleted record is gone from the saved file, and the "終了待ち" row was saved with its
        ' new status.
        Assert.DoesNotContain("zip||", saved)
        Assert.Contains("完了(異常終了)||アプリ終了||d", saved)
    End Sub
End Class
