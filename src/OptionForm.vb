' Option dialog that loads the shared Settings instance into its controls on Load and writes edits
' back on OK. OK checks the timeout and both URLs first and marks only the first failing field
' through ErrProv. If they pass, it copies the control state into Settings, saves the file and
' closes. CheckRestart runs before any Settings value is overwritten, so the restart decision
' compares the form with the stored values. Two buttons test the parent PC's shared database and
' fill the parent PC list from a cloud SQL query.
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient


Public Class OptionForm
    ''' <summary>
    ''' Set by OKButton_Click from CheckRestart before Settings is updated; True makes the form
    ''' restart the application after saving.
    ''' </summary>
    Private m_RestartFlg As Boolean = False
    Private Enum TabNo
        Read
        Network
        URL
    End Enum


    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click

        Dim i As Integer

        ' Checks stop at the first failure, so a timeout of "30s" marks TimeOutLabel and nothing
        ' is saved or closed.
        If Not Integer.TryParse(TimeOutText.Text, i) Then
            ErrProv.SetError(TimeOutLabel, "数値を入力してください")
        ElseIf Not System.Text.RegularExpressions.Regex.IsMatch(TopURLText.Text, "\As?https?://[-_.!~*'()a-zA-Z0-9;/?:@&=+$,%#]+\z") Then
            ErrProv.SetError(TopURLText, "URLを入力してください")
        ElseIf Not System.Text.RegularExpressions.Regex.IsMatch(LoginURLText.Text, "\As?https?://[-_.!~*'()a-zA-Z0-9;/?:@&=+$,%#]+\z") Then
            ErrProv.SetError(LoginURLText, "URLを入力してください")
        Else
            ' This must run before the Settings assignments below, because it compares the form
            ' against the values still stored.
            m_RestartFlg = CheckRestart()

            Dim type As NetworkTypes
            ' When neither Parent nor Child is checked, the role is Standalone, which matches
            ' NetworkNoneRadio.
            If NetworkParentRadio.Checked Then
                type = NetworkTypes.Parent
            ElseIf NetworkChildRadio.Checked Then
                type = NetworkTypes.Child
            Else
                type = NetworkTypes.Standalone
            End If

            Dim srcType As IndicationSearchTypes
            ' Only the Distance check is read, so any other state saves Toll.
            If IndicationDistanceCheck.Checked Then
                srcType = IndicationSearchTypes.Distance
            Else
                srcType = IndicationSearchTypes.Toll
            End If

            Dim viewType As IndicationViewTypes
            If IndicationViewEnableCheck.Checked Then
                viewType = IndicationViewTypes.View_Enable
            Else
                viewType = IndicationViewTypes.View_Disable
            End If


            ' TryParse above has already accepted this text, so CInt yields the same number.
            Settings.Instance.TimeOut = CInt(TimeOutText.Text)
            Settings.Instance.TopURL = TopURLText.Text
            Settings.Instance.LoginURL = LoginURLText.Text
            Settings.Instance.NetworkType = type
            Settings.Instance.NetworkParentPC = NetworkParentPCCombo.Text
            Settings.Instance.IndicationSearchType = srcType
            Settings.Instance.IndicationViewType = viewType


            ' The file is written before the form closes and before any restart is started.
            Settings.SaveSettingFile()
            Me.Close()

            ' A restart follows only a changed network role or a changed parent PC for a child;
            ' edits to the other fields alone never trigger it.
            If m_RestartFlg Then
                MessageBox.Show("オプション設定を反映するには、本ソフトウェアの再起動が必要です。" + Environment.NewLine + "OKボタンをクリック後、本ソフトウェアを再起動します。", "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Information)
                System.Windows.Forms.Application.Restart()

            End If

        End If
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' This mirrors OKButton_Click in reverse. Any NetworkType other than Parent or Child checks
    ''' the None radio, and any search type other than Toll checks Distance.
    ''' </summary>
    Private Sub OptionForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TimeOutText.Text = Settings.Instance.TimeOut.ToString()
        TopURLText.Text = Settings.Instance.TopURL
        LoginURLText.Text = Settings.Instance.LoginURL

        If Settings.Instance.NetworkType = NetworkTypes.Parent Then
            NetworkParentRadio.Checked = True
        ElseIf Settings.Instance.NetworkType = NetworkTypes.Child Then
            NetworkChildRadio.Checked = True
        Else
            NetworkNoneRadio.Checked = True
        End If

        NetworkParentPCCombo.Text = Settings.Instance.NetworkParentPC

        If Settings.Instance.IndicationSearchType = IndicationSearchTypes.Toll Then
            IndicationTollCheck.Checked = True
        Else
            IndicationDistanceCheck.Checked = True
        End If

        If Settings.Instance.IndicationViewType = IndicationViewTypes.View_Enable Then
            IndicationViewEnableCheck.Checked = True
        Else
            IndicationViewDisableCheck.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Only the timeout, the URLs and the two indication options are reset, and only in the
    ''' controls. Nothing is saved until OK, and the network settings stay as they are.
    ''' </summary>
    Private Sub DefaultButton_Click(sender As Object, e As EventArgs) Handles DefaultButton.Click
        If MessageBox.Show("デフォルト設定に戻してもよろしいですか？", "ETC Reborn", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Return

        TimeOutText.Text = CStr(TIMEOUT_DEFAULT)
        TopURLText.Text = TOP_URL_DEFAULT
        LoginURLText.Text = LOGIN_URL_DEFAULT
        IndicationDistanceCheck.Checked = True
        IndicationViewEnableCheck.Checked = True

    End Sub

    ''' <summary>
    ''' One handler serves all three network radios and chooses by the sender's control name. It
    ''' does not look at Checked, so it also runs for the radio being unchecked.
    ''' </summary>
    Private Sub NetworkParentRadio_CheckedChanged(sender As Object, e As EventArgs) Handles NetworkParentRadio.CheckedChanged, NetworkChildRadio.CheckedChanged, NetworkNoneRadio.CheckedChanged

        If CType(sender, RadioButton).Name = "NetworkParentRadio" Then
            NetworkParentGroup.Enabled = True
            NetworkChildGroup.Enabled = False
        ElseIf CType(sender, RadioButton).Name = "NetworkChildRadio" Then
            NetworkParentGroup.Enabled = False
            NetworkChildGroup.Enabled = True
        Else
            NetworkParentGroup.Enabled = False
            NetworkChildGroup.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Checks in order that a parent PC name is typed without a leading backslash, that its
    ''' ETCReborn share exists and that the database there opens. The two later failures set
    ''' ErrorCode.LastError before reporting.
    ''' </summary>
    Private Sub ParentNetCheckButton_Click(sender As Object, e As EventArgs) Handles NetworkParentDBCheckButton.Click
        Dim cn As New OleDbConnection

        If NetworkParentPCCombo.Text = "" Then
            ErrProv.SetError(NetworkParentPCCombo, "親のPC名を入力してください")
            Return
        End If

        If NetworkParentPCCombo.Text.StartsWith("\") Then
            ErrProv.SetError(NetworkParentPCCombo, "\\は不要です")
            Return
        End If

        ' For example, typing PC01 gives \\PC01\ETCReborn.
        Dim share_path As String = "\\" + NetworkParentPCCombo.Text + "\ETCReborn"

        If Not Directory.Exists(share_path) Then
            ErrorCode.LastError = ErrorCode.ErrorType.NetWork_Directory
            MessageBox.Show("エラーコード：" + ErrorCode.GetErrorCode() + Environment.NewLine + Environment.NewLine + "親PCのデータベースフォルダが見つかりません。下記の設定が完了しているか確認してください。" + Environment.NewLine + Environment.NewLine + "1.親PCとネットワークが繋がっている（親PCが起動している）" + Environment.NewLine + "2.親PCのフォルダの共有が完了している" + Environment.NewLine + "  共有フォルダパス：" + share_path, "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim db_path As String = "\\" + NetworkParentPCCombo.Text + "\ETCReborn\ETCDB.mdb"

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + db_path

        Try
            ' Opening the connection is the whole test, and Finally disposes it whether or not the
            ' open succeeded.
            cn.Open()
            MessageBox.Show("接続に成功しました。", "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
            cn.Dispose()

            ErrorCode.LastError = ErrorCode.ErrorType.NetWork_ParentDBConnect
            MessageBox.Show("エラーコード：" + ErrorCode.GetErrorCode() + Environment.NewLine + Environment.NewLine + "親PCのデータベースの接続に失敗しました。下記のファイルが存在することを確認してください" + Environment.NewLine + Environment.NewLine + db_path, "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return

        Finally
            cn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the ETCReborn folder under this machine's common application data path with the
    ''' shell's default handler.
    ''' </summary>
    Private Sub NetworkShareButton_Click(sender As Object, e As EventArgs) Handles NetworkShareButton.Click
        System.Diagnostics.Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\ETCReborn")
    End Sub

    ''' <summary>
    ''' Returns True when the chosen role differs from the stored one, or when the role stays Child
    ''' but the parent name differs. For example, stored Child with PC01 and typed PC02 returns
    ''' True. A changed name while Parent or Standalone returns False.
    ''' </summary>
    Private Function CheckRestart() As Boolean
        Dim type As NetworkTypes
        If NetworkParentRadio.Checked Then
            type = NetworkTypes.Parent
        ElseIf NetworkChildRadio.Checked Then
            type = NetworkTypes.Child
        Else
            type = NetworkTypes.Standalone
        End If

        If Settings.Instance.NetworkType <> type Then Return True

        If NetworkChildRadio.Checked Then
            If Settings.Instance.NetworkParentPC <> NetworkParentPCCombo.Text Then Return True
        End If

        Return False
    End Function

    Private Sub NetworkParentPCSearchCombo_Click(sender As Object, e As EventArgs)

        NetworkParentPCCombo.Items.Clear()

    End Sub

    ''' <summary>
    ''' Each click refills the list with PC names registered under the logged-in CloudID, excluding
    ''' this PC and keeping only rows whose Fg is 0. The shared Common.CloudCn connection must
    ''' already be open for ExecuteReader.
    ''' </summary>
    Private Sub NetworkParentPCCombo_Click(sender As Object, e As EventArgs) Handles NetworkParentPCCombo.Click
        Dim c_sql As String

        c_sql = "SELECT Device.PCName From Device INNER Join IDTable ON Device.CloudID = IDTable.No " & _
                    "where Device.CloudID=@CloudID and Device.PCName <> @PCName and Device.Fg=0;"

        Dim comd As New SqlCommand(c_sql, Common.CloudCn)
        comd.Parameters.AddWithValue("@CloudID", Login.CloudID)
        comd.Parameters.AddWithValue("@PCName", Login.PCName)

        Dim com_dr As SqlDataReader
        com_dr = comd.ExecuteReader()


        ' The list is cleared only after the query has run, so an exception from ExecuteReader
        ' leaves the previous items in place.
        NetworkParentPCCombo.Items.Clear()

        'データありなら入ってる値を取得
        If com_dr.HasRows Then
            While com_dr.Read()
                NetworkParentPCCombo.Items.Add(com_dr("PCName").ToString())
            End While
        End If

        ' Closing the reader frees Common.CloudCn for later commands, since a SqlConnection allows
        ' one open reader by default.
        com_dr.Close()

    End Sub

End Class
