Imports System.IO

''' <summary>ジョブ 4 から 6: 実行、中止、行メニューからの強制終了</summary>
Public Class RunTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test here gets its own empty folder.
    ''' </summary>
    Private ReadOnly Dir As String = TempDir()

    Private Shared Function Statuses(ByVal f As ExecS.frmMain) As String()
        Return f.lvFileList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub RunEndsEachRowByItsModeAndExitCode()
        Dim script = Path.Combine(Dir, "job.sh")
        ' The script does a relative "touch direct", so the file lands in whatever folder the
        ' script is started from.
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "touch direct" & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        ' An empty extension setting, so only the rows added through AddList exist.
        Dim f = Program.Start(Config(""))
        Ui(Sub()
               ' Five rows: exit 0, exit 3, a command passed to the shell with path Dir/x, the
               ' script run directly, and a path that does not exist.
               f.AddList(ShRow(Dir, "exit 0"))
               f.AddList(ShRow(Dir, "exit 3"))
               f.AddList("実行待ち||アプリ終了||echo ok > cmd.txt||" & Dir & "/x||||CommandをCMD.EXEに渡す||")
               f.AddList("実行待ち||アプリ終了||" & script & "||" & script & "||||Commandをそのまま実行||")
               f.AddList("実行待ち||アプリ終了||x||" & Dir & "/missing||||Commandをそのまま実行||")
               ' Dir/x is created after AddList but before the run, so it exists by the time that
               ' row starts.
               File.WriteAllText(Dir & "/x", "")
               f.btnExec.PerformClick()
               ' A non-zero exit code gives "完了(異常終了)-アプリが異常終了コード出力", and the missing path gives
               ' "完了(OPEN異常)". The other three rows are "完了".
               Assert.Equal({"完了", "完了(異常終了)-アプリが異常終了コード出力", "完了", "完了", "完了(OPEN異常)"}, Statuses(f))
               Assert.Equal({Color.PaleGreen, Color.LightPink, Color.PaleGreen, Color.PaleGreen, Color.LightPink}, f.lvFileList.Items.Cast(Of ListViewItem).Select(Function(i) i.BackColor))
               ' The shell command's relative cmd.txt must end up in Dir, the folder of that row's
               ' path.
               Assert.Equal("ok", File.ReadAllText(Path.Combine(Dir, "cmd.txt")).Trim())
               ' "direct" appears in Dir, so the direct-run script started in its own folder.
               Assert.True(File.Exists(Path.Combine(Dir, "direct")))
               Assert.Equal("ExecS 0.2.3.03", f.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub ForcedCpuIdleAndProcessIdRowsEnd()
        Dim f = Program.Start(Config(""))
        Ui(Sub()
               ' A separate sleep process whose PID becomes row 0's command. The When below kills
               ' it once row 0 reaches "終了待ち".
               Dim sleeper = Process.Start("sleep", "30")
               ' A 1-second wait time keeps the "強制終了" and "CPU低負荷" rows short.
               f.WaitTime = 1
               f.AddList("実行待ち||アプリ終了||" & sleeper.Id & "||||||プロセスIDとして処理する||")
               f.AddList("実行待ち||強制終了||30||" & Dir & "||/bin/sleep||AppPath+Commandで実行||")
               f.AddList("実行待ち||CPU低負荷||30||" & Dir & "||/bin/sleep||AppPath+Commandで実行||")
               ' A PID that is not a number must end with "完了(OPEN異常)-Commandが数値ではない".
               f.AddList("実行待ち||アプリ終了||abc||||||プロセスIDとして処理する||")
               [When](Function() f.lvFileList.Items(0).Text = "終了待ち", Sub() sleeper.Kill())
               f.btnExec.PerformClick()
               Assert.Equal({"完了(正常終了の保証なし)", "完了", "完了", "完了(OPEN異常)-Commandが数値ではない"}, Statuses(f))
               ' For the PID row, SubItems(4) (the app path column) is filled with the process's
               ' executable path, which ends in "/sleep".
               Assert.EndsWith("/sleep", f.lvFileList.Items(0).SubItems(4).Text)
               Assert.True(f.ReturnValueP.HasExited)
           End Sub)
    End Sub

    <Fact>
    Public Sub RowDroppedDuringTheRunIsRunToo()
        ' The folder record runs sh -c "sleep 1", so each dropped folder takes about a second.
        ' This leaves time for a second drop while the first row is yellow.
        Dim f = Program.Start(Config("/folder||アプリ終了||/bin/sh||-c ""sleep 1""||AppPath+Commandで実行||_標準||@@"))
        Dim dropDir = Sub() Drop(f, {Dir})
        Ui(Sub()
               dropDir()
               ' The same folder is dropped again while row 0 runs, and the run is expected to
               ' pick up and finish this second row as well.
               [When](Function() f.lvFileList.Items(0).BackColor = Color.Yellow, dropDir)
               f.btnExec.PerformClick()
               Assert.Equal({"完了", "完了"}, Statuses(f))
           End Sub)
    End Sub

    <Fact>
    Public Sub CancelMarksTheRunningRowAndStopsTheRun()
        Dim f = Program.Start(Config(""))
        Ui(Sub()
               ' 完了条件が三つのどれでもない行にはワーカーが無く、プロセスが一つも渡されないまま中止される。
               f.AddList("実行待ち||条件なし||x||" & Dir & "||||Commandをそのまま実行||")
               ' This row has no worker, so cancelling has no process to stop.
               [When](Function() f.lvFileList.Items(0).BackColor = Color.Yellow, Sub() f.btnCancel.PerformClick())
               f.btnExec.PerformClick()
               Assert.Equal({"中止"}, Statuses(f))
               f.btnClr.PerformClick()
               f.AddList(ShRow(Dir, "exec sleep 30"))
               f.AddList(ShRow(Dir, "exit 0"))
               ' Cancels while the sleep row waits to finish. The next row must stay "実行待ち", and
               ' the cancelled row turns LightPink.
               [When](Function() f.lvFileList.Items(0).Text = "終了待ち", Sub() f.btnCancel.PerformClick())
               f.btnExec.PerformClick()
               Assert.Equal({"中止", "実行待ち"}, Statuses(f))
               Assert.Equal(Color.LightPink, f.lvFileList.Items(0).BackColor)
               ' The cancelled job's process must exit within 5 seconds, and btnExec must be
               ' usable again.
               Assert.True(f.ReturnValueP.WaitForExit(5000))
               Assert.True(f.btnExec.Enabled)
           End Sub)
        ' 止められた行のワーカーは 100 ms ごとに終了を見て、実行が終わった後で状態を送る。それは捨てられる。
        Threading.Thread.Sleep(1000)
        ' テストホストはワーカーから漏れた例外を握りつぶすので、遅れた状態をワーカーと同じく Invoke で送り、例外が出ないことを見る。
        f.Invoke([Delegate].CreateDelegate(GetType(ExecS.frmMain.SetConditionDelegate), f, "SetCondition"), "完了")
        Ui(Sub() Assert.Equal({"中止", "実行待ち"}, Statuses(f)))
    End Sub

    <Fact>
    Public Sub WorkerWhoseProcessCannotStartMarksTheRowFailed()
        Dim f = Program.Start(Config(""))
        Ui(Sub()
               f.AddList("実行待ち||アプリ終了||||" & Dir & "||||Commandをそのまま実行||")
               ' Points the workers at row 0, the only row.
               f.Executing_number = 0
           End Sub)
        ' ワーカーはスレッドプールで動き、そこから漏れた例外はプログラムを終わらせる。ここではテストのスレッドで直に呼ぶ。
        For Each worker In {"Wait_CPU_Low", "Wait_App_Complete", "Forced_Termination_App"}
            ' Resetting the status before each worker makes the assertion see only that worker's
            ' result.
            Ui(Sub() f.lvFileList.Items(0).Text = "実行待ち")
            ' An ExecPath with an empty path, so the worker cannot start a process.
            GetType(ExecS.frmMain).GetMethod(worker, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {New ExecS.frmMain.ExecPath("")})
            ' Each of the three workers must mark the row with a status starting "完了(異常終了)".
            Ui(Sub() Assert.StartsWith("完了(異常終了)", f.lvFileList.Items(0).Text))
        Next
    End Sub

    <Fact>
    Public Sub KillFromTheRowMenuEndsTheRunningRow()
        Dim f = Program.Start(Config(Bat, ShRow(Dir, "exec sleep 30") & "@@"))
        Ui(Sub()
               [When](Function() f.lvFileList.Items(0).Text = "終了待ち",
                      Sub()
                          f.lvFileList.Items(0).Selected = True
                          ' Raises the context menu's Opening the way showing the menu would, so
                          ' whatever its handler prepares for the selected row is in place before
                          ' cmnuKill is clicked.
                          Fire(f.cmnuKanryou, "OnOpening", New ComponentModel.CancelEventArgs())
                          f.cmnuKill.PerformClick()
                      End Sub)
               f.btnExec.PerformClick()
               ' Killing the running process ends the row with the abnormal exit status, and the
               ' process has exited.
               Assert.Equal({"完了(異常終了)-アプリが異常終了コード出力"}, Statuses(f))
               Assert.True(f.ReturnValueP.HasExited)
           End Sub)
    End Sub
End Class
