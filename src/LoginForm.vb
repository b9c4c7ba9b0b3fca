''' <summary>
''' Collects a company code and a device code, checks them against a cloud database through the
''' Login and DB helpers, and saves them only when every check passes. The OK handler runs a fixed
''' sequence: empty-field checks, opening the shared cloud connection if it is not already open, the
''' company-code check, then the device-code check, which may register this PC or record a login
''' time. Each failure shows a message that includes ErrorCode.GetErrorCode, focuses the box at
''' fault and returns with the form still open. OKFlg tells the caller, after the form closes,
''' whether login succeeded.
''' </summary>
Public Class LoginForm

#Region "プロパティ"

    ''' <summary>
    '''     ＯＫボタン：押下　フラグ
    ''' </summary>
    Private m_OKFlg As Boolean
    ''' <summary>
    ''' Read by the code that shows this form once it has closed. It is True only after the OK
    ''' handler reaches its final step, and False after Cancel or any early return.
    ''' </summary>
    Public Property OKFlg() As Boolean
        Get
            OKFlg = m_OKFlg
        End Get
        Set(ByVal value As Boolean)
            m_OKFlg = value
        End Set
    End Property

#End Region

#Region "コンストラクタ"

    Public Sub New()

        MyBase.New()

        '----------------------------------------------------------------------------------------------
        ' この呼び出しは、ウィンドウ フォーム デザイナで必要です。
        '----------------------------------------------------------------------------------------------
        InitializeComponent()

        ' Starts as False, so closing the window by any route other than a successful OK reports
        ' failure.
        m_OKFlg = False

    End Sub

#End Region

#Region "イベント処理"

    ''' <summary>
    '''     [ ボタン＞ＯＫクリック ]
    '''         各項目のチェックを行い、設定ファイル(XML)へ書込みます。
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click

        '----------------------------------------------------------------------------------------------
        ' ログインチェック
        '----------------------------------------------------------------------------------------------
        If (CompanyCodeText.Text = "") Then
            ' Only an exactly empty string is rejected here; a code made of spaces goes on to the
            ' server checks. The company box is tested first, so when both boxes are empty only
            ' this error appears.
            ErrProv.SetError(CompanyCodeText, "会社コードを入力してください")
            CompanyCodeText.Focus()
            Exit Sub
        End If
        If (DeviceCodeText.Text = "") Then
            ErrProv.SetError(DeviceCodeText, "デバイスコードを入力してください")
            DeviceCodeText.Focus()
            Exit Sub
        End If

        ' The entered codes are copied into Login before the checks below run, since those checks
        ' take no arguments.
        Login.CompanyCode = CompanyCodeText.Text
        Login.DeviceCode = DeviceCodeText.Text

        '----------------------------------------------------------------------------------------------
        ' エラーの場合、接続確立してみる
        '----------------------------------------------------------------------------------------------
        If Common.CloudCn Is Nothing OrElse Common.CloudCn.State <> ConnectionState.Open Then
            ' The connection is attempted only when none exists or it is not open, so a connection
            ' left open from an earlier attempt is reused.
            If Not DB.Initialize_CloudDB() Then
                ' A failed connection ends the handler before either code is checked, and nothing
                ' is saved.
                MessageBox.Show("エラーコード：" & ErrorCode.GetErrorCode & Environment.NewLine & Environment.NewLine &
                                "ログインに失敗しました。" & Environment.NewLine &
                                "お手数ですが、もう一度ログインしてください。" & Environment.NewLine & Environment.NewLine &
                                "それでもログインできない場合は、インターネットに接続されていることを確認してください。" & Environment.NewLine & Environment.NewLine &
                                "インターネットの接続に問題ない場合は、販売元に問い合わせをしてください。", "ETC Reborn",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        '----------------------------------------------------------------------------------------------
        ' 会社コードよりユーザー情報を取得
        '----------------------------------------------------------------------------------------------
        Select Case Login.CheckLogin_CompanyCode()

            ' Success falls through to the device-code check. Every other result returns from the
            ' handler.
            Case Login.LoginErrTypes.Success

            Case Login.LoginErrTypes.CompanyCode_None

                ErrorCode.LastError = ErrorCode.ErrorType.Login_CompanyCode
                MessageBox.Show("エラーコード：" & ErrorCode.GetErrorCode & Environment.NewLine & Environment.NewLine &
                                "ログインに失敗しました。会社コードに誤りがあります。", "ETC Reborn",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                CompanyCodeText.Focus()
                Exit Sub

            Case Login.LoginErrTypes.Trial_End

                ErrorCode.LastError = ErrorCode.ErrorType.Trial_End
                MessageBox.Show("エラーコード：" & ErrorCode.GetErrorCode & Environment.NewLine & Environment.NewLine &
                                "お試し期間が【" & Login.TrialDate.ToShortDateString & "】に終了しているため、ログインできません。" & Environment.NewLine &
                                "引き続きご利用を希望の方は、ホームページより、お申し込みをお願い致します。", "ETC Reborn",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                CompanyCodeText.Focus()
                Exit Sub

            ' Every result other than the two failures named above is reported as a code that can
            ' no longer be used, including any value this Select does not list.
            Case Else

                ErrorCode.LastError = ErrorCode.ErrorType.Login_UseStop
                MessageBox.Show("エラーコード：" & ErrorCode.GetErrorCode & Environment.NewLine & Environment.NewLine &
                                "入力した会社コードは現在使用できません。" & Environment.NewLine &
                                "継続して使用を希望する場合は、お手数ですが、販売元に問い合わせをしてください。", "ETC Reborn",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                CompanyCodeText.Focus()
                Exit Sub

        End Select

        '----------------------------------------------------------------------------------------------
        ' デバイスコードより内容を確認
        '----------------------------------------------------------------------------------------------
        Select Case Login.CheckLogin_DeviceCode()

            ' Each device failure below comes after the company check has passed, but it still
            ' returns without saving anything.
            Case Login.LoginErrTypes.DeviceCode_None

                ErrorCode.LastError = ErrorCode.ErrorType.Login_DeviceCode
                MessageBox.Show("エラーコード：" & ErrorCode.GetErrorCode & Environment.NewLine & Environment.NewLine &
                                "ログインに失敗しました。デバイスコードに誤りがあります。", "ETC Reborn",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                DeviceCodeText.Focus()
                Exit Sub

            Case Login.LoginErrTypes.DeviceCode_Already

                ErrorCode.LastError = ErrorCode.ErrorType.DeviceCode_Already
                MessageBox.Show("エラーコード：" & ErrorCode.GetErrorCode & Environment.NewLine & Environment.NewLine &
                                "入力したデバイスコードは、既に他のPCで使用しているため、このPCで使用することができません。" & Environment.NewLine & Environment.NewLine &
                                "使用するPCを変更したい場合は、お手数ですが、販売元に問い合わせをしてください。", "ETC Reborn",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                DeviceCodeText.Focus()
                Exit Sub

            ' The message shows the device code already registered to this PC, read from
            ' Login.DeviceCode_OtherUse. It uses a warning icon rather than an error icon.
            Case Login.LoginErrTypes.DeviceCode_OtherUse

                ErrorCode.LastError = ErrorCode.ErrorType.DeviceCode_OtherUse
                MessageBox.Show("エラーコード：" & ErrorCode.GetErrorCode & Environment.NewLine & Environment.NewLine &
                                "このPCは、既に別のデバイスコード「" & Login.DeviceCode_OtherUse & "」が登録済みです。" & Environment.NewLine & Environment.NewLine &
                                "デバイスコード「" & Login.DeviceCode_OtherUse & "」を使用してログインしてください。", "ETC Reborn",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                DeviceCodeText.Focus()
                Exit Sub

            ' First login with this device code. Answering No returns without registering
            ' anything; answering Yes registers the code and goes on to the save.
            Case Login.LoginErrTypes.DeviceCode_NewUser

                If MessageBox.Show("はじめてログインします。" & Environment.NewLine & Environment.NewLine &
                                   "デバイスコード：「" & Login.DeviceCode & "」をこのPCに登録しますが、よろしいですか？" & Environment.NewLine & Environment.NewLine &
                                   "※一度登録すると、他のデバイスコードでログインできなくなります。", "ETC Reborn",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Exit Sub
                End If

                ' This branch registers the device and does not call UpdateLoginTime.
                Login.SetDeviceRegist()
            ' Every other result lands here, including Success and any value not listed. It is
            ' treated as a valid login and only records the login time.
            Case Else

                Login.UpdateLoginTime()

        End Select

        '----------------------------------------------------------------------------------------------
        ' ログイン
        '----------------------------------------------------------------------------------------------
        m_OKFlg = True
        ' Reached only after both checks pass. Because the settings are written only here, a
        ' failed attempt never overwrites the saved codes or the auto-login choice.
        Settings.Instance.AutoLogin = AutoLoginCheck.Checked
        Settings.Instance.CompanyCode = CompanyCodeText.Text
        Settings.Instance.DeviceCode = DeviceCodeText.Text
        ' Saved before the form closes, so the next Load can fill in the boxes.
        Settings.SaveSettingFile()
        ' OKFlg is already True at this point, so the caller sees success once the form has
        ' closed.
        Me.Close()


    End Sub

    ''' <summary>
    '''     [ ボタン＞キャンセルクリック ]
    '''         フォームを閉じます。
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click

        ' Set explicitly so that Cancel always reports failure to the caller.
        m_OKFlg = False
        Me.Close()

    End Sub

    ''' <summary>
    '''     [ フォーム＞ロード ]
    '''         前回、起動時に入力された会社とユーザーを初期表示
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    Private Sub LoginForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        Me.Text = "ETC Reborn ログイン画面"

        ' コントロール初期化
        CompanyCodeText.Text = Settings.Instance.CompanyCode
        ' Only the two code boxes are filled from the saved settings.
        DeviceCodeText.Text = Settings.Instance.DeviceCode

    End Sub

    ''' <summary>
    '''     [ テキスト＞キー押下 ]
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    Private Sub CompanyCodeText_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CompanyCodeText.KeyDown

        If (e.KeyCode = Keys.Enter) Then
            ' Enter moves focus forward to the next tab-stop control. It descends into container
            ' controls and wraps from the last control back to the first.
            Me.SelectNextControl(DirectCast(sender, System.Windows.Forms.Control), True, True, True, True)
        End If

    End Sub
    ''' <summary>
    ''' Handles Enter the same way as the company box, moving focus forward and wrapping back to the
    ''' start when the device box is the last tab stop.
    ''' </summary>
    Private Sub DeviceCodeText_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DeviceCodeText.KeyDown

        If (e.KeyCode = Keys.Enter) Then
            Me.SelectNextControl(DirectCast(sender, System.Windows.Forms.Control), True, True, True, True)
        End If

    End Sub

#End Region

End Class
