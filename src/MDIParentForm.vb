' Serves as the MDI container window for the application. On load it puts the assembly version in
' the title, opens MainForm as an MDI child, and calls Form_Initialize to fill the connection-type
' and trial-period status labels and centre the window. Its menu handlers do several jobs: they
' open modal dialogs, back up or restore the local database by copying its file, restart the
' application for a fresh login, and open manual documents. The window's close button is disabled
' through CreateParams. The Closing handler asks for confirmation only when a form other than the
' container and MainForm is open, and then disconnects the local database.
Imports System.ComponentModel
Imports System.Security.Permissions

Public Class MDIParentForm

    Private Sub MDIParentForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '-----------------------------------
        ' バージョン情報表示
        '-----------------------------------
        Me.Text = "ETC Reborn  Ver." &
                  My.Application.Info.Version.Major & "." &
                  My.Application.Info.Version.Minor & "." &
                  My.Application.Info.Version.Revision
        If My.Application.Info.Version.Build > 0 Then
            Me.Text &= "." & My.Application.Info.Version.Build
        End If

        'メインウィンドウ表示
        With New MainForm
            ' Owner and MdiParent are set before Show so that MainForm opens inside this
            ' container's client area rather than as a separate top-level window.
            .Owner = Me
            .MdiParent = Me
            .Show()
        End With

        'フォーム初期値設定
        Form_Initialize()

    End Sub

    ''' <summary>
    ''' Reads Settings.Instance and Login each time it runs, so calling it again refreshes both
    ''' labels from the current state. It also recentres the window on the primary screen using
    ''' integer division. For example, a 1920-pixel-wide screen and an 800-pixel-wide form give x =
    ''' 960 - 400 = 560, and BoundsSpecified.Location leaves the size untouched.
    ''' </summary>
    Public Sub Form_Initialize()
        '-----------------------------------
        ' 接続情報反映
        '-----------------------------------
        ConnectTypeStatus.Text = "接続タイプ："
        ' A parent shows as server and a child as client. Any other value shows standalone.
        If Settings.Instance.NetworkType = NetworkTypes.Parent Then
            ConnectTypeStatus.Text &= "サーバー"
        ElseIf Settings.Instance.NetworkType = NetworkTypes.Child Then
            ConnectTypeStatus.Text &= "クライアント"
        Else
            ConnectTypeStatus.Text &= "スタンドアロン"
        End If
        ' The connection-type label is made visible for every network type, including standalone.
        ConnectTypeStatus.Visible() = True

        '-----------------------------------
        ' お試し期間必要なら表示
        '-----------------------------------
        If Login.TrialFg = True Then
            ' The end date is formatted with the current culture's short date pattern.
            TrialStatus.Text = "お試し期間中です。" & Login.TrialDate.ToShortDateString() & "までご利用できます。"
            TrialStatus.Visible() = True
        Else
            ' Clearing and hiding the label on the non-trial path means a repeat call does not
            ' leave earlier trial text on screen.
            TrialStatus.Text = ""
            TrialStatus.Visible() = False
        End If


        '-----------------------------------
        ' フォームを中央表示
        '-----------------------------------
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width \ 2) - (Me.Width \ 2),
                     (Screen.PrimaryScreen.Bounds.Height \ 2) - (Me.Height \ 2),
                     0, 0, BoundsSpecified.Location)

    End Sub

    ''' <summary>
    ''' Restores the container to normal size and re-enables any open form whose Name is "MainForm".
    ''' </summary>
    Public Sub Form_MainMode()
        WindowState = FormWindowState.Normal

        '-----------------------------------
        ' 起動時にMainFormが中央にあるとメインメニューが反応しないので対応
        '-----------------------------------
        For Each Frm As Form In My.Application.OpenForms
            ' Matching is done on the Name string, so renaming MainForm would stop this from
            ' re-enabling it.
            If Frm.Name = "MainForm" Then
                Frm.Enabled = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every open form that has an MDI parent is passed to Common.MDIForm_SizeAjust. Modal dialogs
    ''' and this container itself have no MdiParent and are skipped.
    ''' </summary>
    Private Sub MDIParentForm_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged

        '-----------------------------------
        ' 画面サイズ変更に伴い、サイズを自動調整する
        '-----------------------------------
        For Each Frm As Form In My.Application.OpenForms
            If Frm.MdiParent IsNot Nothing Then
                Common.MDIForm_SizeAjust(Frm)
            End If
        Next

    End Sub

    Private Sub LoginMenu_Click(sender As Object, e As EventArgs) Handles LoginMenu.Click
        '-----------------------------------
        ' メニュー　再ログイン処理
        ' 起動時の設定を初期化し、再起動を行う
        '-----------------------------------
        If MessageBox.Show("再度ログインするために、本ソフトウェアを再起動しますが、よろしいですか？",
                           "ETC Reborn",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        '自動ログインオプションを False(無効)にしてから設定ファイルに保存する
        Settings.Instance.AutoLogin = False
        ' The setting must be saved before Application.Restart, because the restarted process
        ' reads the file at startup and would otherwise log in automatically again.
        Settings.SaveSettingFile()

        '再起動
        Application.Restart()

    End Sub


    ''' <summary>
    ''' Close raises the Closing handler below, which may still cancel the close.
    ''' </summary>
    Private Sub CloseMenu_Click(sender As Object, e As EventArgs) Handles CloseMenu.Click
        '-----------------------------------
        ' メニュー　終了処理
        '-----------------------------------
        Me.Close()
    End Sub

    Private Sub OptionMenu_Click(sender As Object, e As EventArgs) Handles OptionMenu.Click
        '-----------------------------------
        ' メニュー　オプション表示
        '-----------------------------------
        With New OptionForm
            ' ShowDialog blocks until the dialog closes, and a form shown modally is not disposed
            ' on close, so it is disposed explicitly here. The same pattern is used for the other
            ' dialog menus.
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub BackUpMenu_Click(sender As Object, e As EventArgs) Handles BackUpMenu.Click
        '-----------------------------------
        ' メニュー　データバックアップ階
        '-----------------------------------
        If MessageBox.Show("データのバックアップを開始してよろしいですか?",
                            "ETC Reborn",
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        'ダイアログボックスのタイトルを指定する
        sfd.Title = "名前を付けて保存してください"
        '拡張子の指定
        sfd.Filter = "bak(*.bak)|*.bak"
        '標準のフォルダをデスクトップに固定する
        sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        '既定のファイル名を指定する
        sfd.FileName = Now.Date.ToString("yyMMdd") & "_ETCRebornバックアップデータ"

        ' Any result other than Cancel continues to the copy. The suggested file name is the
        ' current date as yyMMdd followed by a fixed suffix.
        If sfd.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Try
            ' Copies the local database file as it is to the chosen path, replacing an existing
            ' file with the same name.
            System.IO.File.Copy(Common.LocalDBFile, sfd.FileName, True)
        Catch ex As Exception
            ' On any copy error, the exception message is shown and the success message is
            ' skipped.
            MessageBox.Show(ex.Message, "ETC Reborn")
            Exit Sub
        End Try


        MessageBox.Show("バックアップに成功しました。",
                            "ETC Reborn",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)

    End Sub

    Private Sub RestreMenu_Click(sender As Object, e As EventArgs) Handles RestreMenu.Click
        '-----------------------------------
        ' メニュー　データバックアップ復元
        '-----------------------------------

        If MessageBox.Show("データの復元を開始してよろしいですか?",
                            "ETC Reborn",
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        'ダイアログボックスのタイトルを指定する
        ofd.Title = "復元するバックアップファイルを選択してください"
        '拡張子の指定
        ofd.Filter = "bak(*.bak)|*.bak"
        '標準のフォルダをデスクトップに固定する
        ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

        ' Clearing FileName stops the dialog from preselecting the file chosen in a previous
        ' restore.
        ofd.FileName = ""


        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' A second confirmation is asked after the file is chosen, because the restore overwrites
        ' the current data and cannot be undone.
        If MessageBox.Show("選択したファイルにデータの復元を行います。" & Environment.NewLine &
                               "復元を行うと、復元前のデータに戻せません。" & Environment.NewLine &
                               Environment.NewLine &
                               "本当に復元してよろしいですか？",
                           "ETC Reborn",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

            MessageBox.Show("データの復元をキャンセルしました。",
                               "ETC Reborn",
                               MessageBoxButtons.OK,
                               MessageBoxIcon.Error)

        Else
            ' The connection is closed so the database file can be replaced. Finally reopens it
            ' whether the copy succeeds or fails.
            Common.LocalCn.Close()
            Try
                '上書きコピー
                System.IO.File.Copy(ofd.FileName, Common.LocalDBFile, True)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ETC Reborn")
                Exit Sub
            Finally
                ' Finally runs even when the Catch block exits the method, so the connection is
                ' always reopened before returning.
                Common.LocalCn.Open()
            End Try

            MessageBox.Show("復元に成功しました。",
                               "ETC Reborn",
                               MessageBoxButtons.OK,
                               MessageBoxIcon.Information)

        End If

    End Sub

    Private Sub DeleteMenu_Click(sender As Object, e As EventArgs) Handles DeleteMenu.Click
        '-----------------------------------
        ' メニュー　データ削除表示
        '-----------------------------------
        With New DeleteDataForm
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub VersionMenu_Click(sender As Object, e As EventArgs) Handles VersionMenu.Click
        '-----------------------------------
        ' メニュー　バージョン情報表示
        '-----------------------------------
        With New VersionForm
            .ShowDialog()
            .Dispose()
        End With

    End Sub


    ''' <summary>
    ''' With only the container and MainForm open, the application closes without asking.
    ''' </summary>
    Private Sub MDIParentForm_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        '-----------------------------------
        ' 終了処理
        '-----------------------------------
        If CheckMainOtherForm() = True Then
            If MessageBox.Show("アプリケーションを終了してもよろしいですか？", "ETC Reborn", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                ' Cancelling keeps the window open and skips the database disconnect below.
                e.Cancel = True
                Exit Sub
            End If
        End If

        'ローカルDBをクローズ
        Call DB.DisConnect_LocalDB()
    End Sub


    ''' <summary>
    ''' Returns True at the first open form that is neither an MDI container nor named "MainForm".
    ''' For example, open forms {MDIParentForm, MainForm} give False, and adding an open OptionForm
    ''' gives True.
    ''' </summary>
    Private Function CheckMainOtherForm() As Boolean
        '-----------------------------------
        ' メインフォームまたは子フォーム以外が表示されている可能性があるかチェック
        '-----------------------------------
        For Each Frm As Form In My.Application.OpenForms
            If Frm.IsMdiContainer = True Then Continue For          '親ウィンドウは除外
            If Frm.Name = "MainForm" Then Continue For              'メインフォームは取り合えず除外
            Return True
        Next

        Return False
    End Function

    Protected Overrides ReadOnly Property CreateParams As CreateParams
        <SecurityPermission(SecurityAction.Demand, Flags:=SecurityPermissionFlag.UnmanagedCode)>
        Get
            ' CS_NOCLOSE is the Win32 window-class style that disables the Close item in the
            ' system menu and the title-bar close button. It is OR-ed in so that the other class
            ' styles are kept.
            Const CS_NOCLOSE As Integer = 512
            Dim param As CreateParams = MyBase.CreateParams
            param.ClassStyle = param.ClassStyle Or CS_NOCLOSE   '閉じるボタンを無効にする
            Return param
        End Get
    End Property

    Private Sub AccountMenu_Click(sender As Object, e As EventArgs) Handles AccountMenu.Click
        '-----------------------------------
        ' メニュー　アカウント情報表示
        '-----------------------------------
        With New AccountForm
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub OperatinonManualMenu_Click(sender As Object, e As EventArgs) Handles OperatinonManualMenu.Click
        '-----------------------------------
        ' メニュー　操作マニュアル表示
        '-----------------------------------
        Try
            ' Process.Start hands the address to the shell, which opens it with the default
            ' handler. Any exception is swallowed, so a failure shows no message.
            System.Diagnostics.Process.Start("http://manuals.example/manual/ETCReborn_Manual.pdf")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DataShareManualMenu_Click(sender As Object, e As EventArgs) Handles DataShareManualMenu.Click
        '-----------------------------------
        ' メニュー　データ共有設定マニュアル表示
        '-----------------------------------
        Try
            ' Works the same way as the operation manual menu: the shell opens the document, and
            ' errors are silently ignored.
            System.Diagnostics.Process.Start("http://manuals.example/manual/ETCReborn_DataShare.pdf")
        Catch ex As Exception
        End Try
    End Sub
End Class
