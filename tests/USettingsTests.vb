Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports ExecS

''' <summary>ジョブ 15: USettings の保存と読み込み(XML ファイル、バイナリファイル、レジストリ)</summary>
Public Class USettingsTests
    ''' <summary>
    ''' Checks that USettings.Instance survives a save and load through the XML file, the binary
    ''' file and the registry, and how loading treats partial or wrong-type files. Fill puts known
    ''' values in place and Values reads them back in a fixed order for comparison.
    ''' </summary>
    Private Shared Sub Fill()
        USettings.Instance = New USettings With {.ExtSet = "e||@@", .Group = "g", .List = "l||@@", .WinCond = "最小化"}
    End Sub

    Private Shared Function Values() As String()
        Dim s = USettings.Instance
        Return {s.ExtSet, s.Group, s.List, s.WinCond}
    End Function

    <Fact>
    Public Sub EachStoreBringsBackTheSavedValues()
        Dim stores = {(Save:=New Action(AddressOf USettings.SaveToXmlFile), Load:=New Action(AddressOf USettings.LoadFromXmlFile)),
                      (Save:=New Action(AddressOf USettings.SaveToBinaryFile), Load:=New Action(AddressOf USettings.LoadFromBinaryFile)),
                      (Save:=New Action(AddressOf USettings.SaveToRegistry), Load:=New Action(AddressOf USettings.LoadFromRegistry))}
        For Each store In stores
            Fill()
            store.Save()
            ' Clearing the instance means a passing assert can only come from what Load brought
            ' back, not from values Fill left behind.
            USettings.Instance = Nothing
            store.Load()
            Assert.Equal({"e||@@", "g", "l||@@", "最小化"}, Values())
        Next
    End Sub

    <Fact>
    Public Sub XmlElementsMissingFromTheFileKeepTheirDefaults()
        File.WriteAllText(ConfigPath, "<?xml version=""1.0""?><USettings><Group>g</Group></USettings>")
        USettings.LoadFromXmlFile()
        ' Group comes from the file, while the three absent elements come back as their defaults,
        ' which here equal their property names.
        Assert.Equal({"ExtSet", "g", "List", "WinCond"}, Values())
    End Sub

    <Fact>
    Public Sub BinaryReaderRefusesOtherTypes()
        Using fs As New FileStream(ConfigPath, FileMode.Create)
            Call New BinaryFormatter().Serialize(fs, New ArrayList From {"x"})
        End Using
        Fill()
        Assert.Throws(Of SerializationException)(Sub() USettings.LoadFromBinaryFile())
        ' 読み込みに失敗したファイルは GC まで開いたままなので、次のテストのために閉じさせる
        GC.Collect()
        GC.WaitForPendingFinalizers()
        ' After the refused load, the instance still holds what Fill set.
        Assert.Equal("g", USettings.Instance.Group)
    End Sub
End Class
