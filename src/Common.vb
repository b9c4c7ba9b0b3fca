' Holds the constants, shared global state and small helpers used across the application's forms.
' The constants cover the app and file names, UI texts and marks, report template names, default
' URLs and timeout, and the page titles, texts, element names and attribute names used when
' reading the usage-statement web pages. The public fields APPFOLDER, LocalDBFile, LocalCn and
' CloudCn are module-wide state that every caller shares. CreateAppFolder fills APPFOLDER, and
' GetDriverTable needs LocalCn to be assigned before it is called. The other helpers check text
' boxes for blanks, compare grid cells, turn on double buffering and size MDI child forms to their
' parent.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Module Common

    '' --- 定数
    Public Const APPNAME As String = "ETC Reborn" '' Applalicion Name
    Public Const APPFOLDERNAME As String = "ETCReborn" '' App Folder Name
    Public Const LOCAL_DBNAME As String = "ETCDB.mdb" '' Local DB Name

    Public Const OPTION_FILENAME As String = "option.config"

    Public Const INSTALL_FILE As String = "InstallFile"
    Public Const REPORT_FILE As String = "Report"

    Public Const TEXT_EDIT As String = "編集"
    Public Const TEXT_CANCEL As String = "ｷｬﾝｾﾙ"
    Public Const UNREGIST As String = "未登録"

    Public Const MARK_DEMAND As String = "●"
    Public Const MARK_PAYMENT As String = "▲"

    Public Const TEXT_DRIVER_COMBO As String = "乗務員名"

    '' レポートファイル名
    Public Const REPORT_DRIVER_TOTAL As String = "DriverTotalList.wfd"
    Public Const REPORT_DRIVER_DETAIL As String = "DriverDetailList.wfd"
    Public Const REPORT_SEARCHLIST As String = "SearchList.wfd"
    Public Const REPORT_SEARCHLIST_INDIC_DISABLE As String = "SearchList_Indic_Disable.wfd"
    '' 2016.8.23 add START --------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Const REPORT_DRIVER_TOTAL_ALL As String = "DriverTotalALLList.wfd"
    '' 2016.8.23 add END ----------------------------------------------------------------------------------------------------------------------------------------------------------------

    '' 設定-オプション
    Public Const LOGIN_URL_DEFAULT As String = "https://www2.etc-meisai.jp/etc/R?funccode=1013000000&nextfunc=1013000000"
    Public Const TOP_URL_DEFAULT As String = "http://www.etc-meisai.jp/"
    Public Const MANUAL_URL As String = "http://vendor-site.example/manual/UserManual.pdf"
    '' 2016.8.23 add START --------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Const DATASHARE_MANUAL_URL As String = "http://vendor-site.example/manual/DataShareManual.pdf"
    '' 2016.8.23 add END ----------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Const INFO_URL As String = "http://vendor-site.example/info/Index.html"

    '' timeout
    Public Const TIMEOUT_DEFAULT As Integer = 5

    '' ETCのHTML関連定数
    '' TITLE
    Public Const TITLE_LOGIN As String = "ＥＴＣ利用照会サービス"
    ''' <summary>
    ''' The value keeps the surrounding &gt; and &lt; characters, so it matches only when that text
    ''' sits directly between tag brackets.
    ''' </summary>
    Public Const TITLE_CONDITION As String = ">利用明細検索<"

    '' ALERT
    Public Const TEXT_NOUSE As String = "当該月のご利用はありません。" '' 2016.8.12 Add  利用実績なし対応
    '' BODY
    Public Const TEXT_TARGET As String = "対象"
    Public Const TEXT_NEXTPAGE As String = ">>次頁"
    Public Const TEXT_PREVEPAGE As String = "前頁<<"
    Public Const TEXT_NEXTMONTH As String = ">>翌月"
    Public Const TEXT_LASTMONTH As String = "前月<<"
    Public Const TEXT_KONORATE As String = "後納料金"
    Public Const TEXT_CERTIFICATE As String = "利用証明書発行"
    Public Const TEXT_LATESTPAGE As String = "利用明細の表示"
    Public Const TEXT_SEARCH_CRITERIA As String = "検索条件の指定"


    '' ＩＤ
    Public Const LOGIN_ID As String = "risLoginId"
    Public Const LOGIN_PASS As String = "risPassword"
    ''' <summary>
    ''' LOGIN_BOTTON and NAME_SEARCH below share the same value, "focusTarget".
    ''' </summary>
    Public Const LOGIN_BOTTON As String = "focusTarget"

    '' 日付
    Public Const NAME_FROM_YEAR As String = "fromYYYY"
    Public Const NAME_FROM_MONTH As String = "fromMM"
    Public Const NAME_FROM_DAY As String = "fromDD"
    Public Const NAME_TO_YEAR As String = "toYYYY"
    Public Const NAME_TO_MONTH As String = "toMM"
    Public Const NAME_TO_DAY As String = "toDD"
    Public Const NAME_SOKOKBN As String = "sokoKbn"
    Public Const NAME_KUGIRIDAY As String = "kuguriDay"
    Public Const NAME_HYOJIKBN As String = "hyojiKbn"
    Public Const NAME_HYOJICARD As String = "hyojiCard"
    Public Const NAME_SEARCH As String = "focusTarget"
    Public Const NAME_HYOUJICNT As String = "hyojiCnt"


    Public Const FROM_CLICK As String = "click"
    Public Const FROM_SELECTINDEX As String = "selectedIndex"
    Public Const FROM_CHECK As String = "checked"
    Public Const FROM_DISABLED As String = "disabled"
    Public Const FROM_TAG_BOTTON As String = "button"
    Public Const FROM_TAG_CLASS As String = "className"
    Public Const FROM_TAG_MEISAI As String = "meisai"
    Public Const FROM_TAG_MEISAIR As String = "meisai_r"               '' 追加 2016.06.01 read only
    Public Const FROM_TAG_SPAN As String = "SPAN"
    Public Const FROM_TAG_NBSP As String = "&nbsp;"
    Public Const FROM_TAG_INPUT As String = "input"
    Public Const FROM_TAG_VALUE As String = "value"
    Public Const FROM_TAG_BR As String = "<BR>"
    Public Const FROM_TAG_ATTENTION As String = "attention"
    Public Const FROM_TAG_LINK As String = "a"
    ''' <summary>
    ''' Holds three space-separated class names as one string, so it matches only a className
    ''' attribute with exactly this combined value.
    ''' </summary>
    Public Const FROM_TAG_TOTALNUM As String = "meisaiinfo_top meisaiinfo_left meisaiinfo_right"


    '' ローカルファイル名
    Public APPFOLDER As String


    '' ローカルファイルパス
    Public LocalDBFile As String


    '' ローカル接続
    Public LocalCn As OleDbConnection


    '' クラウド接続
    Public CloudCn As SqlConnection


    '' 入力空白検出
    Public Function InputBlankCheck(ByVal control As Object, ByVal errprov As ErrorProvider) As Boolean

        ' Only TextBox controls are checked; any other control type falls through and returns
        ' True.
        Dim tb As TextBox

        If TypeOf control Is TextBox Then
            tb = CType(control, TextBox)
            ' An empty Text sets the error message on the provider, moves focus to the box and
            ' returns False so the caller can stop the save.
            If tb.Text = "" Then
                errprov.SetError(tb, "空白は登録できません")
                tb.Focus()
                Return False
            End If
        End If

        Return True
    End Function


    '' DataGridView用ComboBox
    '' 乗務員Table取得
    Public Function GetDriverTable() As DataTable

        ' Group By removes duplicate driver names and the Where keeps only rows whose Fg is 0, so
        ' a name appears once even if several active rows share it.
        Dim req As String = "Select Driver.DriverName From Driver Where (((Driver.Fg) = 0)) Group By Driver.DriverName Order By Driver.DriverName;"
        Dim ad As New OleDbDataAdapter(req, LocalCn)
        Dim tb As New DataTable
        Try
            ' On any query failure the message is shown and Nothing is returned, so callers must
            ' handle a Nothing table before binding it.
            ad.Fill(tb)
        Catch ex As Exception
            MessageBox.Show(ex.Message, APPNAME)
            Return Nothing
        End Try
        ' The UNREGIST row is added after the sorted fill, so it always comes last; its single
        ' value goes into the table's only column, DriverName.
        tb.Rows.Add(UNREGIST)

        Return tb
    End Function


    '' フォルダ作成
    Public Sub CreateAppFolder()

        ' APPFOLDER is set before the existence check, so it holds the path even if creation fails
        ' below.
        APPFOLDER = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & APPFOLDERNAME

        ' The folder is created and given the access rule only when it does not exist yet; the
        ' permissions of an existing folder are left untouched.
        If IO.Directory.Exists(APPFOLDER) = False Then
            Try
                '作成し、Accessルールを設定する
                IO.Directory.CreateDirectory(APPFOLDER)
                SetAccessRule(APPFOLDER)
            Catch ex As Exception
                ' Creation or ACL errors are swallowed, so callers get no signal that the folder
                ' may be missing or still restricted.
                Exit Sub
            End Try
        End If

    End Sub


    '' DataGreadViewのちらつき防止
    Public Sub EnableDoubleBuffering(ByVal control As Control)
        ' DoubleBuffered is a protected property, so it is set through reflection with the
        ' NonPublic and SetProperty flags on the control's runtime type.
        control.GetType().InvokeMember("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.SetProperty, Nothing, control, New Object() {True})
    End Sub


    ''//2014.05.26 add start/////////////////////////////////////////////////////////////////
    ''DataGreadView セルの同値判定
    Public Function IsTheSameCellValue(ByVal cell1 As DataGridViewCell, ByVal cell2 As DataGridViewCell) As Boolean
        Dim value1 As Object = cell1.Value
        Dim value2 As Object = cell2.Value

        ' Either cell being empty gives False, so two empty cells never count as equal.
        If value1 Is Nothing Or value2 Is Nothing Then
            Return False
        End If

        ' The values are compared by their string forms, so an Integer 100 and the String "100"
        ' are treated as equal.
        If value1.ToString() = value2.ToString Then
            Return True
        Else
            Return False
        End If
    End Function
    ''//2014.05.26 add end//////////////////////////////////////////////////////////////////

    '' アクセス可能ルール
    Private Sub SetAccessRule(ByVal path As String)
        ' Grants the local "Users" group FullControl, inherited by subfolders (ContainerInherit)
        ' and files (ObjectInherit), so every user can write to the shared app folder.
        Dim di As New IO.DirectoryInfo(path)

        'DirectorySecurityオブジェクトの取得
        Dim ds As System.Security.AccessControl.DirectorySecurity = di.GetAccessControl()

        'アクセス権"すべて"をユーザーグループ"ユーザー"に追加
        Dim ar As New System.Security.AccessControl.FileSystemAccessRule( _
            "Users", _
            System.Security.AccessControl.FileSystemRights.FullControl, _
            System.Security.AccessControl.InheritanceFlags.ContainerInherit Or _
                System.Security.AccessControl.InheritanceFlags.ObjectInherit, _
            System.Security.AccessControl.PropagationFlags.None, _
            System.Security.AccessControl.AccessControlType.Allow)
        ' AddAccessRule only changes the in-memory ACL; the SetAccessControl call below is what
        ' writes it to the folder.
        ds.AddAccessRule(ar)

        'DirectorySecurityオブジェクトを適用するDirectoryInfoオブジェクトに設定
        di.SetAccessControl(ds)
    End Sub

    '2014.06.22
    Public Sub MDIForm_SizeAjust(ByVal f As Form)
        ' The parent form is cast to MDIParentForm, so f must be an MDI child of that form type,
        ' or the cast fails.
        Dim parent As MDIParentForm = f.ParentForm
        f.Left = 0
        f.Top = 0
        ' The child is placed at the top-left and shrunk by 8 pixels for the borders; for example,
        ' a client width of 1000 gives a width of 992.
        f.Width = parent.ClientRectangle.Width - 8
        ' For example, a client height of 700 with a 24-pixel menu strip and a 22-pixel status
        ' strip gives 700 - (24 + 22 + 8) = 646.
        f.Height = parent.ClientRectangle.Height - (parent.MenuStrip1.Height + parent.StatusStrip1.Height + 8)
        f.BringToFront()
    End Sub

End Module
