Imports System.IO
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' テスト用の起動補助: プログラムのフォームを一つのUIスレッド(メッセージループ付き)で動かす。
''' </summary>
Public Module Program
    Private Pump As Control

    ''' <summary>テストホストの実行ファイルの隣にある ExecS.config</summary>
    Public ReadOnly ConfigPath As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "ExecS.config")

    ''' <summary>UIスレッドで実行して、終わるまで待つ。</summary>
    Public Sub Ui(ByVal action As Action)
        If Pump Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
                                    Pump = New Control()
                                    Pump.CreateControl()
                                    Dim h = Pump.Handle
                                    ready.Set()
                                    Application.Run()
                                End Sub)
            t.IsBackground = True
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
            ready.WaitOne()
        End If
        Pump.Invoke(action)
    End Sub

    ''' <summary>
    ''' 既定のインスタンス frmMain を作り直して表示する。config が Nothing なら ExecS.config なしで起動する。
    ''' </summary>
    Public Function Start(Optional ByVal config As String = Nothing) As ExecS.frmMain
        Dim f As ExecS.frmMain = Nothing
        Ui(Sub()
               ExecS.My.MyProject.Forms.frmMain = Nothing
               If config Is Nothing Then File.Delete(ConfigPath) Else File.WriteAllText(ConfigPath, config)
               f = ExecS.My.MyProject.Forms.frmMain
               f.Show()
           End Sub)
        Return f
    End Function

    ''' <summary>UIスレッドで、条件が成り立ったときに一度だけ実行する(実行中やダイアログ表示中も動く)。</summary>
    Public Sub [When](ByVal cond As Func(Of Boolean), ByVal action As Action)
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                If cond() Then
                                    tm.Stop()
                                    action()
                                End If
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>型 T のダイアログが開いたら action で答える。</summary>
    Public Sub Answer(Of T As Form)(ByVal action As Action(Of T))
        [When](Function() Application.OpenForms.OfType(Of T).Any(Function(d) d.Visible),
               Sub() action(Application.OpenForms.OfType(Of T).First(Function(d) d.Visible)))
    End Sub
End Module
