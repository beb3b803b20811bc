Imports System.IO

''' <summary>ジョブ 12: 設定ボタンの右クリックメニュー(優先度高、待ち時間、完了毎にごみ箱を空にする)</summary>
Public Class HiddenMenuTests
    Private ReadOnly Dir As String = TempDir()

    <Fact>
    Public Sub WaitTimeDialogSetsWaitTimeAndMenuText()
        Dim f = Program.Start(Config(Bat))
        ' The answer is registered before the click because the SetWaitTime dialog is modal, so
        ' PerformClick does not return until the dialog closes. The polling timer in Answer keeps
        ' ticking inside that modal loop and fills the box.
        Dim setWait = Sub(value As String)
                         Answer(Of ExecS.SetWaitTime)(Sub(d)
                                                          d.txtWaitTime.Text = value
                                                          d.OK_Button.PerformClick()
                                                      End Sub)
                         f.cmnuiWait.PerformClick()
                     End Sub
        Ui(Sub()
               ' "3.7" is expected to give a whole 3 seconds, with the menu text showing the value
               ' and the item left unchecked.
               setWait("3.7")
               Assert.Equal(3, f.WaitTime)
               Assert.Equal("待ち時間=3秒", f.cmnuiWait.Text)
               Assert.False(f.cmnuiWait.Checked)
               ' "0.9" and then an empty box must both leave the wait time at 3 and the text
               ' unchanged.
               setWait("0.9")
               Assert.Equal(3, f.WaitTime)
               Assert.Equal("待ち時間=3秒", f.cmnuiWait.Text)
               setWait("")
               Assert.Equal(3, f.WaitTime)
           End Sub)
    End Sub

    <Fact>
    Public Sub PriorityHighRaisesTheRunningJob()
        Dim f = Program.Start(Config(Bat, ShRow(Dir, "exec sleep 30", "CPU低負荷") & "@@"))
        Dim priority As ProcessPriorityClass
        Ui(Sub()
               ' Sets the wait time to 2 before the run.
               f.WaitTime = 2
               f.cmnuiPriority.PerformClick()
               ' Reads the priority while the first row's status text ends with "ms", that is
               ' while the process is still running. The check happens after btnExec returns, when
               ' the process has ended.
               [When](Function() f.lvFileList.Items(0).Text.EndsWith("ms"), Sub() priority = f.ReturnValueP.PriorityClass)
               ' The whole run finishes inside this click, which is why the assertions can follow
               ' straight after it.
               f.btnExec.PerformClick()
               Assert.Equal(ProcessPriorityClass.High, priority)
               Assert.Equal("完了", f.lvFileList.Items(0).Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub CompletedRowEmptiesTheTrash()
        Dim data = TempDir()
        ' Builds the freedesktop trash layout ("files" and "info") under a temporary
        ' XDG_DATA_HOME, so emptying the trash touches only this folder.
        Directory.CreateDirectory(Path.Combine(data, "Trash/files/old"))
        Directory.CreateDirectory(Path.Combine(data, "Trash/info"))
        File.WriteAllText(Path.Combine(data, "Trash/files/old/a.txt"), "")
        File.WriteAllText(Path.Combine(data, "Trash/info/old.trashinfo"), "")
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", data)
        ' One row ends with code 1 and one with code 0, and the trash must be empty once both rows
        ' are finished.
        Dim f = Program.Start(Config(Bat, ShRow(Dir, "exit 1") & "@@" & ShRow(Dir, "exit 0") & "@@"))
        Ui(Sub()
               f.cmnuiTrash.PerformClick()
               f.btnExec.PerformClick()
           End Sub)
        ' Checked after Ui returns, once the run inside btnExec has finished.
        Assert.Empty(Directory.GetFileSystemEntries(Path.Combine(data, "Trash/files")))
        Assert.Empty(Directory.GetFileSystemEntries(Path.Combine(data, "Trash/info")))
    End Sub
End Class
