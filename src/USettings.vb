' Keeps four string settings in one shared USettings object and saves or loads it as an XML file,
' a binary file or a registry value under the current user. Every load deserializes a fresh object
' and replaces Instance with it, and every save writes whatever Instance holds. Both file formats
' use the same path, so a load must use the format of the last save to that file. The binary and
' registry loads pass each type name through SettingsBinder, which accepts only USettings.
Imports System
Imports System.IO
Imports System.Xml.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms
Imports Microsoft.Win32

''' <summary>
''' アプリケーション設定を実現するクラス
''' </summary>
<Serializable()> _
Public Class USettings
    ''' <summary>
    ''' Each of the four properties defaults to its own name, for example Group = "Group".
    ''' XmlSerializer stores them through the public properties, and BinaryFormatter stores them
    ''' through the private fields.
    ''' </summary>
    Private _extset As String = "ExtSet"
    Public Property ExtSet() As String
        Get
            Return Me._extset
        End Get
        Set(ByVal value As String)
            Me._extset = value
        End Set
    End Property

    Private _group As String = "Group"
    Public Property Group() As String
        Get
            Return Me._group
        End Get
        Set(ByVal value As String)
            Me._group = value
        End Set
    End Property

    Private _list As String = "List"
    Public Property List() As String
        Get
            Return Me._list
        End Get
        Set(ByVal value As String)
            Me._list = value
        End Set
    End Property

    Private _wincond As String = "WinCond"
    Public Property WinCond() As String
        Get
            Return Me._wincond
        End Get
        Set(ByVal value As String)
            Me._wincond = value
        End Set
    End Property

    ''' <summary>
    ''' A load swaps this reference rather than copying values into the old object, so code that
    ''' kept an earlier reference still sees the earlier values.
    ''' </summary>
    <NonSerialized()> _
    Private Shared _instance As USettings = Nothing

    ''' <summary>現在の設定を表すUSettingsオブジェクト</summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Shared Property Instance() As USettings
        Get
            ' If Instance is read before any load, the object created here holds only the default
            ' names.
            If Not USettings._instance Is Nothing Then
                Return USettings._instance
            End If
            USettings._instance = New USettings()
            Return USettings._instance
        End Get
        Set(ByVal value As USettings)
            USettings._instance = value
        End Set
    End Property

    ''' <summary>
    ''' XMLファイルから設定をロードする
    ''' </summary>
    Public Shared Sub LoadFromXmlFile()
        'XMLファイルから設定を読み込む
        Dim path As String = USettings.GetSettingPath()
        ' FileMode.Open throws when the config file does not exist. The exception reaches the
        ' caller, and Instance stays as it was.
        Dim fs As New FileStream(path, FileMode.Open, FileAccess.Read)
        Dim xs As New XmlSerializer(GetType(USettings))
        'デシリアライズする
        Dim settings As Object
        ' Finally closes the stream even when deserialization throws. Instance is only replaced
        ' after a successful read.
        Try
            settings = xs.Deserialize(fs)
        Finally
            fs.Close()
        End Try

        USettings.Instance = CType(settings, USettings)
    End Sub

    ''' <summary>
    ''' XMLファイルに設定を保存する
    ''' </summary>
    Public Shared Sub SaveToXmlFile()
        'XMLファイルに設定を書き込む
        Dim path As String = USettings.GetSettingPath()
        ' FileMode.Create truncates an existing file, so the earlier settings are gone from this
        ' point even if serialization then fails.
        Dim fs As New FileStream(path, FileMode.Create, FileAccess.Write)
        Dim xs As New XmlSerializer(GetType(USettings))
        'シリアル化する
        xs.Serialize(fs, USettings.Instance)
        fs.Close()
    End Sub

    ''' <summary>
    ''' バイナリファイルから設定をロードする
    ''' </summary>
    Public Shared Sub LoadFromBinaryFile()
        'バイナリファイルから設定を読み込む
        Dim path As String = USettings.GetSettingPath()
        Dim fs As New FileStream(path, FileMode.Open, FileAccess.Read)
        Dim bf As New BinaryFormatter()
        ' The binder raises a SerializationException for any type other than USettings, and that
        ' exception ends the load.
        bf.Binder = New SettingsBinder()
        'デシリアライズする
        Dim settings As Object
        Try
            settings = bf.Deserialize(fs)
        Finally
            fs.Close()
        End Try

        USettings.Instance = CType(settings, USettings)
    End Sub

    ''' <summary>
    ''' バイナリファイルに設定を保存する
    ''' </summary>
    Public Shared Sub SaveToBinaryFile()
        'バイナリファイルに設定を書き込む
        Dim path As String = USettings.GetSettingPath()
        ' Writing uses no binder. Type checks happen only when reading.
        Dim fs As New FileStream(path, FileMode.Create, FileAccess.Write)
        Dim bf As New BinaryFormatter()
        'シリアル化する
        bf.Serialize(fs, USettings.Instance)
        fs.Close()
    End Sub

    ''' <summary>
    ''' レジストリから設定をロードする
    ''' </summary>
    Public Shared Sub LoadFromRegistry()
        'レジストリから設定を読み込む
        Dim bf As New BinaryFormatter()
        bf.Binder = New SettingsBinder()
        Dim regkey As RegistryKey = _
            USettings.GetSettingRegistry()
        ' Settings are held as the key's default, unnamed value. If nothing was saved yet,
        ' GetValue returns Nothing and the MemoryStream constructor throws. The key is closed
        ' either way.
        Try
            Dim bin As Byte() = CType(regkey.GetValue(""), Byte())
            Dim ms As New MemoryStream(bin, False)
            'デシリアライズする
            USettings.Instance = CType(bf.Deserialize(ms), USettings)
            ms.Close()
        Finally
            regkey.Close()
        End Try
    End Sub

    ''' <summary>
    ''' レジストリに設定を保存する
    ''' </summary>
    Public Shared Sub SaveToRegistry()
        'レジストリに設定を書き込む
        Dim ms As New MemoryStream()
        Dim bf As New BinaryFormatter()
        'シリアル化する
        bf.Serialize(ms, USettings.Instance)
        ' CreateSubKey opens the key or creates it under Software\CompanyName\ProductName. The
        ' empty name selects the default value, which is the same one LoadFromRegistry reads.
        Dim regkey As RegistryKey = _
            USettings.GetSettingRegistry()
        regkey.SetValue("", ms.ToArray())

        ms.Close()
        regkey.Close()
    End Sub

    ''' <summary>
    ''' 設定ファイルの保存先のパスを取得する
    ''' </summary>
    ''' <returns>保存先のパス</returns>
    Private Shared Function GetSettingPath() As String
        ' The path is ExecS.config in the executable's folder, built by plain string
        ' concatenation.
        Return Path.GetDirectoryName(Application.ExecutablePath) & "\ExecS.config"
    End Function

    ''' <summary>
    ''' 設定を保存するレジストリキーを取得する
    ''' </summary>
    ''' <returns>設定が保存されているレジストリキー</returns>
    Private Shared Function GetSettingRegistry() As RegistryKey
        'HKEY_CURRENT_USER下のキーを開く（保存のため）
        Dim regkey As RegistryKey = Registry.CurrentUser.CreateSubKey( _
            "Software\" & Application.CompanyName & "\" & Application.ProductName)
        Return regkey
    End Function

    ''' <summary>
    ''' デシリアライズで USettings 以外の型を許可しないバインダー
    ''' </summary>
    Private NotInheritable Class SettingsBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' The assembly name is ignored and only the full type name is compared, so data written by
        ''' another build of the same assembly still binds.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            If typeName = GetType(USettings).FullName Then
                Return GetType(USettings)
            End If
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type: " & typeName)
        End Function
    End Class

End Class
