' Runs a queue of files and commands one list-view row at a time. Each row is marked done when its
' program goes idle, exits or is killed. Rows come from drag-and-drop or Ctrl+V: each path's
' extension picks a rule from the group chosen on this form, and CommandBuild fills in that rule's
' template. LoadExtSetting and SaveExtSetting keep the rules, the rows and the window-style choice
' in USettings, as "||"-ended fields inside "@@"-ended records. btnExec_Click calls Execute, which
' queues a thread-pool worker for a pending row and pumps messages until the row's status begins
' with "完了" or "中止". The workers reach the list view through Me.Invoke on small accessor methods
' keyed by Executing_number, and share CancelFlag, CancelNumber and ReturnValueP with the UI
' thread.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Media

''' <summary>
''' Queue rows use Text for the status, then column 1 for the wait mode, 2 for the command, 3 for
''' the target path, 4 for the application path and 5 for the launch style. Rule rows in
''' Setting.lvAllSetting and lvExtSetting hold, in columns 0 to 5, the extension, wait mode,
''' application path, command template, launch style and group.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' The idle title is exactly this string. The drop and paste handlers take a title of any other
    ''' length to mean that a run is in progress.
    ''' </summary>
    Public VersionNumber As String = "ExecS 0.2.3.03"
    ''' <summary>
    ''' Index of the row being run, which every accessor below reads. The value -1 means no run is
    ''' active: SetCondition then ignores late updates, and the drop and paste handlers may enable
    ''' item deletion.
    ''' </summary>
    Public Executing_number As Integer = -1 '現在の実行位置
    ''' <summary>
    ''' Set by the cancel button and by closing the form. Execute's wait loop, Wait_CPU_Low and the
    ''' workers' Catch blocks test it. btnExec_Click clears it once the run is over.
    ''' </summary>
    Public CancelFlag As Boolean '中止かどうか
    ''' <summary>
    ''' Row index captured when cancel is pressed, reset to -1 at the start of each run. The
    ''' workers' Catch blocks look this row up so they do not overwrite its "中止" status.
    ''' </summary>
    Public CancelNumber As Integer
    Public ReturnValueP As Process
    ''' <summary>
    ''' One settings form kept for the lifetime of this form. Its lvAllSetting holds every rule, and
    ''' its lvExtSetting holds the rules of the group AddSetting last filtered by.
    ''' </summary>
    Public Setting As New frmSetting
    ''' <summary>
    ''' Filled by GetGroupList with the distinct group names, in the order they first appear among
    ''' the rules.
    ''' </summary>
    Public GroupList As New ArrayList 'グループの名称を逐一記録
    Public GroupIndex As Integer
    ''' <summary>
    ''' Length in seconds of one sampling window in Wait_CPU_Low. Windows repeat until one adds no
    ''' CPU time at all.
    ''' </summary>
    Public WaitTime As Integer = 10
    Private execThread As Thread
#Region "APIの定数・変数"
    ''' <summary>
    ''' ANSI entry point. Execute calls it after a row ends with exactly "完了" while the trash menu
    ''' item is checked, passing the desktop window as owner.
    ''' </summary>
    Public Declare Function SHEmptyRecycleBin Lib "shell32.dll" Alias "SHEmptyRecycleBinA" (ByVal hwnd As Integer, ByVal pszRootPath As String, ByVal dwFlags As Integer) As Integer
    Private Declare Function GetDesktopWindow Lib "user32" Alias "GetDesktopWindow" () As IntPtr
    Public Const S_OK As Long = 0
    Public Const SHERB_NOCONFIRMATION As Integer = &H1  ' ゴミ箱を空にする時に確認ダイアログを表示しない
    Public Const SHERB_NOPROGRESSUI As Integer = &H2  ' 進捗ダイアログを表示しない
    Public Const SHERB_NOSOUND As Integer = &H4  ' 終了時に音を鳴らさない

#End Region


#Region "Delegate型"
    ''' <summary>
    ''' Carries one row's command text to a worker. Execute builds a new instance for every row it
    ''' queues, so the extra quotes added in cmd mode never pile up across rows or passes.
    ''' </summary>
    Public Class ExecPath
        Public StringValue As String
        Public Result As String
        Public Sub New(ByVal str As String)
            Me.StringValue = str
            Me.Result = Nothing
        End Sub
    End Class
    ''' <summary>
    ''' Signatures for the accessor methods further down. Workers wrap those methods in these
    ''' delegates and pass them to Me.Invoke, so the list view is read and written on the UI thread.
    ''' </summary>
    Public Delegate Function GetAppPathDelegate() As String
    Public Delegate Sub SetConditionDelegate(ByVal path As String)
    Public Delegate Sub SetExecNumberDelegate(ByVal number As Integer)
    Public Delegate Sub SetPathDelegate(ByVal path As String)
    Public Delegate Sub SetAppPathDelegate(ByVal apppath As String)
    Public Delegate Function GetPathDelegate() As String
    Public Delegate Function GetCommandDelegate() As String
    Public Delegate Function GetToCMDDelegate() As String
    Public Delegate Sub SetReturnValueDelegate(ByVal RV As Process)
    Public Delegate Function GetCancelFlagDelegate() As Boolean
    Public Delegate Function GetConditionDelegate(ByVal cond As Integer) As String
    Public Delegate Function GetCancelNumberDelegate() As Integer
    Public Delegate Function GetPriorityDelegate() As Boolean
    Public Delegate Function GetTwentyDelegate() As Boolean
    Public Delegate Function GetTrashDelegate() As Boolean
#End Region

#Region "CPU低負荷完了状態"
    ''' <summary>
    ''' Worker for the "CPU低負荷" wait mode. It starts or adopts the row's process, then once a second
    ''' adds up the CPU time of that process and its direct children, writing each second's increase
    ''' into the status as "&lt;n&gt;ms". It ends when a whole window of WaitTime seconds adds
    ''' nothing, then closes the main window and kills the process if it is still alive. Row reads
    ''' and writes go through Me.Invoke, which blocks until Execute's DoEvents loop runs the call on
    ''' the UI thread.
    ''' </summary>
    Private Sub Wait_CPU_Low(ByVal state As Object)
        Dim WP As New SetConditionDelegate(AddressOf SetCondition)
        Dim RP As New SetReturnValueDelegate(AddressOf SetReturnValue)
        Dim PP As New SetPathDelegate(AddressOf SetPath)
        Dim AP As New SetAppPathDelegate(AddressOf SetAppPath)
        Dim GP As New GetPathDelegate(AddressOf GetPath)
        Dim GC As New GetCommandDelegate(AddressOf GetCommand)
        Dim GT As New GetToCMDDelegate(AddressOf GetToCMD)
        Dim GCF As New GetCancelFlagDelegate(AddressOf GetCancelFlag)
        Dim GCN As New GetCancelNumberDelegate(AddressOf GetCancelNumber)
        Dim GCO As New GetConditionDelegate(AddressOf GetCondition)
        Dim AA As New GetAppPathDelegate(AddressOf GetAppPath)
        Dim apppath As String = ""
        Dim GPR As New GetPriorityDelegate(AddressOf GetPriority)
        Dim GT_ As New GetTwentyDelegate(AddressOf GetTwenty)
        ' state is the ExecPath that Execute queued for the row at Executing_number.
        Dim data As ExecPath = CType(state, ExecPath)
        Dim CommandProcess As String
        Dim PSI As New ProcessStartInfo
        Dim UsrWaitSecond As Integer = Me.WaitTime

        Dim CpuTime0 As Double = 0
        Dim CpuTime1 As Double = 0
        Dim SumCpuTimeDiff As Double = 0

        Dim p As Process = Nothing
        Dim pcCategory As New PerformanceCounterCategory("Process")
        ' pids and CpuTimes are parallel lists: the IDs of the child processes seen so far, and
        ' each child's last reading of total CPU milliseconds.
        Dim pids As New List(Of Integer)
        Dim CpuTimes As New List(Of Double)

        Try
            ' The launch style is column 5 of the current row, read on the UI thread.
            CommandProcess = CType(Me.Invoke(GT), String)

            Select Case CommandProcess
                Case "Commandをそのまま実行" '1　コマンドをそのまま実行
                    ' Mode 1 uses the command column itself as FileName, with no arguments.
                    PSI.FileName = data.StringValue
                    ' The window style follows the checked one of the three exclusive menu items;
                    ' when neither Normal nor Minimize is checked, the window is Hidden.
                    If cmnuWinNormal.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Normal
                    ElseIf cmnuWinMinimize.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Minimized
                    Else
                        PSI.WindowStyle = ProcessWindowStyle.Hidden
                    End If
                    p = Process.Start(PSI)
                    ' Hands the process to the UI thread as ReturnValueP, so that cancel and the
                    ' kill menu item can end it.
                    Me.Invoke(RP, p)
                Case "AppPath+Commandで実行" '2　AppPath+Commandで実行

                    ' Mode 2 runs the application path from column 4, with the command column as
                    ' its whole argument string.
                    apppath = CType(Me.Invoke(AA), String)
                    PSI.FileName = apppath
                    PSI.Arguments = data.StringValue 'コマンドとAppPathを結合して実行
                    If cmnuWinNormal.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Normal
                    ElseIf cmnuWinMinimize.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Minimized
                    Else
                        PSI.WindowStyle = ProcessWindowStyle.Hidden
                    End If
                    p = Process.Start(PSI)
                    Me.Invoke(RP, p)
                Case "CommandをCMD.EXEに渡す" '3　Commandをcmd.exe経由で実行

                    ' Mode 3 adds one more pair of quotes around the whole command before giving
                    ' it to cmd /c. When such a line starts with a quote, cmd strips the first and
                    ' last quote, so inner quotes such as a quoted program path survive. Example:
                    ' "C:\a b\x.exe" arg is sent as /c ""C:\a b\x.exe" arg".
                    data.StringValue = Chr(34) & data.StringValue & Chr(34)
                    PSI.FileName = Environment.GetEnvironmentVariable("ComSpec")
                    ' With UseShellExecute off, CreateNoWindow takes effect for the console
                    ' window.
                    PSI.UseShellExecute = False
                    If cmnuWinHide.Checked Then
                        PSI.CreateNoWindow = True
                    Else
                        PSI.CreateNoWindow = False
                    End If
                    If cmnuWinNormal.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Normal
                    ElseIf cmnuWinMinimize.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Minimized
                    Else
                        PSI.WindowStyle = ProcessWindowStyle.Hidden
                    End If

                    Console.WriteLine(data.StringValue)

                    PSI.Arguments = "/c " & data.StringValue
                    p = Process.Start(PSI)
                    Me.Invoke(RP, p)


                ' Mode 4 adopts a running process whose ID is the command text. It writes that
                ' process's window title into the path column and its executable into the
                ' application-path column. A non-numeric command fails the row at once.
                Case "プロセスIDとして処理する" '4　ProcessIDで処理する
                    If IsNumeric(data.StringValue) Then

                        ' GetProcessById throws ArgumentException when no process has this ID; the
                        ' last Catch reports that as a failure.
                        p = Process.GetProcessById(Integer.Parse(data.StringValue))
                        Me.Invoke(PP, p.MainWindowTitle)
                        Me.Invoke(AP, p.MainModule.FileName)
                        Me.Invoke(RP, p)
                    Else
                        Me.Invoke(WP, "完了(OPEN異常)-Commandが数値ではない")
                        Return

                    End If
            End Select

            ' An unrecognised mode leaves p as Nothing, so its first use below throws and the
            ' general Catch marks the row failed.
            Me.Invoke(WP, "開始")

            ' An adopted process is already running, so only a started process is waited on until
            ' it accepts input. Process.WaitForInputIdle throws InvalidOperationException for a
            ' process without a message loop, and the first Catch turns that into a failed row.
            If CommandProcess <> "プロセスIDとして処理する" Then
                p.WaitForInputIdle()
            End If

            ' Each pass is one window of WaitTime seconds. SumCpuTimeDiff collects only the
            ' increases seen in that window.
            Do

                SumCpuTimeDiff = 0
                ' On the first pass both values are 0, so the first second reports all the CPU
                ' time the process has used since it started.
                CpuTime0 = CpuTime1
                ' WaitTime is read again for every window, so a change made during the run applies
                ' from the next window.
                UsrWaitSecond = Me.WaitTime
                For udx As Integer = 1 To UsrWaitSecond
                    Thread.Sleep(1000)
                    ' Priority is set again every second, so toggling the priority menu item
                    ' reaches the running process within a second.
                    If Me.Invoke(GPR) = True Then
                        p.PriorityClass = ProcessPriorityClass.[High]
                    Else
                        p.PriorityClass = ProcessPriorityClass.Normal
                    End If

                    ' Once cancel is set, the worker returns without writing a status, which
                    ' leaves the "中止" written by Execute.
                    If Not (CBool(Me.Invoke(GCF))) Then
                        ' The total starts from the main process's own CPU time; children are
                        ' added below.
                        CpuTime1 = p.TotalProcessorTime.TotalMilliseconds
                        ' Walks every instance of the Process performance category. The loop
                        ' variable is an instance name, not an ID; the "ID Process" and "Creating
                        ' Process Id" counters give that process's PID and its parent's PID.
                        For Each pid As String In pcCategory.GetInstanceNames()
                            Dim PID_c As New PerformanceCounter("Process", "ID Process", pid)
                            Dim Creator As New PerformanceCounter("Process", "Creating Process Id", pid)
                            ' Only direct children of the watched process pass this test;
                            ' grandchildren are not followed.
                            If Test_Process(pid, p.Id) = 1 Then
                                Dim TargetID As Integer = PID_c.RawValue
                                Dim flag As Integer = 0
                                Dim p2 As Process = Process.GetProcessById(TargetID)
                                ' A child already in pids has its stored reading refreshed and
                                ' added to the total. pids gets an ID only when no entry matched,
                                ' so each ID appears once.
                                For i As Integer = 0 To (pids.Count - 1)
                                    If Test_PID(pid, pids(i)) = 1 Then
                                        CpuTimes(i) = p2.TotalProcessorTime.TotalMilliseconds
                                        CpuTime1 = CpuTime1 + CpuTimes(i)
                                        flag = flag + 1
                                    End If
                                Next
                                ' A child seen for the first time is only recorded. Its total
                                ' joins CpuTime1 from the next second, so that second's increase
                                ' contains everything the child had already used. Example: a child
                                ' found at 500 ms adds those 500 ms, plus its growth, one second
                                ' later.
                                If flag = 0 Then
                                    pids.Add(TargetID)
                                    CpuTimes.Add(p2.TotalProcessorTime.TotalMilliseconds)
                                Else
                                    flag = 0
                                End If

                            End If
                            PID_c.Dispose()
                            Creator.Dispose()
                        Next


                        ' The total can fall, for instance when a child exits and drops out of the
                        ' sum. The clamp turns that into an increase of zero rather than a
                        ' negative one. Example: 900 ms one second and 700 ms the next sets
                        ' CpuTime0 to 700, giving an increase of 0.
                        If CpuTime0 > CpuTime1 Then CpuTime0 = CpuTime1
                        SumCpuTimeDiff = SumCpuTimeDiff + (CpuTime1 - CpuTime0)

                        ' The status shows this second's increase rounded to whole milliseconds;
                        ' 35.4 is shown as "35ms".
                        Me.Invoke(WP, String.Format("{0:f0}ms", CpuTime1 - CpuTime0))
                        CpuTime0 = CpuTime1
                    Else
                        Return
                    End If
                Next
            Loop Until ((SumCpuTimeDiff / UsrWaitSecond) < 0.000001)
            Me.Invoke(WP, "完了")

            ' The main window is asked to close, and the process is killed straight after if it
            ' has not yet exited. In mode 4 this also ends the adopted process.
            p.CloseMainWindow()
            If Not (p.HasExited) Then
                p.Kill()
            End If


        Catch e1 As InvalidOperationException
            ' When a cancel was recorded, the failure text is written only if the cancelled row's
            ' status is not "中止". The row is looked up by CancelNumber, which stays valid after
            ' Executing_number returns to -1.
            Dim icancelNum As Integer
            icancelNum = CInt(Me.Invoke(GCN))
            If icancelNum <> -1 Then
                Dim cond As String
                cond = CStr(Me.Invoke(GCO, icancelNum))
                If cond <> "中止" Then
                    ' Err holds the number and description of the caught exception. Erl is the
                    ' line number, which is 0 where the source has no line labels.
                    Me.Invoke(WP, "完了(異常終了)-" & Err.Number.ToString & "-" & Err.Erl.ToString & "-" & Err.Description)
                End If
            Else
                Me.Invoke(WP, "完了(異常終了)-" & Err.Number.ToString & "-" & Err.Erl.ToString & "-" & Err.Description)
            End If
            ' Stops a process left running after the failure, so it does not outlive its row.
            If p IsNot Nothing AndAlso Not (p.HasExited) Then
                p.Kill()
            End If
        Catch e2 As ArgumentOutOfRangeException
            ' Both outcomes leave this Catch without writing a status.
            If CancelFlag Then
                Return
            End If
        Catch e3 As Exception
            ' Any other failure lands here, such as the Win32Exception that Process.Start raises
            ' for a file it cannot start.
            Me.Invoke(WP, "完了(異常終了)-" & Err.Number.ToString & "-" & Err.Erl.ToString & "-" & Err.Description)
        End Try
    End Sub
#End Region

#Region "Pidが生きてる？"
    ''' <summary>
    ''' プロセス名とプロセスIDが正しいか調べる
    ''' </summary>
    ''' <param name="pName">プロセス名（YYY）</param>
    ''' <param name="rID">プロセスID</param>
    ''' <returns>プロセス名とプロセスIDが一致する場合は1を返し、それ以外は-1を返す</returns>
    Private Function Test_Process(ByVal pName As String, ByVal rID As Integer) As Integer
        ' Reads the "Creating Process Id" counter of the instance pName, which is the PID of its
        ' parent; 1 means pName is a child of rID. Any counter error, such as an instance that
        ' vanished after it was listed, returns -1.
        Dim Creator As New PerformanceCounter("Process", "Creating Process Id", pName)
        Try
            If Creator.RawValue = rID Then
                Return 1
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        Finally
            Creator.Dispose()
        End Try
    End Function
#End Region

#Region "Cpuが生きてる？"
    ''' <summary>
    ''' プロセス名とプロセスIDが正しいか調べる
    ''' </summary>
    ''' <param name="pName">プロセス名（YYY）</param>
    ''' <param name="cID">プロセスID</param>
    ''' <returns>プロセス名とプロセスIDが一致する場合は1を返し、それ以外は-1を返す</returns>
    Private Function Test_PID(ByVal pName As String, ByVal cID As Integer) As Integer
        ' Reads the "ID Process" counter, the instance's own PID, and compares it with cID. Any
        ' counter error counts as no match.
        Dim PID_c As New PerformanceCounter("Process", "ID Process", pName)
        Try
            If PID_c.RawValue = cID Then
                Return 1
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        Finally
            PID_c.Dispose()
        End Try
    End Function
#End Region

#Region "Process完了状態"

    ''' <summary>
    ''' 完了するまで待機
    ''' </summary>
    ''' <param name="state">実行ファイルのパス</param>
    Private Sub Wait_App_Complete(ByVal state As Object)
        ' Worker for the "アプリ終了" wait mode. It starts or adopts the process as Wait_CPU_Low does,
        ' then polls HasExited every 100 ms. A started process ends as "完了" only with exit code 0.
        ' An adopted process is not judged by exit code and ends as "完了(正常終了の保証なし)". This loop
        ' does not read CancelFlag; on cancel, Execute kills ReturnValueP, which makes HasExited
        ' true.
        Dim WP As New SetConditionDelegate(AddressOf SetCondition)
        Dim RP As New SetReturnValueDelegate(AddressOf SetReturnValue)
        Dim PP As New SetPathDelegate(AddressOf SetPath)
        Dim AP As New SetAppPathDelegate(AddressOf SetAppPath)
        Dim GP As New GetPathDelegate(AddressOf GetPath)
        Dim GC As New GetCommandDelegate(AddressOf GetCommand)
        Dim GT As New GetToCMDDelegate(AddressOf GetToCMD)
        Dim GCF As New GetCancelFlagDelegate(AddressOf GetCancelFlag)
        Dim GCN As New GetCancelNumberDelegate(AddressOf GetCancelNumber)
        Dim GCO As New GetConditionDelegate(AddressOf GetCondition)
        Dim AA As New GetAppPathDelegate(AddressOf GetAppPath)
        Dim apppath As String = ""
        Dim p As Process = Nothing
        Dim data As ExecPath = CType(state, ExecPath)
        Dim CommandProcess As String
        Dim PSI As New ProcessStartInfo

        Try
            CommandProcess = CType(Me.Invoke(GT), String)

            Select Case CommandProcess
                Case "Commandをそのまま実行" '1　コマンドをそのまま実行
                    PSI.FileName = data.StringValue
                    If cmnuWinNormal.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Normal
                    ElseIf cmnuWinMinimize.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Minimized
                    Else
                        PSI.WindowStyle = ProcessWindowStyle.Hidden
                    End If
                    p = Process.Start(PSI)
                    Me.Invoke(RP, p)
                Case "AppPath+Commandで実行" '2　AppPath+Commandで実行
                    apppath = CType(Me.Invoke(AA), String)
                    PSI.FileName = apppath
                    PSI.Arguments = data.StringValue 'コマンドとAppPathを結合して実行
                    If cmnuWinNormal.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Normal
                    ElseIf cmnuWinMinimize.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Minimized
                    Else
                        PSI.WindowStyle = ProcessWindowStyle.Hidden
                    End If
                    p = Process.Start(PSI)
                    Me.Invoke(RP, p)
                Case "CommandをCMD.EXEに渡す" '3　Commandをcmd.exeに渡す
                    ' Same extra outer quote pair for cmd /c as in Wait_CPU_Low.
                    data.StringValue = Chr(34) & data.StringValue & Chr(34)
                    PSI.FileName = Environment.GetEnvironmentVariable("ComSpec")
                    PSI.UseShellExecute = False
                    If cmnuWinHide.Checked Then
                        PSI.CreateNoWindow = True
                    Else
                        PSI.CreateNoWindow = False
                    End If
                    If cmnuWinNormal.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Normal
                    ElseIf cmnuWinMinimize.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Minimized
                    Else
                        PSI.WindowStyle = ProcessWindowStyle.Hidden
                    End If

                    Console.WriteLine(data.StringValue)

                    PSI.Arguments = "/c " & data.StringValue
                    p = Process.Start(PSI)
                    Me.Invoke(RP, p)

                Case "プロセスIDとして処理する" '4　ProcessIDとして処理
                    If IsNumeric(data.StringValue) Then

                        p = Process.GetProcessById(Integer.Parse(data.StringValue))
                        Me.Invoke(PP, p.MainWindowTitle)
                        Me.Invoke(AP, p.MainModule.FileName)
                        Me.Invoke(RP, p)

                    Else
                        Me.Invoke(WP, "完了(OPEN異常)-Commandが数値ではない")
                        Return

                    End If
            End Select


            Me.Invoke(WP, "終了待ち")
            ' The wait ends only when the process has exited, whether it exited on its own,
            ' through the kill menu item or through Execute on cancel.
            Do While p.HasExited = False
                Thread.Sleep(100)
            Loop
            If (CommandProcess <> "プロセスIDとして処理する") Then
                If (p.ExitCode = 0) Then
                    Me.Invoke(WP, "完了")
                Else
                    Me.Invoke(WP, "完了(異常終了)-アプリが異常終了コード出力")
                End If
            Else
                Me.Invoke(WP, "完了(正常終了の保証なし)")
            End If

        Catch e1 As InvalidOperationException
            ' Same cancel-aware failure handling as Wait_CPU_Low: a row already marked "中止" keeps
            ' that status.
            Dim icancelNum As Integer
            icancelNum = CInt(Me.Invoke(GCN))
            If icancelNum <> -1 Then
                Dim cond As String
                cond = CStr(Me.Invoke(GCO, icancelNum))
                If cond <> "中止" Then
                    Me.Invoke(WP, "完了(異常終了)-" & Err.Number.ToString & "-" & Err.Erl.ToString & "-" & Err.Description)
                End If
            Else
                Me.Invoke(WP, "完了(異常終了)-" & Err.Number.ToString & "-" & Err.Erl.ToString & "-" & Err.Description)
            End If
            If p IsNot Nothing AndAlso Not (p.HasExited) Then
                p.Kill()
            End If
        Catch e2 As ArgumentOutOfRangeException
            If CancelFlag Then
                Return
            End If
        Catch e3 As Exception
            Me.Invoke(WP, "完了(異常終了)-" & Err.Number.ToString & "-" & Err.Erl.ToString & "-" & Err.Description)
        End Try
    End Sub
#End Region

#Region "強制終了完了状態"
    ''' <summary>
    ''' exeファイルをその場で完了状態に
    ''' </summary>
    ''' <param name="state">実行ファイルのパス</param>
    Private Sub Forced_Termination_App(ByVal state As Object)
        ' Worker for the "強制終了" wait mode. It starts or adopts the process as the other workers
        ' do, kills it at once and marks the row "完了" without waiting for it to run. In mode 4
        ' this ends an existing process by its ID.
        Dim WP As New SetConditionDelegate(AddressOf SetCondition)
        Dim RP As New SetReturnValueDelegate(AddressOf SetReturnValue)
        Dim PP As New SetPathDelegate(AddressOf SetPath)
        Dim AP As New SetAppPathDelegate(AddressOf SetAppPath)
        Dim GP As New GetPathDelegate(AddressOf GetPath)
        Dim GC As New GetCommandDelegate(AddressOf GetCommand)
        Dim GT As New GetToCMDDelegate(AddressOf GetToCMD)
        Dim GCF As New GetCancelFlagDelegate(AddressOf GetCancelFlag)
        Dim GCN As New GetCancelNumberDelegate(AddressOf GetCancelNumber)
        Dim GCO As New GetConditionDelegate(AddressOf GetCondition)
        Dim AA As New GetAppPathDelegate(AddressOf GetAppPath)
        Dim apppath As String = ""
        Dim p As Process = Nothing
        Dim data As ExecPath = CType(state, ExecPath)
        Dim CommandProcess As String
        Dim PSI As New ProcessStartInfo


        Dim GPR As New GetPriorityDelegate(AddressOf GetPriority)
        Dim GT_ As New GetTwentyDelegate(AddressOf GetTwenty)
        Dim CpuTime0 As Double = 0
        Dim CpuTime1 As Double = 0
        Dim SumCpuTimeDiff As Double = 0

        Try
            CommandProcess = CType(Me.Invoke(GT), String)

            Select Case CommandProcess
                Case "Commandをそのまま実行" '1　コマンドをそのまま実行
                    PSI.FileName = data.StringValue
                    If cmnuWinNormal.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Normal
                    ElseIf cmnuWinMinimize.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Minimized
                    Else
                        PSI.WindowStyle = ProcessWindowStyle.Hidden
                    End If
                    p = Process.Start(PSI)
                    Me.Invoke(RP, p)
                Case "AppPath+Commandで実行" '2　AppPath+Commandで実行

                    apppath = CType(Me.Invoke(AA), String)
                    PSI.FileName = apppath
                    PSI.Arguments = data.StringValue 'コマンドとAppPathを結合して実行
                    If cmnuWinNormal.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Normal
                    ElseIf cmnuWinMinimize.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Minimized
                    Else
                        PSI.WindowStyle = ProcessWindowStyle.Hidden
                    End If
                    p = Process.Start(PSI)
                    Me.Invoke(RP, p)

                Case "CommandをCMD.EXEに渡す" '3　Commandをcmd.exe経由で実行

                    ' Same extra outer quote pair for cmd /c as in the other two workers.
                    data.StringValue = Chr(34) & data.StringValue & Chr(34)
                    PSI.FileName = Environment.GetEnvironmentVariable("ComSpec")
                    If cmnuWinHide.Checked Then
                        PSI.CreateNoWindow = True
                    Else
                        PSI.CreateNoWindow = False
                    End If
                    If cmnuWinNormal.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Normal
                    ElseIf cmnuWinMinimize.Checked Then
                        PSI.WindowStyle = ProcessWindowStyle.Minimized
                    Else
                        PSI.WindowStyle = ProcessWindowStyle.Hidden
                    End If

                    Console.WriteLine(data.StringValue)

                    PSI.Arguments = "/c " & data.StringValue
                    p = Process.Start(PSI)
                    Me.Invoke(RP, p)



                Case "プロセスIDとして処理する" '4　ProcessIDで処理する
                    If IsNumeric(data.StringValue) Then

                        p = Process.GetProcessById(Integer.Parse(data.StringValue))
                        Me.Invoke(PP, p.MainWindowTitle)
                        Me.Invoke(AP, p.MainModule.FileName)
                        Me.Invoke(RP, p)
                    Else
                        Me.Invoke(WP, "完了(OPEN異常)-Commandが数値ではない")
                        Return
                    End If
            End Select

            Me.Invoke(WP, "開始")
            ' Kill only requests termination, so "完了" may be written while the process is still
            ' shutting down.
            p.Kill()
            Me.Invoke(WP, "完了")

        Catch e1 As InvalidOperationException
            Dim icancelNum As Integer
            icancelNum = CInt(Me.Invoke(GCN))
            If icancelNum <> -1 Then
                Dim cond As String
                cond = CStr(Me.Invoke(GCO, icancelNum))
                If cond <> "中止" Then
                    Me.Invoke(WP, "完了(異常終了)-" & Err.Number.ToString & "-" & Err.Erl.ToString & "-" & Err.Description)
                End If
            Else
                Me.Invoke(WP, "完了(異常終了)-" & Err.Number.ToString & "-" & Err.Erl.ToString & "-" & Err.Description)
            End If
            If p IsNot Nothing AndAlso Not (p.HasExited) Then
                p.Kill()
            End If
        Catch e2 As ArgumentOutOfRangeException
            If CancelFlag Then
                Return
            End If
        Catch e3 As Exception
            Me.Invoke(WP, "完了(異常終了)-" & Err.Number.ToString & "-" & Err.Erl.ToString & "-" & Err.Description)
        End Try
    End Sub
#End Region

#Region "WinrarCmdBuild"
    ''' <summary>
    ''' Builds an extract command for a fixed executable under Program Files, extracting path into
    ''' its own folder, with the same extra outer quote pair that mode 3 adds. Example: D:\dl\a.rar
    ''' gives ""&lt;exe&gt;" X -y -o- -p- -av- "D:\dl\a.rar" "D:\dl\"".
    ''' </summary>
    Private Function WinrarCmdBuild(ByVal path As String) As String
        Dim ParentPath As String = System.IO.Path.GetDirectoryName(path)
        Dim NewCmd As String
        NewCmd = """""C:\Program Files\WinRAR\WinRAR.exe"" X -y -o- -p- -av- " & Chr(34) & path & Chr(34) & " " & Chr(34) & ParentPath & "\""" & Chr(34)
        Return NewCmd
    End Function
#End Region

#Region "ファイル実行"
    ''' <summary>
    ''' ファイルを実行する
    ''' </summary>
    Private Sub Execute()
        ' Runs on the UI thread. For each row it finds the working folder, queues the worker named
        ' in column 1, then pumps messages until a worker or cancel gives the row a status
        ' starting with "完了" or "中止". The For bound is fixed when that loop starts, so rows
        ' dropped or pasted during a pass are reached because the outer Do repeats while
        ' CompleteCheck finds an unfinished row.
        Dim path As String 'コマンド実行目標物
        Dim cond As String 'コマンド実行状態
        Dim ComConfig As Integer
        Dim ComResult As String
        Dim ParentPath As String = ""
        Dim ReturnValue As Integer
        Dim CommandStr As String
        Dim CommandProcess As String

        Try

            Do
                For i As Integer = 0 To (lvFileList.Items.Count - 1)
                    Executing_number = i
                    path = lvFileList.Items(i).SubItems(3).Text
                    CommandProcess = lvFileList.Items(i).SubItems(5).Text

                    ' Adopted processes have no file, so only the other modes check the path and
                    ' set a working folder.
                    If CommandProcess <> "プロセスIDとして処理する" Then
                        If (System.IO.Directory.Exists(path)) Then
                            ' A folder path that ends in "\", such as "D:\", is its own working
                            ' folder; any other folder uses its parent, so "D:\dl\pics" gives
                            ' "D:\dl".
                            If path.Substring(Len(path) - 1, 1) = "\" Then
                                ParentPath = path
                            Else
                                ParentPath = System.IO.Path.GetDirectoryName(path)
                            End If

                        ElseIf (System.IO.File.Exists(path)) Then
                            ParentPath = System.IO.Path.GetDirectoryName(path) 'ファイルが存在している場合にディレクトリ名を求める
                        Else
                            ' A missing target fails the row, unless the row already has a "完了"
                            ' status whose text should be kept.
                            If lvFileList.Items(i).Text.Substring(0, 2) <> "完了" Then
                                lvFileList.Items(i).Text = "完了(OPEN異常)"
                            End If
                        End If
                    End If
                    ' Only the first two characters decide, so "完了(異常終了)-…" counts as finished
                    ' just like "完了".
                    cond = lvFileList.Items(i).Text.Substring(0, 2)
                    Me.Text = (Executing_number + 1).ToString & "/" & lvFileList.Items.Count.ToString & "処理中..." & VersionNumber
                    If ((cond <> "完了") And (cond <> "中止")) Then

                        If CommandProcess <> "プロセスIDとして処理する" Then
                            ' A process started without its own working folder inherits this one,
                            ' so relative paths in a command resolve against the target's folder.
                            ' btnExec_Click restores the program's folder at the end of the run.
                            System.IO.Directory.SetCurrentDirectory(ParentPath)
                        End If

                        CommandStr = lvFileList.Items(i).SubItems(1).Text

                        ' A wait mode other than these three queues no worker; nothing then
                        ' changes the status, and the row stays in the wait below until cancel.
                        If CommandStr = "CPU低負荷" Then
                            Dim Datas As New ExecPath(lvFileList.Items(i).SubItems(2).Text)
                            ThreadPool.QueueUserWorkItem(AddressOf Wait_CPU_Low, Datas)
                        ElseIf CommandStr = "アプリ終了" Then
                            Dim Datas As New ExecPath(lvFileList.Items(i).SubItems(2).Text)
                            ThreadPool.QueueUserWorkItem(AddressOf Wait_App_Complete, Datas)
                        ElseIf CommandStr = "強制終了" Then
                            Dim Datas As New ExecPath(lvFileList.Items(i).SubItems(2).Text)
                            ThreadPool.QueueUserWorkItem(AddressOf Forced_Termination_App, Datas)
                        End If

                    End If
                    ' Yellow marks the running row, even a finished row, which passes straight
                    ' through the wait below. The menus and item deletion leave Yellow rows alone.
                    lvFileList.Items(i).BackColor = Color.Yellow
                    cond = lvFileList.Items(i).Text.Substring(0, 2)
                    ' The wait has to pump messages: a worker's Me.Invoke call only runs when
                    ' DoEvents handles it. Drops, pastes and the cancel button are also handled
                    ' during this loop.
                    Do While (cond <> "完了" And cond <> "中止")
                        If Me.CancelFlag Then
                            ' SetCondition ignores every update while CancelFlag is set, so this
                            ' "中止" stays even if the killed worker reports a failure.
                            lvFileList.Items(i).Text = "中止"
                            lvFileList.Items(i).BackColor = Color.LightPink
                            ' ReturnValueP holds the process most recently handed over by a
                            ' worker, and is Nothing until the first one is. Exit For skips the
                            ' remaining rows, and the outer loop then ends because CompleteCheck
                            ' stops scanning at the "中止" row.
                            If Me.ReturnValueP Is Nothing OrElse Me.ReturnValueP.HasExited Then
                                Exit For
                            Else
                                Me.ReturnValueP.Kill()
                                Exit For
                            End If
                        Else
                            Thread.Sleep(100)
                            My.Application.DoEvents()
                            cond = lvFileList.Items(i).Text.Substring(0, 2)
                        End If

                    Loop
                    ' Exactly "完了" turns the row green; failure texts such as "完了(異常終了)-…" turn it
                    ' pink.
                    If lvFileList.Items(i).Text = "完了" Then
                        lvFileList.Items(i).BackColor = Color.PaleGreen
                        If cmnuiTrash.Checked() Then
                            ' 1 Or 2 Or 4 gives 7: no confirmation, no progress dialog and no
                            ' sound. The bin is emptied after every row that ends with exactly
                            ' "完了".
                            ComConfig = SHERB_NOCONFIRMATION Or SHERB_NOPROGRESSUI Or SHERB_NOSOUND
                            ComResult = ""

                            ReturnValue = SHEmptyRecycleBin(GetDesktopWindow(), ComResult, ComConfig)

                        End If
                    Else
                        lvFileList.Items(i).BackColor = Color.LightPink
                        lvFileList.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
                    End If

                Next

            Loop While CompleteCheck() = False

        Catch e1 As InvalidOperationException

        Catch e2 As ArgumentOutOfRangeException
            ' An exception ends the pass without a status change; btnExec_Click's loop then
            ' decides whether Execute runs again.
            If CancelFlag Then
                Return
            End If

        End Try
    End Sub
#End Region

#Region "カンリョウチェック"
    ''' <summary>
    ''' 完了状態チェック
    ''' </summary>
    ''' <returns>中止までの項目がすべて完了であればTrue、それ以外はFalse</returns>
    Private Function CompleteCheck() As Boolean
        ' Scans from the top. A "中止" row ends the scan as finished, and any earlier row whose
        ' status does not start with "完了" makes the result False. Example: 完了, 完了(OPEN異常), 中止,
        ' 実行待ち gives True, because the scan stops at the third row.
        Dim ReturnFlag As Boolean = True
        For i As Integer = 0 To (lvFileList.Items.Count - 1)
            If lvFileList.Items(i).Text = "中止" Then
                Exit For
            End If
            If lvFileList.Items(i).Text.Substring(0, 2) <> "完了" Then ReturnFlag = False
            If ReturnFlag = False Then Exit For
        Next
        Return ReturnFlag
    End Function
#End Region

#Region "コマンド実行"


#Region "デリゲート"
    ''' <summary>
    ''' Ignored while cancel is set or once the run has ended (Executing_number -1), so a worker
    ''' finishing late cannot overwrite the "中止" written by Execute. The row changed is the one at
    ''' Executing_number when the call is handled.
    ''' </summary>
    Private Sub SetCondition(ByVal condition As String) '実行状態変更
        ' Every status a worker writes passes through here, including the per-second "ms"
        ' readings.
        If Me.CancelFlag Or Me.Executing_number = -1 Then

        Else
            Me.lvFileList.Items(Me.Executing_number).Text = condition
        End If
    End Sub
    Private Sub SetExecNumber(ByVal number As Integer)
        Me.Executing_number = number
    End Sub
    Private Sub SetReturnValue(ByVal RV As Process)
        Me.ReturnValueP = RV
    End Sub
    ''' <summary>
    ''' Called only in mode 4, to put the adopted process's window title into the path column.
    ''' </summary>
    Private Sub SetPath(ByVal path As String)
        Me.lvFileList.Items(Me.Executing_number).SubItems(3).Text = path
    End Sub
    ''' <summary>
    ''' Called only in mode 4, to put the adopted process's executable path into the
    ''' application-path column.
    ''' </summary>
    Private Sub SetAppPath(ByVal apppath As String)
        Me.lvFileList.Items(Me.Executing_number).SubItems(4).Text = apppath
    End Sub
    Private Function GetPath() As String
        Return lvFileList.Items(Executing_number).SubItems(3).Text
    End Function
    Private Function GetCommand() As String
        Return lvFileList.Items(Executing_number).SubItems(2).Text
    End Function
    Private Function GetAppPath() As String
        Return lvFileList.Items(Executing_number).SubItems(4).Text
    End Function

    ''' <summary>
    ''' Column 5 holds the launch style that each worker switches on.
    ''' </summary>
    Private Function GetToCMD() As String
        Return lvFileList.Items(Executing_number).SubItems(5).Text
    End Function
    Private Function GetCancelFlag() As Boolean
        Return Me.CancelFlag
    End Function
    ''' <summary>
    ''' Takes an explicit index because the Catch blocks look up the cancelled row through
    ''' CancelNumber, not through Executing_number.
    ''' </summary>
    Private Function GetCondition(ByVal num As Integer) As String
        Return Me.lvFileList.Items(num).Text
    End Function

    Private Function GetCancelNumber() As Integer
        Return Me.CancelNumber
    End Function
    ''' <summary>
    ''' Read by Wait_CPU_Low once a second.
    ''' </summary>
    Private Function GetPriority() As Boolean
        Return cmnuiPriority.Checked
    End Function
    Private Function GetTwenty() As Boolean
        Return cmnuiWait.Checked
    End Function
#End Region

#End Region

#Region "Dropeventhandler"
    Private Sub lvFileList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFileList.DoubleClick
        ' A running (Yellow) row gets CantEditDialog; any other row opens ItemEdit. Both are shown
        ' modally and disposed after they close.
        If lvFileList.SelectedItems(0).BackColor = Color.Yellow Then
            Dim editdialog As New CantEditDialog
            editdialog.ShowDialog(Me)
            editdialog.Dispose()
        Else
            Dim editForm As New ItemEdit
            editForm.ShowDialog(Me)
            editForm.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Adds one row per dropped path, choosing the rule by extension from the group shown in
    ''' cbMainGroup.
    ''' </summary>
    Private Sub lvFileList_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvFileList.DragDrop
        Dim Extention As String
        Dim Target As String() = New String(2) {}
        Dim index As Integer = -1
        Dim Command As String

        'ドロップされたものが単数+フォルダ以外の時に
        'Path:ドロップされたファイル群
        'Target:取り出したファイルのパス、実行コマンド、完了使用記号
        'KanryouCondition:完了使用記号

        Dim DropItems As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        ' AddSetting filters by Setting.cbGroup.Text, so copying the main group name in first
        ' makes lvExtSetting hold the rules of the group chosen on this form.
        Setting.cbGroup.Text = Me.cbMainGroup.Text
        Me.AddSetting()


        For i As Integer = 0 To DropItems.Length - 1

            ' Path.GetDirectoryName returns Nothing for a root such as "D:\", and VB's <> treats
            ' Nothing as equal to "", so a dropped drive root adds no row.
            If System.IO.Path.GetDirectoryName(DropItems(i)) <> "" Then
                ' The lookup key is "/folder" for a folder, the lower-case extension without its
                ' dot, or "/none"; "A.RAR" gives "rar".
                Extention = System.IO.Path.GetExtension(DropItems(i)).ToLower() '拡張子を変数Extentionに代入
                If System.IO.Directory.Exists(DropItems(i)) Then
                    Extention = "/folder"
                ElseIf Len(Extention) > 1 Then     '拡張子が""でなければ
                    Extention = Extention.Substring(1, Len(Extention) - 1) '最初の文字列の除去

                Else
                    Extention = "/none"
                End If


                Me.lvFileList.Items.Add("実行待ち") '項目追加

                ' index remembers where a "/default" rule sits. Since every rule row is visited
                ' before the last-row check, the fallback finds it wherever it is in the table.
                For j As Integer = 0 To (Setting.lvExtSetting.Items.Count - 1)
                    If Setting.lvExtSetting.Items(j).Text = "/default" Then
                        index = j
                    End If
                    ' A match fills columns 1 to 5 from the rule: wait mode, built command,
                    ' dropped path, application path and launch style.
                    If (Extention = Setting.lvExtSetting.Items(j).Text) Then

                        Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Setting.lvExtSetting.Items(j).SubItems(1).Text)
                        Target(0) = Setting.lvExtSetting.Items(j).SubItems(2).Text
                        Target(1) = DropItems(i)
                        Target(2) = Setting.lvExtSetting.Items(j).SubItems(3).Text
                        Command = CommandBuild(Target)
                        Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Command)
                        Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(DropItems(i))
                        Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Setting.lvExtSetting.Items(j).SubItems(2).Text)
                        Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Setting.lvExtSetting.Items(j).SubItems(4).Text)

                    ElseIf j = Setting.lvExtSetting.Items.Count - 1 Then
                        If index <> -1 Then 'default行があったとき
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Setting.lvExtSetting.Items(index).SubItems(1).Text)
                            Target(0) = Setting.lvExtSetting.Items(index).SubItems(2).Text
                            Target(1) = DropItems(i)
                            Target(2) = Setting.lvExtSetting.Items(index).SubItems(3).Text
                            Command = CommandBuild(Target)
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Command)
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(DropItems(i))
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Setting.lvExtSetting.Items(index).SubItems(2).Text)
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Setting.lvExtSetting.Items(index).SubItems(4).Text)
                        Else

                            ' With no "/default" rule, the path itself is run as is, in CPU-idle
                            ' mode, with no application path.
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add("CPU低負荷")

                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(DropItems(i))
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(DropItems(i))
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add("")
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add("Commandをそのまま実行")


                        End If

                    End If


                Next
                ' An empty table, as when no group is selected, has no row for the loop above to
                ' reach, so the row gets the columns used when there is no "/default" row.
                If Setting.lvExtSetting.Items.Count = 0 Then Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.AddRange(New String() {"CPU低負荷", DropItems(i), DropItems(i), "", "Commandをそのまま実行"})

            End If
        Next

        cmnuExecCondition.Enabled = True
        cmnuCompleteTerm.Enabled = True
        ' Deleting stays off while a run is active, because Executing_number is then not -1.
        If Me.Executing_number = -1 Then
            cmnuItemDelete.Enabled = True
        End If
        cmnuEdit.Enabled = True
        cmnuKill.Enabled = True
        cmnuOpen.Enabled = True
        cmnuAddPID.Enabled = True

        Me.lvFileList.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        Me.lvFileList.EnsureVisible(Me.lvFileList.Items.Count - 1)
        ' During a run the title is rebuilt so that its row count includes the new rows.
        If Len(Me.Text) <> Len(VersionNumber) Then
            Me.Text = (Me.Executing_number + 1).ToString & "/" & Me.lvFileList.Items.Count.ToString & "処理中..." & VersionNumber
        End If


    End Sub
#End Region

#Region "DragEnter"
    ''' <summary>
    ''' データ検出時ドラッグしてきたファイルをコピーにする
    ''' </summary>
    Private Sub lvFileList_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvFileList.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If


    End Sub
#End Region

#Region "Executeボタン"
    ''' <summary>
    ''' 実行ボタンClick
    ''' </summary>
    Private Sub btnExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExec.Click


        Try

            ' Buttons and deletion are locked for the run. Rows can still be added by drop or
            ' paste and changed through menus, as long as they are not Yellow.
            Me.btnExec.Enabled = False
            Me.btnClr.Enabled = False
            Me.btnCancel.Enabled = True
            cmnuItemDelete.Enabled = False

            ' Presetting the index makes the Loop Until test true for an empty list: with 0 rows,
            ' -1 + 1 = 0, so the loop ends after one Execute that does nothing. With rows, Execute
            ' overwrites the index at its first row.
            Me.Executing_number = lvFileList.Items.Count - 1
            Me.CancelNumber = -1
            ' Execute repeats until the last row it handled is the last row of the list, or until
            ' cancel is set. A pass that an exception ended at a lower index runs again.
            Do
                Execute()
            Loop Until ((lvFileList.Items.Count = Me.Executing_number + 1) Or (Me.CancelFlag = True))

            ' -1 tells SetCondition and the drop and paste handlers that the run is over.
            Me.Executing_number = -1

            ' Cleared so the next run starts without a cancel.
            Me.CancelFlag = False
            Me.btnExec.Enabled = True
            Me.btnClr.Enabled = True
            Me.btnCancel.Enabled = False
            cmnuItemDelete.Enabled = True

        Finally
            Dim strApPath As String

            ' Execute moved the working folder row by row. The Finally restores the program's own
            ' folder and the idle title even if the run threw.
            System.IO.Directory.SetCurrentDirectory(System.IO.Path.GetDirectoryName(Application.ExecutablePath))
            Me.Text = VersionNumber
            strApPath = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
            ' A file named owari.wav beside the executable replaces the system exclamation sound.
            ' SoundPlayer.Play returns at once and plays in the background.
            If System.IO.File.Exists(strApPath & "\owari.wav") Then
                Dim sound As New System.Media.SoundPlayer(strApPath & "\owari.wav")
                sound.Play()
            Else
                My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)
            End If
        End Try


    End Sub
#End Region

#Region "クリアボタン"
    Private Sub btnClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClr.Click
        ' Runs only while idle, since the run disables this button. With the list empty, only the
        ' add-by-PID item stays enabled.
        Me.lvFileList.Items.Clear()

        Me.cmnuExecCondition.Enabled = False
        Me.cmnuCompleteTerm.Enabled = False
        Me.cmnuItemDelete.Enabled = False
        Me.cmnuEdit.Enabled = False
        Me.cmnuKill.Enabled = False
        Me.cmnuOpen.Enabled = False
        Me.cmnuAddPID.Enabled = True
    End Sub
#End Region

#Region "中止ボタン"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Only raises the flag. Execute's wait loop acts on it at its next 100 ms check, and
        ' CancelNumber keeps the current row for the workers' Catch blocks.
        CancelFlag = True
        CancelNumber = Me.Executing_number

    End Sub
#End Region

#Region "メニュー項目"

    Private Sub cmnuItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuItemDelete.Click
        Dim i As Integer = 0

        ' Walks backwards so that removing a row does not shift rows not yet visited. Running
        ' (Yellow) rows are never removed.
        For i = lvFileList.Items.Count - 1 To 0 Step -1
            If lvFileList.Items(i).Selected AndAlso lvFileList.Items(i).BackColor <> Color.Yellow Then
                lvFileList.Items(i).Remove()

            End If
        Next
        ' Menu states follow whether any rows remain, as in LoadExtSetting.
        If lvFileList.Items.Count = 0 Then
            cmnuExecCondition.Enabled = False
            cmnuCompleteTerm.Enabled = False
            cmnuItemDelete.Enabled = False
            cmnuEdit.Enabled = False
            cmnuKill.Enabled = False
            cmnuOpen.Enabled = False
            cmnuAddPID.Enabled = True
        Else
            cmnuExecCondition.Enabled = True
            cmnuCompleteTerm.Enabled = True
            cmnuItemDelete.Enabled = True
            cmnuEdit.Enabled = True
            cmnuKill.Enabled = True
            cmnuOpen.Enabled = True
            cmnuAddPID.Enabled = True
        End If

    End Sub
    Private Sub btnSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetting.Click
        ' Reuses the single settings form, placed 100 pixels from this form's corner and shown
        ' modeless.
        Setting.Top = Me.Top + 100
        Setting.Left = Me.Left + 100
        Setting.Visible = True
    End Sub

#End Region

#Region "フォームの読み込み・終了"
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel comes first so a running Execute and Wait_CPU_Low stop. SaveExtSetting then marks
        ' rows in a transient status as failed before writing them out.
        CancelFlag = True
        SaveExtSetting()

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadExtSetting()
        ' KeyPreview lets frmMain_KeyUp see Ctrl+V even while the list view has focus.
        Me.KeyPreview = True
    End Sub
#End Region

#Region "Subroutine"

    Public Sub AddSetting()
        ' Sorting is off while filling, because a sorted ListView inserts new items in sort order
        ' and Items(Count - 1) would not be the row just added. Rules whose column 5 equals
        ' Setting.cbGroup.Text are copied with all six columns.
        Setting.lvExtSetting.Sorting = SortOrder.None
        Setting.lvExtSetting.Items.Clear()
        For i As Integer = 0 To (Setting.lvAllSetting.Items.Count - 1)
            If (Setting.cbGroup.Text = Setting.lvAllSetting.Items(i).SubItems(5).Text) Then
                Setting.lvExtSetting.Items.Add(Setting.lvAllSetting.Items(i).SubItems(0).Text)
                For j As Integer = 1 To 5
                    Setting.lvExtSetting.Items(Setting.lvExtSetting.Items.Count - 1).SubItems.Add(Setting.lvAllSetting.Items(i).SubItems(j).Text)
                Next
            End If
        Next

        ' Turning sorting back on reorders the rules. The drop and paste handlers find "/default"
        ' by scanning, not by position.
        Setting.lvExtSetting.Sorting = SortOrder.Ascending

    End Sub
    ''' <summary>
    ''' Parses one record of six fields, each ended by "||", into a new lvAllSetting row. Example:
    ''' "rar||アプリ終了||&lt;app&gt;||&lt;template&gt;||AppPath+Commandで実行||_標準||" gives the text "rar"
    ''' and five sub-items. A record with fewer than six "||" makes IndexOf return -1, and Substring
    ''' then throws.
    ''' </summary>
    Public Sub AddAllSetting(ByVal AllStr As String)
        Dim Pos As Integer = 0
        Dim SetText As String
        Setting.lvAllSetting.Sorting = SortOrder.None
        Pos = AllStr.IndexOf("||")
        SetText = AllStr.Substring(0, Pos)
        Setting.lvAllSetting.Items.Add(SetText)
        ' The rest after the separator is kept for the next field; after the sixth field it is
        ' empty.
        AllStr = AllStr.Substring(Pos + 2, Len(AllStr) - (Pos + 2))
        For i As Integer = 1 To 5

            Pos = AllStr.IndexOf("||")
            SetText = AllStr.Substring(0, Pos)
            Setting.lvAllSetting.Items(Setting.lvAllSetting.Items.Count - 1).SubItems.Add(SetText)
            AllStr = AllStr.Substring(Pos + 2, Len(AllStr) - (Pos + 2))

        Next
        Setting.lvAllSetting.Sorting = SortOrder.Ascending
    End Sub

    ''' <summary>
    ''' Same six-field format, for a saved queue row: status, wait mode, command, path, application
    ''' path and launch style.
    ''' </summary>
    Public Sub AddList(ByVal AllStr As String)
        Dim Pos As Integer = 0
        Dim SetText As String
        Pos = AllStr.IndexOf("||")
        SetText = AllStr.Substring(0, Pos)
        Me.lvFileList.Items.Add(SetText)
        AllStr = AllStr.Substring(Pos + 2, Len(AllStr) - (Pos + 2))
        For i As Integer = 1 To 5
            Pos = AllStr.IndexOf("||")
            SetText = AllStr.Substring(0, Pos)
            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(SetText)
            AllStr = AllStr.Substring(Pos + 2, Len(AllStr) - (Pos + 2))

        Next
    End Sub

    ''' <summary>
    ''' Rebuilds GroupList from the rule table's column 5, skipping names already present.
    ''' </summary>
    Public Sub GetGroupList()
        Dim Pos As Integer = 0
        GroupList.Clear()
        For i As Integer = 0 To (Setting.lvAllSetting.Items.Count - 1)
            Pos = GroupList.IndexOf(Setting.lvAllSetting.Items(i).SubItems(5).Text)
            If Pos = -1 Then
                GroupList.Add(Setting.lvAllSetting.Items(i).SubItems(5).Text)
            End If
        Next
    End Sub

#End Region

#Region "コマンド作成"
    Private Function CommandBuild(ByRef data As String()) As String
        '条件

        Dim AppPath As String = data(0)
        Dim Path As String = data(1)

        '%app_path% アプリケーションパス
        '%file_path% ファイルパス（フル）
        '%parent_path% 親フォルダ（ファイルの場所のフルパス）
        '%parentname% 親フォルダ（フォルダ名のみ）
        '%filename% ファイル名
        '%filename_base% ファイル名（拡張子除く）
        '%filename_ext% 拡張子（切り出し）
        '%drive% ドライブ付きのパス

        Dim NewCmd As String
        Dim AppDrive As String
        Dim DataCmd As String = data(2)
        Dim Extention As String
        Dim FileBase As String
        Dim ParentPath As String
        Dim FileName As String
        Dim ParentName As String

        If Path.Substring(0, 2) = "\\" Then
            AppDrive = ""
        Else
            AppDrive = Path.Substring(0, 2)
        End If

        'ファイルパス
        'ディレクトリ
        If System.IO.Directory.Exists(data(1)) Then
            If Path.Substring(Len(Path) - 1, 1) = "\" Then
                ParentPath = Path
                ParentName = Path
            Else
                ParentPath = System.IO.Path.GetDirectoryName(Path)
                ParentName = System.IO.Path.GetFileName(ParentPath)
            End If
            Extention = ""
            Dim pos As Integer = 0
            Do
                pos = Path.IndexOf("\", pos) + 1
            Loop While Path.IndexOf("\", pos) <> -1
            FileBase = Path.Substring(pos, Len(Path) - pos)
            FileName = FileBase
        Else
            ParentPath = System.IO.Path.GetDirectoryName(Path)
            Extention = System.IO.Path.GetExtension(Path)
            FileBase = System.IO.Path.GetFileNameWithoutExtension(Path)
            FileName = System.IO.Path.GetFileName(Path)
            ParentName = System.IO.Path.GetFileName(ParentPath)

        End If
        If ParentPath.Substring(Len(ParentPath) - 1, 1) = "\" Then
            ParentPath = ParentPath.Substring(0, Len(ParentPath) - 1)
            ParentName = ParentPath
        End If
        If Len(Extention) > 1 Then
            Extention = Extention.Substring(1, Len(Extention) - 1)
        Else
            Extention = ""
        End If

        NewCmd = DataCmd.Replace("%app_path%", AppPath)
        NewCmd = NewCmd.Replace("%file_path%", Path)
        NewCmd = NewCmd.Replace("%parent_path%", ParentPath)
        NewCmd = NewCmd.Replace("%parentname%", ParentName)
        NewCmd = NewCmd.Replace("%filename%", FileName)
        NewCmd = NewCmd.Replace("%filename_base%", FileBase)
        NewCmd = NewCmd.Replace("%filename_ext%", Extention)
        NewCmd = NewCmd.Replace("%drive%", AppDrive)
        NewCmd = NewCmd.Replace("%crlf%", vbNewLine)

        CommandBuild = NewCmd

    End Function
#End Region

    ''' <summary>
    ''' Fills the rule table, the queue and the window-style menu from ExecS.config beside the
    ''' executable. If the file is missing or holds no rules, it uses the four built-in rules of
    ''' group "_標準"; a missing file is then written at once. Whichever branch ran, it ends by
    ''' rebuilding both group lists and lvExtSetting.
    ''' </summary>
    Public Sub LoadExtSetting()
        Me.Text = VersionNumber
        ' Built-in rules in AddAllSetting's six-field format: extension, wait mode, application
        ' path, command template, launch style and group.
        Dim DefaultSetting As String() = New String(3) {}
        Dim strApPath As String
        DefaultSetting(0) = "rar||アプリ終了||C:\Program Files\WinRAR\WinRAR.exe||X -y -o- -p- -av- " & Chr(34) & "%" & _
            "file_path%" & Chr(34) & " " & Chr(34) & "%parent_path%\" & Chr(34) & "||AppPath+Commandで実行" & _
            "||_標準||"
        DefaultSetting(1) = "par2||CPU低負荷||C:\Program Files\QuickPar\QuickPar.exe||%file_path%" & "||Commandを" & _
            "そのまま実行||_標準||"
        DefaultSetting(2) = "bat||アプリ終了||||%file_path%" & "||Commandをそのまま実" & _
            "行||_標準||"
        DefaultSetting(3) = "zip||アプリ終了||C:\Program Files\WinRAR\WinRAR.exe||" & Chr(34) & "%app_path%" & _
            Chr(34) & " X -y -o- -p- -av- " & Chr(34) & "%file_path%" & Chr(34) & " " & Chr(34) & "%p" & _
            "arent_path%\%filename_base%\" & Chr(34) & "||CommandをCMD.EXEに渡す||_標準||"


        ' Cleared first; if ExtSet is still empty after LoadFromXmlFile, the built-in rules are
        ' used.
        USettings.Instance.ExtSet = ""
        Me.GroupList.Clear()
        Setting.lvAllSetting.Items.Clear()
        strApPath = System.IO.Path.GetDirectoryName(Application.ExecutablePath)

        If System.IO.File.Exists(strApPath & "\ExecS.config") Then
            USettings.LoadFromXmlFile()
            If USettings.Instance.WinCond = "WinCond" Then
                USettings.Instance.WinCond = "通常"
                cmnuWinNormal.Checked = True
                cmnuWinMinimize.Checked = False
                cmnuWinHide.Checked = False
            End If
            If USettings.Instance.ExtSet = "" Then
                For i As Integer = 0 To 3
                    AddAllSetting(DefaultSetting(i))
                Next
                USettings.Instance.Group = "_標準"
                Me.cbMainGroup.Items.Add(USettings.Instance.Group)
                Me.cbMainGroup.Text = USettings.Instance.Group
                Setting.cbGroup.Items.Add(USettings.Instance.Group)
                Setting.cbGroup.SelectedIndex = 0
            Else
                Dim SetPos As Integer = 0
                Dim SplitGroup As String = USettings.Instance.ExtSet
                Dim SplitData As String
                ' Each record ends with "@@". The first record is split off before the loop, and
                ' the empty text after the last "@@" is not parsed, so "A@@B@@" yields A and B.
                SetPos = SplitGroup.IndexOf("@@")
                SplitData = SplitGroup.Substring(0, SetPos)
                AddAllSetting(SplitData)
                SplitGroup = SplitGroup.Substring(SetPos + 2, Len(SplitGroup) - (SetPos + 2))
                SetPos = SplitGroup.IndexOf("@@")
                Do While SetPos <> -1
                    SplitData = SplitGroup.Substring(0, SetPos)
                    AddAllSetting(SplitData)
                    SplitGroup = SplitGroup.Substring(SetPos + 2, Len(SplitGroup) - (SetPos + 2))
                    SetPos = SplitGroup.IndexOf("@@")
                Loop

                ' Saved rows come back with their statuses. SaveExtSetting already turned
                ' transient statuses into "完了(異常終了)", so each restored row is waiting, finished or
                ' cancelled.
                If (USettings.Instance.List <> "") And (USettings.Instance.List <> "List") Then

                    SplitGroup = USettings.Instance.List
                    SetPos = SplitGroup.IndexOf("@@")
                    SplitData = SplitGroup.Substring(0, SetPos)
                    AddList(SplitData)
                    SplitGroup = SplitGroup.Substring(SetPos + 2, Len(SplitGroup) - (SetPos + 2))
                    SetPos = SplitGroup.IndexOf("@@")
                    Do While SetPos <> -1
                        SplitData = SplitGroup.Substring(0, SetPos)
                        AddList(SplitData)
                        SplitGroup = SplitGroup.Substring(SetPos + 2, Len(SplitGroup) - (SetPos + 2))
                        SetPos = SplitGroup.IndexOf("@@")
                    Loop

                    Dim Cond As String
                    For i As Integer = 0 To (Me.lvFileList.Items.Count - 1)
                        ' A two-character status is "完了" (green) or "中止" (pink). Longer statuses
                        ' starting with "完" are failure texts and turn pink, such as "完了(OPEN異常)".
                        ' "実行待ち" stays uncoloured.
                        If Len(Me.lvFileList.Items(i).Text) = 2 Then


                            Cond = Me.lvFileList.Items(i).Text
                            If Cond = "完了" Then
                                Me.lvFileList.Items(i).BackColor = Color.PaleGreen
                            ElseIf Cond = "中止" Then
                                Me.lvFileList.Items(i).BackColor = Color.LightPink
                            End If
                        ElseIf Me.lvFileList.Items(i).Text.Substring(0, 1) = "完" Then
                            Me.lvFileList.Items(i).BackColor = Color.LightPink
                        End If
                    Next
                End If
                ' Restores the exclusive window-style choice that SaveExtSetting stored as text.
                Select Case USettings.Instance.WinCond
                    Case "通常"
                        cmnuWinNormal.Checked = True
                        cmnuWinMinimize.Checked = False
                        cmnuWinHide.Checked = False
                    Case "最小化"
                        cmnuWinNormal.Checked = False
                        cmnuWinMinimize.Checked = True
                        cmnuWinHide.Checked = False
                    Case "表示なし"
                        cmnuWinNormal.Checked = False
                        cmnuWinMinimize.Checked = False
                        cmnuWinHide.Checked = True
                End Select
            End If

        Else

            For i As Integer = 0 To 3
                AddAllSetting(DefaultSetting(i))
            Next
            USettings.Instance.Group = "_標準"
            USettings.Instance.WinCond = "通常"
            Me.cbMainGroup.Items.Add(USettings.Instance.Group)
            Me.cbMainGroup.Text = USettings.Instance.Group
            Setting.cbGroup.Items.Add(USettings.Instance.Group)
            Setting.cbGroup.SelectedIndex = 0
            Me.cmnuWinNormal.Checked = True
            Me.cmnuWinMinimize.Checked = False
            Me.cmnuWinHide.Checked = False
            ' Writes the new config, so the next start takes the file branch.
            SaveExtSetting()


        End If
        ' Both group combo boxes are rebuilt from the rules actually loaded, replacing any items
        ' the branches above added.
        Me.GetGroupList()
        Me.cbMainGroup.Items.Clear()
        Setting.cbGroup.Items.Clear()
        For i As Integer = 0 To (Me.GroupList.Count - 1)
            Me.cbMainGroup.Items.Add(Me.GroupList(i))
            Setting.cbGroup.Items.Add(Me.GroupList(i))
        Next
        ' IndexOf gives -1 when the saved group has no rules, which leaves the box with no
        ' selection.
        Setting.cbGroup.SelectedIndex = Setting.cbGroup.Items.IndexOf(USettings.Instance.Group)
        Me.cbMainGroup.SelectedIndex = Me.GroupList.IndexOf(USettings.Instance.Group)
        ' Refills lvExtSetting with the rules of the settings form's selected group.
        AddSetting()
        If Me.lvFileList.Items.Count = 0 Then
            Me.cmnuExecCondition.Enabled = False
            Me.cmnuCompleteTerm.Enabled = False
            Me.cmnuItemDelete.Enabled = False
            Me.cmnuEdit.Enabled = False
            Me.cmnuKill.Enabled = False
            Me.cmnuOpen.Enabled = False
            Me.cmnuAddPID.Enabled = True
        Else
            Me.cmnuExecCondition.Enabled = True
            Me.cmnuCompleteTerm.Enabled = True
            Me.cmnuItemDelete.Enabled = True
            Me.cmnuEdit.Enabled = True
            Me.cmnuKill.Enabled = True
            Me.cmnuOpen.Enabled = True
            Me.cmnuAddPID.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Writes every rule and every queue row as six "||"-ended fields, each record ended by "@@",
    ''' which is the format LoadExtSetting splits. Example rule record:
    ''' "rar||アプリ終了||&lt;app&gt;||&lt;template&gt;||AppPath+Commandで実行||_標準||@@".
    ''' </summary>
    Private Sub SaveExtSetting()
        Dim CommandStr As String = ""
        USettings.Instance.ExtSet = ""
        For i As Integer = 0 To (Setting.lvAllSetting.Items.Count - 1)
            For j As Integer = 0 To 5
                USettings.Instance.ExtSet = USettings.Instance.ExtSet & Setting.lvAllSetting.Items(i).SubItems(j).Text & "||"
            Next
            USettings.Instance.ExtSet = USettings.Instance.ExtSet & "@@"
        Next

        USettings.Instance.List = ""
        For i As Integer = 0 To (Me.lvFileList.Items.Count - 1)

            ' Transient statuses such as "開始", "終了待ち" or a "35ms" reading are rewritten as
            ' "完了(異常終了)" in the list itself before saving, so Execute skips those rows on the next
            ' start. "実行待ち" is kept, because it begins with "実行".
            CommandStr = Me.lvFileList.Items(i).Text.Substring(0, 2)
            If (CommandStr <> "完了") And (CommandStr <> "中止") And (CommandStr <> "実行") Then
                Me.lvFileList.Items(i).Text = "完了(異常終了)"
            End If


            ' Only columns 0 to 5 are written.
            For j As Integer = 0 To 5
                USettings.Instance.List = USettings.Instance.List & Me.lvFileList.Items(i).SubItems(j).Text & "||"


            Next
            USettings.Instance.List = USettings.Instance.List & "@@"
        Next


        ' GroupIndex follows cbMainGroup's selection. With no group selected, as when the saved group
        ' no longer exists or its records were deleted, the group last read or saved is kept.
        If Me.cbMainGroup.SelectedIndex <> -1 Then USettings.Instance.Group = Me.cbMainGroup.Items(Me.GroupIndex)

        ' Stored as text so that LoadExtSetting's Select Case can restore the checked item.
        If cmnuWinNormal.Checked Then
            USettings.Instance.WinCond = "通常"
        ElseIf cmnuWinMinimize.Checked Then
            USettings.Instance.WinCond = "最小化"
        Else
            USettings.Instance.WinCond = "表示なし"
        End If

        USettings.SaveToXmlFile()

    End Sub

#Region " メニュー処理 "

    Private Sub cmnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuEdit.Click
        ' Without a selection nothing happens; a running row gets CantEditDialog instead of
        ' ItemEdit.
        If Me.lvFileList.SelectedItems.Count = 0 Then Exit Sub
        If lvFileList.SelectedItems(0).BackColor = Color.Yellow Then
            Dim editdialog As New CantEditDialog
            editdialog.ShowDialog(Me)
            editdialog.Dispose()
        Else

            Dim editForm As New ItemEdit
            editForm.ShowDialog(Me)
            editForm.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Selected rows that are not running go back to "実行待ち" on white, so the next run, or the next
    ''' pass of a current run, runs them again.
    ''' </summary>
    Private Sub cmnuWaiting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuWaiting.Click
        For i As Integer = 0 To (Me.lvFileList.Items.Count - 1)

            If Me.lvFileList.Items(i).Selected And (Me.lvFileList.Items(i).BackColor <> Color.Yellow) Then
                Me.lvFileList.Items(i).SubItems(0).Text = "実行待ち"
                Me.lvFileList.Items(i).BackColor = Color.White
            End If
        Next

    End Sub

    ''' <summary>
    ''' Marks selected rows that are not running as done; Execute skips them because their status
    ''' starts with "完了".
    ''' </summary>
    Private Sub cmnuComplete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuComplete.Click
        For i As Integer = 0 To (Me.lvFileList.Items.Count - 1)

            If Me.lvFileList.Items(i).Selected And (Me.lvFileList.Items(i).BackColor <> Color.Yellow) Then
                Me.lvFileList.Items(i).SubItems(0).Text = "完了"
                Me.lvFileList.Items(i).BackColor = Color.PaleGreen
            End If
        Next
    End Sub

    ''' <summary>
    ''' Execute reads the wait mode only when it reaches a row, so a waiting row can be switched
    ''' during a run.
    ''' </summary>
    Private Sub CPU低負荷_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles CPU低負荷.Click
        For i As Integer = 0 To (lvFileList.Items.Count - 1)

            If lvFileList.Items(i).Selected And (lvFileList.Items(i).BackColor <> Color.Yellow) Then
                lvFileList.Items(i).SubItems(1).Text = "CPU低負荷"
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same rule as CPU低負荷_Click1, for the "アプリ終了" wait mode.
    ''' </summary>
    Private Sub アプリ終了_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles アプリ終了.Click
        For i As Integer = 0 To (lvFileList.Items.Count - 1)

            If lvFileList.Items(i).Selected And (lvFileList.Items(i).BackColor <> Color.Yellow) Then
                lvFileList.Items(i).SubItems(1).Text = "アプリ終了"
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same rule, for the "強制終了" wait mode.
    ''' </summary>
    Private Sub 強制終了_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles 強制終了.Click
        For i As Integer = 0 To (lvFileList.Items.Count - 1)

            If lvFileList.Items(i).Selected And (lvFileList.Items(i).BackColor <> Color.Yellow) Then
                lvFileList.Items(i).SubItems(1).Text = "強制終了"
            End If
        Next
    End Sub

#End Region

#Region "cbMainGroup"
    ''' <summary>
    ''' Handles both events, so GroupIndex follows the box whether a group is typed or chosen.
    ''' </summary>
    Private Sub cbMainGroup_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMainGroup.TextChanged, cbMainGroup.SelectedIndexChanged
        Me.GroupIndex = Me.cbMainGroup.SelectedIndex
        Console.WriteLine(GroupIndex)
    End Sub
#End Region

#Region "ウィンドウ状態"
    ''' <summary>
    ''' The three window-style items act as one choice. Clicking the checked item changes nothing;
    ''' clicking another checks it and clears the rest. The workers read these items when they build
    ''' ProcessStartInfo.
    ''' </summary>
    Private Sub cmnuWinNormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuWinNormal.Click
        If cmnuWinNormal.Checked = True Then Return
        cmnuWinNormal.Checked = True
        cmnuWinMinimize.Checked = False
        cmnuWinHide.Checked = False

    End Sub
    Private Sub cmnuWinMinimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuWinMinimize.Click
        If cmnuWinMinimize.Checked = True Then Return
        cmnuWinNormal.Checked = False
        cmnuWinMinimize.Checked = True
        cmnuWinHide.Checked = False
    End Sub

    Private Sub cmnuWinHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuWinHide.Click
        If cmnuWinHide.Checked = True Then Return
        cmnuWinNormal.Checked = False
        cmnuWinMinimize.Checked = False
        cmnuWinHide.Checked = True
    End Sub
#End Region

#Region "KanryouMenuOpening"
    ''' <summary>
    ''' Only a single selection changes the menu: for the running row Kill is shown and Edit
    ''' disabled, and for any other row the reverse. A multiple selection keeps the previous state.
    ''' </summary>
    Private Sub cmnuKanryou_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuKanryou.Opening
        If lvFileList.SelectedItems.Count = 1 Then
            If lvFileList.SelectedItems(0).BackColor = Color.Yellow Then
                cmnuKill.Visible = True
                cmnuEdit.Enabled = False
            Else
                cmnuKill.Visible = False
                cmnuEdit.Enabled = True
            End If
        End If
    End Sub
#End Region

#Region "cmnuKill"
    ''' <summary>
    ''' Kills ReturnValueP, the process of the current run, whichever row is selected. The row's
    ''' worker then writes the outcome through its own handling.
    ''' </summary>
    Private Sub cmnuKill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuKill.Click
        If Me.ReturnValueP IsNot Nothing AndAlso Not Me.ReturnValueP.HasExited Then Me.ReturnValueP.Kill()
    End Sub
#End Region

    ''' <summary>
    ''' Explorer's /select switch opens the folder with the row's path from column 3 highlighted.
    ''' Only a single selection is handled.
    ''' </summary>
    Private Sub cmnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuOpen.Click
        Dim fr As String
        If lvFileList.SelectedItems.Count <> 1 Then
            Return
        End If
        fr = lvFileList.SelectedItems(0).SubItems(3).Text
        Process.Start("EXPLORER.EXE", "/select,/e," & Chr(34) & fr & Chr(34))

    End Sub

    Private Sub cmnuAddPID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuAddPID.Click
        Dim AddPIDF As New AddPID
        AddPIDF.ShowDialog(Me)
        ' The dialog is shown modally and disposed as soon as it closes.
        AddPIDF.Dispose()
    End Sub

    Private Sub cmnuiWait_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuiWait.Click
        Dim SetWaitTime As New SetWaitTime
        SetWaitTime.ShowDialog(Me)
        SetWaitTime.Dispose()
        ' The caption is rebuilt from WaitTime after the dialog closes, so 15 gives "待ち時間=15秒",
        ' and the item is left unchecked.
        cmnuiWait.Text = "待ち時間=" & WaitTime.ToString & "秒"
        cmnuiWait.Checked = False
    End Sub

    ''' <summary>
    ''' Cuts toward zero at iDigits decimals. Example: 3.789 with 2 digits gives 378.9, floored to
    ''' 378, so 3.78; -3.789 is raised by Ceiling to -378, so -3.78.
    ''' </summary>
    Public Shared Function ToRoundDown(ByVal dValue As Double, ByVal iDigits As Integer) As Double
        Dim dCoef As Double = System.Math.Pow(10, iDigits)
        If dValue > 0 Then
            Return System.Math.Floor(dValue * dCoef) / dCoef
        Else
            Return System.Math.Ceiling(dValue * dCoef) / dCoef
        End If
    End Function


    ''' <summary>
    ''' アップキー(ペースト)が発生したとき
    ''' </summary>
    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        'ctrl+key算出
        If e.KeyCode = Keys.V AndAlso e.Control = True Then
            'クリップボードにファイル一覧データがある場合
            If Clipboard.ContainsFileDropList() Then
                'クリップボードからファイル一覧取得
                Dim oFileList As Collections.Specialized.StringCollection = Clipboard.GetFileDropList()
                ' Same rule lookup as lvFileList_DragDrop, applied to the clipboard's file list.
                ' Unlike a drop, a drive root is not filtered out: it gets the "/folder" key.
                Dim data As String()
                Dim Extention As String
                Dim Target As String() = New String(2) {}
                Dim index As Integer = -1
                Dim Command As String
                Dim i As Integer


                'data配列にコレクションのデータを代入
                ReDim data(oFileList.Count - 1)
                ' Copies the StringCollection into an array so the loop below can index it like
                ' the drop handler's array.
                For i = 0 To oFileList.Count - 1
                    data(i) = oFileList.Item(i).ToString()
                Next


                ' Same group sync as the drop handler, so lvExtSetting holds the rules of
                ' cbMainGroup's group.
                Setting.cbGroup.Text = Me.cbMainGroup.Text
                Me.AddSetting()

                For j As Integer = 0 To data.Length - 1

                    Extention = System.IO.Path.GetExtension(data(j)).ToLower() '拡張子を変数Extentionに代入
                    If System.IO.Directory.Exists(data(j)) Then
                        Extention = "/folder"
                    ElseIf Len(Extention) > 1 Then
                        Extention = Extention.Substring(1, Len(Extention) - 1) '最初の文字列の除去
                    Else
                        Extention = "/none"
                    End If

                    Me.lvFileList.Items.Add("実行待ち") '項目追加

                    For k As Integer = 0 To (Setting.lvExtSetting.Items.Count - 1)
                        If Setting.lvExtSetting.Items(k).Text = "/default" Then
                            index = k
                        End If
                        ' A match fills columns 1 to 5 from the rule, in the same order as for a
                        ' drop.
                        If (Extention = Setting.lvExtSetting.Items(k).Text) Then
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Setting.lvExtSetting.Items(k).SubItems(1).Text)
                            Target(0) = Setting.lvExtSetting.Items(k).SubItems(2).Text
                            Target(1) = data(j)
                            Target(2) = Setting.lvExtSetting.Items(k).SubItems(3).Text
                            Command = CommandBuild(Target)
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Command)
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(data(j))
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Setting.lvExtSetting.Items(k).SubItems(2).Text)
                            Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Setting.lvExtSetting.Items(k).SubItems(4).Text)

                        ElseIf k = Setting.lvExtSetting.Items.Count - 1 Then
                            If index <> -1 Then
                                Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Setting.lvExtSetting.Items(index).SubItems(1).Text)
                                Target(0) = Setting.lvExtSetting.Items(index).SubItems(2).Text
                                Target(1) = data(j)
                                Target(2) = Setting.lvExtSetting.Items(index).SubItems(3).Text
                                Command = CommandBuild(Target)
                                Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Command)
                                Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(data(j))
                                Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Setting.lvExtSetting.Items(index).SubItems(2).Text)
                                Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(Setting.lvExtSetting.Items(index).SubItems(4).Text)
                            Else
                                Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add("CPU低負荷")
                                Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(data(j))
                                Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add(data(j))
                                Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add("")
                                Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.Add("Commandをそのまま実行")
                            End If
                        End If
                    Next
                    ' An empty table, as when no group is selected, has no row for the loop above to
                    ' reach, so the row gets the columns used when there is no "/default" row.
                    If Setting.lvExtSetting.Items.Count = 0 Then Me.lvFileList.Items(Me.lvFileList.Items.Count - 1).SubItems.AddRange(New String() {"CPU低負荷", data(j), data(j), "", "Commandをそのまま実行"})
                Next

                cmnuExecCondition.Enabled = True
                cmnuCompleteTerm.Enabled = True
                ' Deleting stays off while a run is active.
                If Me.Executing_number = -1 Then
                    cmnuItemDelete.Enabled = True
                End If
                cmnuEdit.Enabled = True
                cmnuKill.Enabled = True
                cmnuOpen.Enabled = True
                cmnuAddPID.Enabled = True

                Me.lvFileList.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
                Me.lvFileList.EnsureVisible(Me.lvFileList.Items.Count - 1)
                ' During a run the title count is refreshed so that it includes the pasted rows.
                If Len(Me.Text) <> Len(VersionNumber) Then
                    Me.Text = (Me.Executing_number + 1).ToString & "/" & Me.lvFileList.Items.Count.ToString & "処理中..." & VersionNumber
                End If


            End If
        End If
    End Sub

End Class
