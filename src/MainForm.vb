' Main menu form: the load handler runs startup in a fixed order (folders, options, login,
' database open, welcome label, info page, schema additions, layout) and exits the application
' early if login or the database open fails. Buttons either show a modal dialog and dispose it, or
' open a non-modal MDI child under MDIParentForm and disable this form. The splitter position is
' restored from Settings in Form_Initialize and written back on closing. Schema changes go through
' LocalDBExecute, which ignores errors, so repeating them on every start is tolerated.
Imports System.Data.OleDb

Public Class MainForm
    ''' <summary>
    ''' Settings must be read before the NetworkType check, and login must succeed before
    ''' Login.CompanyName is shown in the label.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        '基本フォルダの作成
        Call Common.CreateAppFolder()

        'オプション設定の読み込み
        Call Settings.ReadOptionFile()

        'スタートアップログイン
        If Login.StartUpLogin() = False Then
            ' The login dialog appears only when StartUpLogin returns False, and its OKFlg decides
            ' whether startup continues.
            Dim F_Login As New LoginForm
            F_Login.ShowDialog()
            If F_Login.OKFlg = False Then
                ' Application.Exit does not leave this handler, so it is left here.
                Application.Exit()
                Exit Sub
            End If
            F_Login.Dispose()
        End If

        'DBの初期化
        If Settings.Instance.NetworkType = NetworkTypes.Child Then
            ' The Child type connects to the parent PC's database. On failure the user may open
            ' OptionForm, but the application exits either way, so changed options take effect
            ' only on the next start.
            If DB.Initialize_NetWorkDB = False Then
                Dim ErrMessage As String = ""
                ErrMessage = "エラーコード：" & ErrorCode.GetErrorCode() & Environment.NewLine & Environment.NewLine
                ErrMessage = ErrMessage & "親PCのデータベースの接続に失敗しました。" & Environment.NewLine
                ErrMessage = ErrMessage & "下記の状態を確認してください。" & Environment.NewLine & Environment.NewLine
                ErrMessage = ErrMessage & "1.親PCとネットワークが繋がっている（親PCが起動している）" & Environment.NewLine
                ErrMessage = ErrMessage & "2.親PCのフォルダの共有が完了している" & Environment.NewLine & Environment.NewLine

                ErrMessage = ErrMessage & "問題が無い場合は、オプション設定を確認してください。"
                MessageBox.Show(ErrMessage, "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                If MessageBox.Show("オプション設定を変更するために、オプション画面を表示しますか？", "ETC Reborn", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    Dim F_Option As New OptionForm
                    F_Option.ShowDialog()
                    F_Option.Dispose()
                    Application.Exit()
                Else
                    Application.Exit()
                End If
                Exit Sub
            End If
        Else
            ' Any other network type uses the local database, and a failure there ends startup
            ' with an error code.
            If DB.Initialize_LocalDB = False Then
                MessageBox.Show("エラーコード：" & ErrorCode.GetErrorCode() & Environment.NewLine & Environment.NewLine & "「ETC Reborn」の起動に失敗しました。" & Environment.NewLine & "販売元に問い合わせをしてください。", "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
                Exit Sub
            End If
        End If

        '会社名の設定
        Me.CompanyNameLabel.Text = "ようこそ：【" & Login.CompanyName & "】様"

        '情報Webの読み込み
        InfoWeb.Navigate("http://news.example/info/Index.html?" & Now.ToString("yyyyMMddhhmmss"))
        ' The timestamp appended to the query string above makes each start request a different
        ' URL.
        InfoWeb.Refresh()

        'DBの追加
        Call Add_DB()

        'フォームの初期化
        Call Form_Initialize()
    End Sub

    ''' <summary>
    ''' Right padding equal to the vertical scrollbar width keeps a scrollbar from covering the
    ''' layout's content. The splitter is then restored from the value saved by Form_Close.
    ''' </summary>
    Public Sub Form_Initialize()
        '縦スクロールバーの幅の分、余白を作っておく
        Dim pd As Padding = Me.TableLayoutPanel1.Padding
        pd.Right = System.Windows.Forms.SystemInformation.VerticalScrollBarWidth
        Me.TableLayoutPanel1.Padding = pd

        'フォームの大きさの調整
        Call Common.MDIForm_SizeAjust(Me)

        '位置の復元
        Me.SplitContainer1.SplitterDistance = Settings.Instance.MainFormSplitter
    End Sub

    ''' <summary>
    ''' ShowDialog does not dispose the form, so it is disposed here once the dialog closes.
    ''' </summary>
    Private Sub DriverMasterButton_Click(sender As Object, e As EventArgs) Handles DriverMasterButton.Click
        Dim F_Driver As New DriverForm
        F_Driver.ShowDialog()
        F_Driver.Dispose()
    End Sub

    ''' <summary>
    ''' Saves the splitter position before the form goes away.
    ''' </summary>
    Private Sub MainForm_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Call Form_Close()
    End Sub

    Private Sub NEXCOMasterButton_Click(sender As Object, e As EventArgs) Handles NEXCOIDMasterButton.Click
        Dim F_NEXCOUserID As New NEXCOIDForm
        F_NEXCOUserID.ShowDialog()
        F_NEXCOUserID.Dispose()
    End Sub


    ''' <summary>
    ''' Show is non-modal, so this form is disabled to block further menu use while the child window
    ''' is open.
    ''' </summary>
    Private Sub ETCReadButton_Click(sender As Object, e As EventArgs) Handles ETCReadButton.Click

        With New ETCReadForm
            .Owner = MDIParentForm
            .MdiParent = MDIParentForm
            .ParentForm.WindowState = FormWindowState.Maximized
            .Show()
            Me.Enabled = False
        End With
    End Sub

    Private Sub ETCSearchButton_Click(sender As Object, e As EventArgs) Handles ETCSearchButton.Click
        With New ETCSearchForm
            .Owner = MDIParentForm
            .MdiParent = MDIParentForm
            .ParentForm.WindowState = FormWindowState.Maximized
            .Show()
            Me.Enabled = False
        End With
    End Sub

    ''' <summary>
    ''' Opens TopURL through the shell, and any failure, such as an empty or invalid URL, is
    ''' silently ignored.
    ''' </summary>
    Private Sub NEXCOTOPButton_Click(sender As Object, e As EventArgs) Handles NEXCOTOPButton.Click
        Try
            System.Diagnostics.Process.Start(Settings.Instance.TopURL)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The vehicle and driver totals both use DriverTotalForm, and FormType selects which grouping
    ''' it uses.
    ''' </summary>
    Private Sub VehicleTotalButton_Click(sender As Object, e As EventArgs) Handles VehicleTotalButton.Click
        With New DriverTotalForm
            .FormType = DriverTotalForm.FormTypes.VehileNo
            .Owner = MDIParentForm
            .MdiParent = MDIParentForm
            .ParentForm.WindowState = FormWindowState.Maximized
            .Show()
            Me.Enabled = False
        End With
    End Sub

    Private Sub DriverTotalButton_Click(sender As Object, e As EventArgs) Handles DriverTotalButton.Click
        With New DriverTotalForm
            .FormType = DriverTotalForm.FormTypes.Driver
            .Owner = MDIParentForm
            .MdiParent = MDIParentForm
            .ParentForm.WindowState = FormWindowState.Maximized
            .Show()
            Me.Enabled = False
        End With
    End Sub

    ''' <summary>
    ''' Each statement runs separately, so an ALTER that fails because the column already exists on
    ''' a later start does not stop the updates after it.
    ''' </summary>
    Private Sub Add_DB()
        'ETCデータの既読を追加

        Dim SQLText As String = ""

        SQLText = "ALTER TABLE ETCData ADD COLUMN ReadSyncFg YESNO;"
        Call LocalDBExecute(SQLText)

        ' This runs unconditionally, so every row's ReadSyncFg is reset to False on each start.
        ' The text columns below are filled with '-' only where they are NULL.
        SQLText = "UPDATE ETCData SET ReadSyncFg=False;"
        Call LocalDBExecute(SQLText)

        SQLText = "ALTER TABLE ETCData ADD COLUMN IndicationTime text(255);"
        Call LocalDBExecute(SQLText)

        SQLText = "UPDATE ETCData SET IndicationTime='-' WHERE IndicationTime IS NULL;"
        Call LocalDBExecute(SQLText)

        SQLText = "ALTER TABLE ETCData ADD COLUMN IndicationDistance text(255);"
        Call LocalDBExecute(SQLText)

        SQLText = "UPDATE ETCData SET IndicationDistance='-' WHERE IndicationDistance IS NULL;"
        Call LocalDBExecute(SQLText)

        SQLText = "UPDATE ETCData SET RequiredTime='-' WHERE RequiredTime IS NULL;"
        Call LocalDBExecute(SQLText)
    End Sub

    ''' <summary>
    ''' Uses the shared Common.LocalCn connection, and any error, including a closed connection or
    ''' invalid SQL, is discarded.
    ''' </summary>
    Private Sub LocalDBExecute(ByVal sql As String)
        Try
            Using cmd As OleDbCommand = New OleDbCommand(sql, Common.LocalCn)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Form_Close()
        Try
            ' Exceptions while saving are swallowed so that closing is never blocked.
            Settings.Instance.MainFormSplitter = Me.SplitContainer1.SplitterDistance
            Call Settings.SaveSettingFile()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub EndButton_Click(sender As Object, e As EventArgs) Handles EndButton.Click
        ' Closes the containing parent form rather than only this form.
        Me.ParentForm.Close()
    End Sub

End Class
