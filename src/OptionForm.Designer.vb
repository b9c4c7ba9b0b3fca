<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionForm))
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.OptionTab = New System.Windows.Forms.TabControl()
        Me.ETCReadTab = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.IndicationViewDisableCheck = New System.Windows.Forms.RadioButton()
        Me.IndicationViewEnableCheck = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TimeOutText = New System.Windows.Forms.TextBox()
        Me.TimeOutLabel = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.IndicationTollCheck = New System.Windows.Forms.RadioButton()
        Me.IndicationDistanceCheck = New System.Windows.Forms.RadioButton()
        Me.NetworkTab = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.NetworkNoneRadio = New System.Windows.Forms.RadioButton()
        Me.NetworkParentRadio = New System.Windows.Forms.RadioButton()
        Me.NetworkChildRadio = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NetworkParentGroup = New System.Windows.Forms.GroupBox()
        Me.NetworkShareButton = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NetworkChildGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NetworkParentPCCombo = New System.Windows.Forms.ComboBox()
        Me.NetworkParentDBCheckButton = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.URLTab = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LoginURLText = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TopURLText = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ErrProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.DefaultButton = New System.Windows.Forms.Button()
        Me.OptionTab.SuspendLayout()
        Me.ETCReadTab.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.NetworkTab.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.NetworkParentGroup.SuspendLayout()
        Me.NetworkChildGroup.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.URLTab.SuspendLayout()
        CType(Me.ErrProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.AutoSize = True
        Me.OKButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OKButton.Location = New System.Drawing.Point(316, 351)
        Me.OKButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(110, 33)
        Me.OKButton.TabIndex = 1
        Me.OKButton.Text = "OK(&O)"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.AutoSize = True
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CloseButton.Location = New System.Drawing.Point(432, 351)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(119, 33)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "キャンセル(&C)"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'OptionTab
        '
        Me.OptionTab.Controls.Add(Me.ETCReadTab)
        Me.OptionTab.Controls.Add(Me.NetworkTab)
        Me.OptionTab.Controls.Add(Me.URLTab)
        Me.OptionTab.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionTab.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OptionTab.Location = New System.Drawing.Point(0, 0)
        Me.OptionTab.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OptionTab.Name = "OptionTab"
        Me.OptionTab.SelectedIndex = 0
        Me.OptionTab.Size = New System.Drawing.Size(552, 343)
        Me.OptionTab.TabIndex = 0
        '
        'ETCReadTab
        '
        Me.ETCReadTab.Controls.Add(Me.GroupBox4)
        Me.ETCReadTab.Controls.Add(Me.GroupBox3)
        Me.ETCReadTab.Controls.Add(Me.GroupBox2)
        Me.ETCReadTab.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ETCReadTab.Location = New System.Drawing.Point(4, 27)
        Me.ETCReadTab.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ETCReadTab.Name = "ETCReadTab"
        Me.ETCReadTab.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ETCReadTab.Size = New System.Drawing.Size(544, 312)
        Me.ETCReadTab.TabIndex = 0
        Me.ETCReadTab.Text = "読込設定"
        Me.ETCReadTab.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.IndicationViewDisableCheck)
        Me.GroupBox4.Controls.Add(Me.IndicationViewEnableCheck)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 113)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(293, 125)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "目安時間・距離の表示"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(6, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(224, 54)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "「表示しない」に設定すると、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "目安時間・距離を検索しないため、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ETC利用データの読込が" &
    "速くなります。"
        '
        'IndicationViewDisableCheck
        '
        Me.IndicationViewDisableCheck.AutoSize = True
        Me.IndicationViewDisableCheck.Location = New System.Drawing.Point(131, 24)
        Me.IndicationViewDisableCheck.Name = "IndicationViewDisableCheck"
        Me.IndicationViewDisableCheck.Size = New System.Drawing.Size(86, 22)
        Me.IndicationViewDisableCheck.TabIndex = 1
        Me.IndicationViewDisableCheck.Text = "表示しない"
        Me.IndicationViewDisableCheck.UseVisualStyleBackColor = True
        '
        'IndicationViewEnableCheck
        '
        Me.IndicationViewEnableCheck.AutoSize = True
        Me.IndicationViewEnableCheck.Checked = True
        Me.IndicationViewEnableCheck.Location = New System.Drawing.Point(25, 24)
        Me.IndicationViewEnableCheck.Name = "IndicationViewEnableCheck"
        Me.IndicationViewEnableCheck.Size = New System.Drawing.Size(74, 22)
        Me.IndicationViewEnableCheck.TabIndex = 0
        Me.IndicationViewEnableCheck.TabStop = True
        Me.IndicationViewEnableCheck.Text = "表示する"
        Me.IndicationViewEnableCheck.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TimeOutText)
        Me.GroupBox3.Controls.Add(Me.TimeOutLabel)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 7)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(293, 100)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "タイムアウト時間"
        '
        'TimeOutText
        '
        Me.TimeOutText.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TimeOutText.Location = New System.Drawing.Point(6, 25)
        Me.TimeOutText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TimeOutText.Name = "TimeOutText"
        Me.TimeOutText.Size = New System.Drawing.Size(41, 25)
        Me.TimeOutText.TabIndex = 3
        Me.TimeOutText.Text = "5"
        Me.TimeOutText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TimeOutLabel
        '
        Me.TimeOutLabel.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TimeOutLabel.Location = New System.Drawing.Point(53, 25)
        Me.TimeOutLabel.Name = "TimeOutLabel"
        Me.TimeOutLabel.Size = New System.Drawing.Size(20, 25)
        Me.TimeOutLabel.TabIndex = 4
        Me.TimeOutLabel.Text = "秒"
        Me.TimeOutLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(3, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(236, 36)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "ETC利用データ読込が始まらない場合は、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "タイムアウト時間を増やしてくださ" &
    "い。"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.IndicationTollCheck)
        Me.GroupBox2.Controls.Add(Me.IndicationDistanceCheck)
        Me.GroupBox2.Location = New System.Drawing.Point(312, 7)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(293, 86)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "目安時間の検索方法"
        Me.GroupBox2.Visible = False
        '
        'IndicationTollCheck
        '
        Me.IndicationTollCheck.AutoSize = True
        Me.IndicationTollCheck.Location = New System.Drawing.Point(25, 52)
        Me.IndicationTollCheck.Name = "IndicationTollCheck"
        Me.IndicationTollCheck.Size = New System.Drawing.Size(122, 22)
        Me.IndicationTollCheck.TabIndex = 1
        Me.IndicationTollCheck.Text = "料金の安さを優先"
        Me.IndicationTollCheck.UseVisualStyleBackColor = True
        '
        'IndicationDistanceCheck
        '
        Me.IndicationDistanceCheck.AutoSize = True
        Me.IndicationDistanceCheck.Checked = True
        Me.IndicationDistanceCheck.Location = New System.Drawing.Point(25, 24)
        Me.IndicationDistanceCheck.Name = "IndicationDistanceCheck"
        Me.IndicationDistanceCheck.Size = New System.Drawing.Size(122, 22)
        Me.IndicationDistanceCheck.TabIndex = 0
        Me.IndicationDistanceCheck.TabStop = True
        Me.IndicationDistanceCheck.Text = "距離の短さを優先"
        Me.IndicationDistanceCheck.UseVisualStyleBackColor = True
        '
        'NetworkTab
        '
        Me.NetworkTab.Controls.Add(Me.GroupBox1)
        Me.NetworkTab.Controls.Add(Me.Label9)
        Me.NetworkTab.Controls.Add(Me.NetworkParentGroup)
        Me.NetworkTab.Controls.Add(Me.NetworkChildGroup)
        Me.NetworkTab.Location = New System.Drawing.Point(4, 27)
        Me.NetworkTab.Name = "NetworkTab"
        Me.NetworkTab.Size = New System.Drawing.Size(544, 312)
        Me.NetworkTab.TabIndex = 2
        Me.NetworkTab.Text = "ネットワーク"
        Me.NetworkTab.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 63)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(528, 52)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "接続タイプ"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.NetworkNoneRadio)
        Me.FlowLayoutPanel1.Controls.Add(Me.NetworkParentRadio)
        Me.FlowLayoutPanel1.Controls.Add(Me.NetworkChildRadio)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 21)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(522, 28)
        Me.FlowLayoutPanel1.TabIndex = 1
        '
        'NetworkNoneRadio
        '
        Me.NetworkNoneRadio.AutoSize = True
        Me.NetworkNoneRadio.Checked = True
        Me.NetworkNoneRadio.Location = New System.Drawing.Point(3, 3)
        Me.NetworkNoneRadio.Name = "NetworkNoneRadio"
        Me.NetworkNoneRadio.Size = New System.Drawing.Size(180, 22)
        Me.NetworkNoneRadio.TabIndex = 0
        Me.NetworkNoneRadio.TabStop = True
        Me.NetworkNoneRadio.Text = "共有しない(スタンドアロン)"
        Me.NetworkNoneRadio.UseVisualStyleBackColor = True
        '
        'NetworkParentRadio
        '
        Me.NetworkParentRadio.AutoSize = True
        Me.NetworkParentRadio.Location = New System.Drawing.Point(189, 3)
        Me.NetworkParentRadio.Name = "NetworkParentRadio"
        Me.NetworkParentRadio.Size = New System.Drawing.Size(96, 22)
        Me.NetworkParentRadio.TabIndex = 0
        Me.NetworkParentRadio.Text = "親(サーバー)"
        Me.NetworkParentRadio.UseVisualStyleBackColor = True
        '
        'NetworkChildRadio
        '
        Me.NetworkChildRadio.AutoSize = True
        Me.NetworkChildRadio.Location = New System.Drawing.Point(291, 3)
        Me.NetworkChildRadio.Name = "NetworkChildRadio"
        Me.NetworkChildRadio.Size = New System.Drawing.Size(120, 22)
        Me.NetworkChildRadio.TabIndex = 0
        Me.NetworkChildRadio.Text = "子(クライアント)"
        Me.NetworkChildRadio.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(8, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(525, 55)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "複数PCでデータ共有するには、""親""、""子""に応じて設定をしてください" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "事前に""親""と""子""のネットワークが繋がった状態" &
    "で設定を行ってください"
        '
        'NetworkParentGroup
        '
        Me.NetworkParentGroup.Controls.Add(Me.NetworkShareButton)
        Me.NetworkParentGroup.Controls.Add(Me.Label7)
        Me.NetworkParentGroup.Enabled = False
        Me.NetworkParentGroup.Location = New System.Drawing.Point(8, 121)
        Me.NetworkParentGroup.Name = "NetworkParentGroup"
        Me.NetworkParentGroup.Size = New System.Drawing.Size(528, 87)
        Me.NetworkParentGroup.TabIndex = 3
        Me.NetworkParentGroup.TabStop = False
        Me.NetworkParentGroup.Text = "親（サーバー）の設定"
        '
        'NetworkShareButton
        '
        Me.NetworkShareButton.AutoSize = True
        Me.NetworkShareButton.Location = New System.Drawing.Point(13, 48)
        Me.NetworkShareButton.Name = "NetworkShareButton"
        Me.NetworkShareButton.Size = New System.Drawing.Size(138, 33)
        Me.NetworkShareButton.TabIndex = 3
        Me.NetworkShareButton.Text = "フォルダ表示"
        Me.NetworkShareButton.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(10, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(506, 39)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "「フォルダ表示」ボタンにて表示されるフォルダを共有に設定してください"
        '
        'NetworkChildGroup
        '
        Me.NetworkChildGroup.Controls.Add(Me.FlowLayoutPanel2)
        Me.NetworkChildGroup.Controls.Add(Me.Label8)
        Me.NetworkChildGroup.Enabled = False
        Me.NetworkChildGroup.Location = New System.Drawing.Point(8, 214)
        Me.NetworkChildGroup.Name = "NetworkChildGroup"
        Me.NetworkChildGroup.Size = New System.Drawing.Size(528, 91)
        Me.NetworkChildGroup.TabIndex = 3
        Me.NetworkChildGroup.TabStop = False
        Me.NetworkChildGroup.Text = "子（クライアント）の設定"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.Label6)
        Me.FlowLayoutPanel2.Controls.Add(Me.NetworkParentPCCombo)
        Me.FlowLayoutPanel2.Controls.Add(Me.NetworkParentDBCheckButton)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 38)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(522, 37)
        Me.FlowLayoutPanel2.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 25)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "親のPC名："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NetworkParentPCCombo
        '
        Me.NetworkParentPCCombo.FormattingEnabled = True
        Me.NetworkParentPCCombo.Location = New System.Drawing.Point(80, 3)
        Me.NetworkParentPCCombo.Name = "NetworkParentPCCombo"
        Me.NetworkParentPCCombo.Size = New System.Drawing.Size(188, 26)
        Me.NetworkParentPCCombo.TabIndex = 4
        '
        'NetworkParentDBCheckButton
        '
        Me.NetworkParentDBCheckButton.AutoSize = True
        Me.NetworkParentDBCheckButton.Location = New System.Drawing.Point(274, 3)
        Me.NetworkParentDBCheckButton.Name = "NetworkParentDBCheckButton"
        Me.NetworkParentDBCheckButton.Size = New System.Drawing.Size(154, 33)
        Me.NetworkParentDBCheckButton.TabIndex = 3
        Me.NetworkParentDBCheckButton.Text = "ネットワークチェック"
        Me.NetworkParentDBCheckButton.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label8.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(311, 17)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "複数台PCで共有するには、「親のPC名」を入力してください"
        '
        'URLTab
        '
        Me.URLTab.Controls.Add(Me.Label4)
        Me.URLTab.Controls.Add(Me.LoginURLText)
        Me.URLTab.Controls.Add(Me.Label2)
        Me.URLTab.Controls.Add(Me.TopURLText)
        Me.URLTab.Controls.Add(Me.Label1)
        Me.URLTab.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.URLTab.Location = New System.Drawing.Point(4, 27)
        Me.URLTab.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.URLTab.Name = "URLTab"
        Me.URLTab.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.URLTab.Size = New System.Drawing.Size(544, 312)
        Me.URLTab.TabIndex = 1
        Me.URLTab.Text = "URL"
        Me.URLTab.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(8, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(485, 22)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "アナウンスがある場合以外は、変更しないでください"
        '
        'LoginURLText
        '
        Me.LoginURLText.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LoginURLText.Location = New System.Drawing.Point(11, 134)
        Me.LoginURLText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LoginURLText.Multiline = True
        Me.LoginURLText.Name = "LoginURLText"
        Me.LoginURLText.Size = New System.Drawing.Size(509, 45)
        Me.LoginURLText.TabIndex = 1
        Me.LoginURLText.Text = "https://www2.etc-meisai.jp/etc/R?funccode=1013000000&nextfunc=1013000000"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 114)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(235, 18)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "「ETC利用照会サービス」　ログインURL"
        '
        'TopURLText
        '
        Me.TopURLText.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TopURLText.Location = New System.Drawing.Point(8, 57)
        Me.TopURLText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TopURLText.Multiline = True
        Me.TopURLText.Name = "TopURLText"
        Me.TopURLText.Size = New System.Drawing.Size(512, 45)
        Me.TopURLText.TabIndex = 1
        Me.TopURLText.Text = "http://www.etc-meisai.jp/"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(187, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "「ETC利用照会サービス」　URL"
        '
        'ErrProv
        '
        Me.ErrProv.ContainerControl = Me
        '
        'DefaultButton
        '
        Me.DefaultButton.AutoSize = True
        Me.DefaultButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DefaultButton.Location = New System.Drawing.Point(4, 351)
        Me.DefaultButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DefaultButton.Name = "DefaultButton"
        Me.DefaultButton.Size = New System.Drawing.Size(140, 33)
        Me.DefaultButton.TabIndex = 3
        Me.DefaultButton.Text = "デフォルトに戻す"
        Me.DefaultButton.UseVisualStyleBackColor = True
        '
        'OptionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(552, 392)
        Me.Controls.Add(Me.OptionTab)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.DefaultButton)
        Me.Controls.Add(Me.OKButton)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "OptionForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "オプション画面"
        Me.OptionTab.ResumeLayout(False)
        Me.ETCReadTab.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.NetworkTab.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.NetworkParentGroup.ResumeLayout(False)
        Me.NetworkParentGroup.PerformLayout()
        Me.NetworkChildGroup.ResumeLayout(False)
        Me.NetworkChildGroup.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.URLTab.ResumeLayout(False)
        Me.URLTab.PerformLayout()
        CType(Me.ErrProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OKButton As Windows.Forms.Button
    Friend WithEvents CloseButton As Windows.Forms.Button
    Friend WithEvents OptionTab As Windows.Forms.TabControl
    Friend WithEvents URLTab As Windows.Forms.TabPage
    Friend WithEvents LoginURLText As Windows.Forms.TextBox
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents TopURLText As Windows.Forms.TextBox
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents ErrProv As Windows.Forms.ErrorProvider
    Friend WithEvents DefaultButton As Windows.Forms.Button
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents NetworkTab As Windows.Forms.TabPage
    Friend WithEvents NetworkChildRadio As Windows.Forms.RadioButton
    Friend WithEvents NetworkParentRadio As Windows.Forms.RadioButton
    Friend WithEvents NetworkChildGroup As Windows.Forms.GroupBox
    Friend WithEvents NetworkParentDBCheckButton As Windows.Forms.Button
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents NetworkParentGroup As Windows.Forms.GroupBox
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents NetworkShareButton As Windows.Forms.Button
    Friend WithEvents Label8 As Windows.Forms.Label
    Friend WithEvents Label9 As Windows.Forms.Label
    Friend WithEvents NetworkNoneRadio As Windows.Forms.RadioButton
    Friend WithEvents FlowLayoutPanel1 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents NetworkParentPCCombo As Windows.Forms.ComboBox
    Friend WithEvents ETCReadTab As Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As Windows.Forms.GroupBox
    Friend WithEvents TimeOutText As Windows.Forms.TextBox
    Friend WithEvents TimeOutLabel As Windows.Forms.Label
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents IndicationTollCheck As Windows.Forms.RadioButton
    Friend WithEvents IndicationDistanceCheck As Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As Windows.Forms.GroupBox
    Friend WithEvents IndicationViewDisableCheck As Windows.Forms.RadioButton
    Friend WithEvents IndicationViewEnableCheck As Windows.Forms.RadioButton
    Friend WithEvents Label3 As Windows.Forms.Label
End Class
