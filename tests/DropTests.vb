Imports System.IO

''' <summary>ジョブ 2 と 3: ドロップと Ctrl+V で追加した行に、メインのグループの拡張子設定が付く。</summary>
Public Class DropTests
    ''' <summary>
    ''' Packs every placeholder into one command template, separated by "|". Expected() then shows
    ''' each one expanded in turn. For a.TXT, %filename%, %filename_base% and %filename_ext% become
    ''' "a.TXT", "a" and "TXT". %drive% becomes the first two characters of the path, and %crlf%
    ''' becomes vbCrLf.
    ''' </summary>
    Private Const AllPlaceholders As String = "%app_path%|%file_path%|%parent_path%|%parentname%|%filename%|%filename_base%|%filename_ext%|%drive%|%crlf%"
    ''' <summary>
    ''' Fields are split by "||" and records by "@@", in the order extension, completion condition,
    ''' app path, command, command mode and group. Group A holds "txt" and the "/folder", "/none"
    ''' and "/default" entries. Group B holds only a second "txt" record, so the chosen group
    ''' decides which record a dropped path matches.
    ''' </summary>
    Private Const Records As String =
        "txt||アプリ終了||/opt/app||" & AllPlaceholders & "||AppPath+Commandで実行||A||@@" &
        "/folder||強制終了||||dir %file_path%||CommandをCMD.EXEに渡す||A||@@" &
        "/none||CPU低負荷||||none %filename%||Commandをそのまま実行||A||@@" &
        "/default||アプリ終了||||default %filename%||Commandをそのまま実行||A||@@" &
        "txt||CPU低負荷||||other||Commandをそのまま実行||B||@@"

    Private ReadOnly Dir As String = TempDir()
    ''' <summary>
    ''' The order matters: indexes 0 to 3 line up with the rows of Expected(). They cover an
    ''' upper-case ".TXT" file, a folder, a file without an extension and an extension that no
    ''' record names.
    ''' </summary>
    Private ReadOnly Paths As String() = {Path.Combine(Dir, "a.TXT"), Path.Combine(Dir, "sub"), Path.Combine(Dir, "noext"), Path.Combine(Dir, "b.xyz")}

    Public Sub New()
        File.WriteAllText(Paths(0), "")
        Directory.CreateDirectory(Paths(1))
        File.WriteAllText(Paths(2), "")
        File.WriteAllText(Paths(3), "")
    End Sub

    ''' <summary>
    ''' Each entry is the six columns that Row joins. The first command expands to
    ''' "/opt/app|&lt;path&gt;|&lt;dir&gt;|&lt;dir name&gt;|a.TXT|a|TXT|&lt;drive&gt;|" plus a line
    ''' break, so most of the "|" in that string come from the command itself. The folder gets the
    ''' "/folder" record, "noext" gets "/none" and "b.xyz" falls back to "/default".
    ''' </summary>
    Private Function Expected() As String()
        Return {
            "実行待ち|アプリ終了|/opt/app|" & Paths(0) & "|" & Dir & "|" & Path.GetFileName(Dir) & "|a.TXT|a|TXT|" & Paths(0).Substring(0, 2) & "|" & vbCrLf & "|" & Paths(0) & "|/opt/app|AppPath+Commandで実行",
            "実行待ち|強制終了|dir " & Paths(1) & "|" & Paths(1) & "||CommandをCMD.EXEに渡す",
            "実行待ち|CPU低負荷|none noext|" & Paths(2) & "||Commandをそのまま実行",
            "実行待ち|アプリ終了|default b.xyz|" & Paths(3) & "||Commandをそのまま実行"}
    End Function

    <Fact>
    Public Sub DroppedFilesGetTheRecordOfTheMainGroup()
        ' Saving "A" as the group makes A the main group, so group B's "txt" record must not be
        ' used.
        Dim f = Program.Start(Config(Records, group:="A"))
        Ui(Sub()
               Drop(f, Paths)
               ' Reads exactly the four new rows in drop order and compares them with Expected().
               Assert.Equal(Expected(), Enumerable.Range(0, 4).Select(Function(i) Row(f.lvFileList, i)))
           End Sub)
    End Sub

    <Fact>
    Public Sub CtrlVAddsTheFilesOnTheClipboard()
        Dim f = Program.Start(Config(Records, group:="A"))
        Ui(Sub()
               Dim files As New Specialized.StringCollection()
               files.AddRange(Paths)
               Clipboard.SetFileDropList(files)
               ' Raising OnKeyUp with Control+V makes the form read the file drop list from the
               ' clipboard, and the rows must be the same as a drag-drop.
               Fire(f, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.V))
               Assert.Equal(Expected(), Enumerable.Range(0, 4).Select(Function(i) Row(f.lvFileList, i)))
           End Sub)
    End Sub

    <Fact>
    Public Sub WithoutDefaultRecordThePathItselfRunsOnCpuIdle()
        ' Group B has no "/default" record. b.xyz therefore gets no match, and its command is the
        ' path itself with condition "CPU低負荷", while a.TXT still picks B's "txt" record with
        ' command "other".
        Dim f = Program.Start(Config(Records, group:="B"))
        Ui(Sub()
               Drop(f, {Paths(3), Paths(0)})
               Assert.Equal("実行待ち|CPU低負荷|" & Paths(3) & "|" & Paths(3) & "||Commandをそのまま実行", Row(f.lvFileList, 0))
               Assert.Equal("実行待ち|CPU低負荷|other|" & Paths(0) & "||Commandをそのまま実行", Row(f.lvFileList, 1))
           End Sub)
        ' 保存されたグループが無いとメインのグループは選ばれず、拡張子設定は空になる。それでもパスそのものが実行される。
        f = Program.Start(Config(Records, group:="X"))
        Ui(Sub()
               ' Group "X" names no record, so no record is picked for b.xyz either.
               Drop(f, {Paths(3)})
               Assert.Equal("実行待ち|CPU低負荷|" & Paths(3) & "|" & Paths(3) & "||Commandをそのまま実行", Row(f.lvFileList, 0))
           End Sub)
    End Sub
End Class
