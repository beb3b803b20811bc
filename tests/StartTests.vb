Imports System.IO

Public Class StartTests
    <Fact>
    Public Sub StartWithoutConfigWritesBuiltInRecordsAndReadsThemBack()
        ' With no argument the config file is deleted, so the program starts from its built-in
        ' records.
        Dim f = Program.Start()
        Ui(Sub()
               Assert.Equal("ExecS 0.2.3.03", f.Text)
               ' Reads back the file the program wrote at start-up.
               ExecS.USettings.LoadFromXmlFile()
               Dim records = ExecS.USettings.Instance.ExtSet.Split({"@@"}, StringSplitOptions.RemoveEmptyEntries)
               ' The built-in records are rar, par2, bat and zip, in that order. Each one ends
               ' with group "_標準" and an empty last field.
               Assert.Equal({"rar", "par2", "bat", "zip"}, records.Select(Function(r) r.Split({"||"}, StringSplitOptions.None)(0)))
               Assert.All(records, Sub(r) Assert.EndsWith("||_標準||", r))
               Assert.Equal("通常", ExecS.USettings.Instance.WinCond)
           End Sub)
        ' Starting again from the written file must give the same four records, with "_標準" chosen
        ' in both windows and the normal window state checked.
        f = Program.Start(File.ReadAllText(ConfigPath))
        Ui(Sub()
               Assert.Equal({"bat", "par2", "rar", "zip"}, f.Setting.lvAllSetting.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(s) s))
               Assert.Equal("_標準", f.cbMainGroup.Text)
               Assert.Equal("_標準", f.Setting.cbGroup.Text)
               Assert.True(f.cmnuWinNormal.Checked)
           End Sub)
    End Sub
End Class
