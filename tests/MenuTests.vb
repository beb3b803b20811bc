Imports System.IO

''' <summary>ジョブ 7 から 10: 行メニュー、行の編集、PID の追加、フォルダを開く</summary>
Public Class MenuTests
    ''' <summary>
    ''' Three list rows in the states "完了", "実行待ち" and "中止". Their fields are state, completion
    ''' condition, command, path, app path and command mode.
    ''' </summary>
    Private Const Rows As String =
        "完了||アプリ終了||a||/tmp/a||||Commandをそのまま実行||@@" &
        "実行待ち||アプリ終了||b||/tmp/b||||Commandをそのまま実行||@@" &
        "中止||アプリ終了||c||/tmp/c||||Commandをそのまま実行||@@"

    ''' <summary>
    ''' Sets Selected on every item, so any earlier selection is cleared and exactly the given
    ''' indexes are selected.
    ''' </summary>
    Private Shared Sub SelectOnly(ByVal f As ExecS.frmMain, ParamArray rows As Integer())
        For Each item As ListViewItem In f.lvFileList.Items
            item.Selected = rows.Contains(item.Index)
        Next
    End Sub

    <Fact>
    Public Sub RowMenuChangesStateConditionAndDeletes()
        Dim f = Program.Start(Config(Bat, Rows))
        Ui(Sub()
               ' Rows 0 and 2 are selected, so the state and condition menu items act on both rows
               ' at once.
               SelectOnly(f, 0, 2)
               f.cmnuWaiting.PerformClick()
               f.強制終了.PerformClick()
               Assert.Equal("実行待ち|強制終了|a|/tmp/a||Commandをそのまま実行", Row(f.lvFileList, 0))
               ' Row 2 goes from "中止" back to waiting and must lose its colour and turn white.
               Assert.Equal(Color.White, f.lvFileList.Items(2).BackColor)
               SelectOnly(f, 1)
               f.cmnuComplete.PerformClick()
               f.CPU低負荷.PerformClick()
               Assert.Equal("完了|CPU低負荷|b|/tmp/b||Commandをそのまま実行", Row(f.lvFileList, 1))
               ' Marking a row complete paints it PaleGreen.
               Assert.Equal(Color.PaleGreen, f.lvFileList.Items(1).BackColor)
               ' The condition can still change on a completed row.
               f.アプリ終了.PerformClick()
               Assert.Equal("アプリ終了", f.lvFileList.Items(1).SubItems(1).Text)
               SelectOnly(f, 0)
               f.cmnuItemDelete.PerformClick()
               ' SubItems(2) is the command column, so after the delete only rows "b" and "c"
               ' remain.
               Assert.Equal({"b", "c"}, f.lvFileList.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text))
               ' btnClr removes every row whatever its state.
               f.btnClr.PerformClick()
               Assert.Equal(0, f.lvFileList.Items.Count)
           End Sub)
    End Sub

    <Fact>
    Public Sub RunningRowIsLeftAlone()
        Dim f = Program.Start(Config(Bat, Rows))
        Ui(Sub()
               ' A yellow back colour is what the form treats as a running row. Editing it must
               ' show CantEditDialog, and the complete, condition and delete items must leave it
               ' untouched.
               f.lvFileList.Items(1).BackColor = Color.Yellow
               SelectOnly(f, 1)
               Dim refused = False
               Answer(Of ExecS.CantEditDialog)(Sub(d)
                                                   refused = True
                                                   d.OK_Button.PerformClick()
                                               End Sub)
               f.cmnuEdit.PerformClick()
               f.cmnuComplete.PerformClick()
               f.強制終了.PerformClick()
               f.cmnuItemDelete.PerformClick()
               Assert.True(refused)
               ' Row 1 is unchanged and no row was deleted, as the next line checks.
               Assert.Equal("実行待ち|アプリ終了|b|/tmp/b||Commandをそのまま実行", Row(f.lvFileList, 1))
               Assert.Equal(3, f.lvFileList.Items.Count)
           End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickEditsTheRow()
        Dim f = Program.Start(Config(Bat, Rows))
        Ui(Sub()
               SelectOnly(f, 0)
               ' The ItemEdit dialog is modal, so its answer has to be queued before the
               ' double-click opens it.
               Answer(Of ExecS.ItemEdit)(Sub(d)
                                             d.cmbExecCondition.Text = "実行待ち"
                                             d.cmbCompleteCondition.Text = "CPU低負荷"
                                             d.txtCommand.Text = "new"
                                             d.txtPath.Text = "/tmp/new"
                                             d.txtAppPath.Text = "/bin/app"
                                             d.cbCmdProcess.Text = "CommandをCMD.EXEに渡す"
                                             d.OK_Button.PerformClick()
                                         End Sub)
               ' Calls the protected OnDoubleClick so the handler bound with Handles runs, as it
               ' would for a real double-click.
               Fire(f.lvFileList, "OnDoubleClick", EventArgs.Empty)
               Assert.Equal("実行待ち|CPU低負荷|new|/tmp/new|/bin/app|CommandをCMD.EXEに渡す", Row(f.lvFileList, 0))
               ' A row edited back to "実行待ち" is shown white.
               Assert.Equal(Color.White, f.lvFileList.Items(0).BackColor)
           End Sub)
    End Sub

    <Fact>
    Public Sub AddPidAddsAProcessIdRow()
        Dim f = Program.Start(Config(Bat))
        Ui(Sub()
               Answer(Of ExecS.AddPID)(Sub(d)
                                           d.txtCommand.Text = "4321"
                                           d.OK_Button.PerformClick()
                                       End Sub)
               ' The new row is expected to hold the number as its command, with empty path and
               ' app path, condition "CPU低負荷" and mode "プロセスIDとして処理する".
               f.cmnuAddPID.PerformClick()
               Assert.Equal("実行待ち|CPU低負荷|4321|||プロセスIDとして処理する", Row(f.lvFileList, 0))
           End Sub)
    End Sub

    <Fact>
    Public Sub OpenFolderStartsExplorerWithTheRowPath()
        Dim bin = TempDir()
        ' Writes a shell script named EXPLORER.EXE that saves its arguments to the file "args".
        ' Putting this folder first on PATH makes opening a folder start this script.
        File.WriteAllText(Path.Combine(bin, "EXPLORER.EXE"), "#!/bin/sh" & vbLf & "echo ""$@"" > " & bin & "/args" & vbLf)
        ' The script needs the execute bit before the system will run it.
        Process.Start("chmod", "+x " & bin & "/EXPLORER.EXE").WaitForExit()
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        Try
            Dim f = Program.Start(Config(Bat, Rows))
            Ui(Sub()
                   SelectOnly(f, 1)
                   f.cmnuOpen.PerformClick()
               End Sub)
            Dim args = Path.Combine(bin, "args")
            ' The script runs in its own process after the click returns. The loop polls up to 50
            ' times at 100 ms, which is about 5 seconds, until the file has content.
            For i = 1 To 50
                If File.Exists(args) AndAlso File.ReadAllText(args) <> "" Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' echo joins arguments with spaces, so the expected text with no spaces means a single
            ' argument "/select,/e," followed by row 1's path.
            Assert.Equal("/select,/e,/tmp/b", File.ReadAllText(args).Trim())
        Finally
            ' Restores PATH so that later tests do not run this script.
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub
End Class
