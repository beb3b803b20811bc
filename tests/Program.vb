Imports System.IO
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' テスト用の起動補助: プログラムのフォームを一つのUIスレッド(メッセージループ付き)で動かす。
''' </summary>
Public Module Program
    ''' <summary>
    ''' A hidden control owned by the single UI thread. Every Ui call runs through its Invoke, and
    ''' it is created on the first call and kept for the rest of the test run.
    ''' </summary>
    Private Pump As Control

    ''' <summary>テストホストの実行ファイルの隣にある ExecS.config</summary>
    Public ReadOnly ConfigPath As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "ExecS.config")

    ''' <summary>UIスレッドで実行して、終わるまで待つ。</summary>
    Public Sub Ui(ByVal action As Action)
        ' The first call starts the UI thread, and later calls reuse it.
        If Pump Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    ' Makes an exception from a handler propagate instead of going
                                    ' to the default thread-exception handling. Through Invoke, it
                                    ' then fails the test.
                                    Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
                                    Pump = New Control()
                                    Pump.CreateControl()
                                    ' Reading Handle forces the window handle to exist, and Invoke
                                    ' needs that handle.
                                    Dim h = Pump.Handle
                                    ' The signal comes only after the handle exists, so Invoke
                                    ' below cannot run ahead of it.
                                    ready.Set()
                                    ' A message loop with no main form runs until the process
                                    ' ends. Because the thread is a background thread, it does not
                                    ' keep the test host alive.
                                    Application.Run()
                                End Sub)
            t.IsBackground = True
            ' WinForms clipboard and drag-and-drop need a single-threaded apartment.
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
            ready.WaitOne()
        End If
        ' Invoke blocks until the action returns and rethrows its exceptions on the calling
        ' thread, so a failed Assert inside Ui fails the test.
        Pump.Invoke(action)
    End Sub

    ''' <summary>
    ''' 既定のインスタンス frmMain を作り直して表示する。config が Nothing なら ExecS.config なしで起動する。
    ''' </summary>
    Public Function Start(Optional ByVal config As String = Nothing) As ExecS.frmMain
        Dim f As ExecS.frmMain = Nothing
        Ui(Sub()
               ' Clearing the default instance makes the next read create a fresh frmMain. The
               ' file is written first, so the new form loads this config.
               ExecS.My.MyProject.Forms.frmMain = Nothing
               ' A Nothing config deletes the file, so the program starts as it would with no
               ' settings.
               If config Is Nothing Then File.Delete(ConfigPath) Else File.WriteAllText(ConfigPath, config)
               f = ExecS.My.MyProject.Forms.frmMain
               f.Show()
           End Sub)
        ' f was set inside Invoke, which has already finished when this line runs.
        Return f
    End Function

    ''' <summary>UIスレッドで、条件が成り立ったときに一度だけ実行する(実行中やダイアログ表示中も動く)。</summary>
    Public Sub [When](ByVal cond As Func(Of Boolean), ByVal action As Action)
        ' A WinForms timer ticks on the thread that creates it, which is the UI thread when called
        ' inside Ui. It keeps ticking inside modal dialog loops and during a run, and it checks
        ' every 50 ms.
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                If cond() Then
                                    ' Stopping before the action matters because the action may
                                    ' open a modal loop that pumps more ticks. Without it, the
                                    ' action could run twice.
                                    tm.Stop()
                                    action()
                                End If
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>型 T のダイアログが開いたら action で答える。</summary>
    Public Sub Answer(Of T As Form)(ByVal action As Action(Of T))
        ' Waits for a visible form of type T and answers the first visible one.
        [When](Function() Application.OpenForms.OfType(Of T).Any(Function(d) d.Visible),
               Sub() action(Application.OpenForms.OfType(Of T).First(Function(d) d.Visible)))
    End Sub

    ''' <summary>bat の標準の拡張子設定(一件)</summary>
    Public Const Bat As String = "bat||アプリ終了||||%file_path%||Commandをそのまま実行||_標準||@@"

    ''' <summary>ExecS.config の中身: 拡張子設定(レコードごとに "@@" 区切り)、実行リスト、グループ、ウィンドウ状態</summary>
    Public Function Config(ByVal extSet As String, Optional ByVal list As String = "", Optional ByVal group As String = "_標準", Optional ByVal winCond As String = "通常") As String
        ' The record strings contain characters such as "<", "&" and quotes, so extSet, group and
        ' list are XML-escaped. winCond is inserted as given.
        Dim e = Function(v As String) Security.SecurityElement.Escape(v)
        Return "<?xml version=""1.0""?><USettings><ExtSet>" & e(extSet) & "</ExtSet><Group>" & e(group) & "</Group><List>" & e(list) & "</List><WinCond>" & winCond & "</WinCond></USettings>"
    End Function

    ''' <summary>コントロールの保護された OnXxx を呼んでイベントを起こす(Handles で結ばれたハンドラが動く)。</summary>
    Public Sub Fire(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        ' Finds the non-public instance method by name on the target's type and calls it with e.
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>一覧の行の六つの列を "|" でつないだもの</summary>
    Public Function Row(ByVal list As ListView, ByVal i As Integer) As String
        ' Columns 0 to 5 are state, completion condition, command, path, app path and command
        ' mode. A row with fewer subitems throws.
        Return String.Join("|", Enumerable.Range(0, 6).Select(Function(j) list.Items(i).SubItems(j).Text))
    End Function

    ''' <summary>ファイルやフォルダを一覧にドロップする(lvFileList の DragDrop)</summary>
    Public Sub Drop(ByVal f As ExecS.frmMain, ByVal paths As String())
        ' Wraps the path array as a FileDrop DataObject and raises OnDragDrop with Copy effects,
        ' so the form's DragDrop handler runs.
        Fire(f.lvFileList, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    ''' <summary>/bin/sh -c script を AppPath+Commandで実行する実行待ちの行(AddList の形式)</summary>
    Public Function ShRow(ByVal dir As String, ByVal script As String, Optional ByVal cond As String = "アプリ終了") As String
        ' Example: ShRow(d, "exit 0") gives "実行待ち||アプリ終了||-c ""exit
        ' 0""||d||/bin/sh||AppPath+Commandで実行||". The record has no trailing "@@", so callers that
        ' build a list add it themselves.
        Return "実行待ち||" & cond & "||-c """ & script & """||" & dir & "||/bin/sh||AppPath+Commandで実行||"
    End Function

    ''' <summary>空の一時フォルダ</summary>
    Public Function TempDir() As String
        ' A GUID in "N" format is 32 hex digits with no dashes, so every call gets a new folder
        ' name.
        Dim d = Path.Combine(Path.GetTempPath(), "execs-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function
End Module
