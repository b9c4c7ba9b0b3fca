Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' オプション設定。アプリフォルダの option.config に XML で保存します。
''' </summary>
Public Class Settings

    ''' <summary>
    ''' This is the one shared instance. ReadOptionFile replaces the object, so callers must read
    ''' Settings.Instance each time rather than keep a reference.
    ''' </summary>
    Public Shared Property Instance As New Settings

    '' 読込
    Public Property TimeOut As Integer = TIMEOUT_DEFAULT
    ''' <summary>
    ''' The initializers give the defaults both for a new object and for elements missing from the
    ''' file, because XmlSerializer sets only the elements present.
    ''' </summary>
    Public Property IndicationSearchType As IndicationSearchTypes = IndicationSearchTypes.Distance
    Public Property IndicationViewType As IndicationViewTypes = IndicationViewTypes.View_Enable

    '' URL
    Public Property TopURL As String = TOP_URL_DEFAULT
    Public Property LoginURL As String = LOGIN_URL_DEFAULT

    '' データ共有
    Public Property NetworkType As NetworkTypes = NetworkTypes.Standalone
    ''' <summary>
    ''' Used by DB.Initialize_NetWorkDB as the computer name in the UNC path.
    ''' </summary>
    Public Property NetworkParentPC As String = ""

    '' ログイン
    Public Property AutoLogin As Boolean = False
    Public Property CompanyCode As String = ""
    ''' <summary>
    ''' Used together with CompanyCode by StartUpLogin when AutoLogin is True.
    ''' </summary>
    Public Property DeviceCode As String = ""

    '' 画面
    Public Property MainFormSplitter As Integer = 320
    Public Property TotalFormViewType As TotalFormViewTypes = TotalFormViewTypes.All

    '' 設定ファイル読込（無い場合、読めない場合はデフォルト値）
    Public Shared Sub ReadOptionFile()
        Dim path As String = APPFOLDER & "\" & OPTION_FILENAME
        ' A missing file leaves the current Instance unchanged.
        If Not File.Exists(path) Then Exit Sub

        Try
            Using sr As New StreamReader(path)
                Instance = CType(New XmlSerializer(GetType(Settings)).Deserialize(sr), Settings)
            End Using
        Catch ex As Exception
            ' An unreadable file resets every setting to its default, and the next SaveSettingFile
            ' overwrites that file.
            Instance = New Settings
        End Try
    End Sub

    '' 設定ファイル保存
    Public Shared Sub SaveSettingFile()
        ' The whole file is rewritten. Errors are not caught here, so a failed write reaches the
        ' caller.
        Using sw As New StreamWriter(APPFOLDER & "\" & OPTION_FILENAME)
            Call New XmlSerializer(GetType(Settings)).Serialize(sw, Instance)
        End Using
    End Sub

End Class
