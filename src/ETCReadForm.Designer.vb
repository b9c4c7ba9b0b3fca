<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ETCReadForm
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ETCReadForm))
        Me.ConditionGroup = New System.Windows.Forms.GroupBox()
        Me.EndDateNextButton = New System.Windows.Forms.Button()
        Me.ReadStartButton = New System.Windows.Forms.Button()
        Me.StartDateNextButton = New System.Windows.Forms.Button()
        Me.EndDatePrevButton = New System.Windows.Forms.Button()
        Me.StartDatePrevButton = New System.Windows.Forms.Button()
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.ConditionEndLabel = New System.Windows.Forms.Label()
        Me.ConditionStartLable = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PaymentTollText = New System.Windows.Forms.TextBox()
        Me.OtherTollText = New System.Windows.Forms.TextBox()
        Me.CompanyTollText = New System.Windows.Forms.TextBox()
        Me.DemandTollText = New System.Windows.Forms.TextBox()
        Me.TotalTollText = New System.Windows.Forms.TextBox()
        Me.PaymentDiscntText = New System.Windows.Forms.TextBox()
        Me.OtherDiscntText = New System.Windows.Forms.TextBox()
        Me.CompanyDiscntText = New System.Windows.Forms.TextBox()
        Me.DemandDiscntText = New System.Windows.Forms.TextBox()
        Me.TotalDiscntText = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TotalNumberText = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PaymentNumberText = New System.Windows.Forms.TextBox()
        Me.PaymentOriginalText = New System.Windows.Forms.TextBox()
        Me.OtherNumberText = New System.Windows.Forms.TextBox()
        Me.OtherOriginalText = New System.Windows.Forms.TextBox()
        Me.CompanyNumberText = New System.Windows.Forms.TextBox()
        Me.CompanyOriginalText = New System.Windows.Forms.TextBox()
        Me.DemandNumberText = New System.Windows.Forms.TextBox()
        Me.DemandOriginalText = New System.Windows.Forms.TextBox()
        Me.TotalOriginalText = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.ReadStatus = New System.Windows.Forms.StatusStrip()
        Me.ReadProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.ReadStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ReadRecordLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ReadCancelButton = New System.Windows.Forms.Button()
        Me.ConditionGroup.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ReadStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'ConditionGroup
        '
        Me.ConditionGroup.Controls.Add(Me.EndDateNextButton)
        Me.ConditionGroup.Controls.Add(Me.ReadStartButton)
        Me.ConditionGroup.Controls.Add(Me.StartDateNextButton)
        Me.ConditionGroup.Controls.Add(Me.EndDatePrevButton)
        Me.ConditionGroup.Controls.Add(Me.StartDatePrevButton)
        Me.ConditionGroup.Controls.Add(Me.EndDatePicker)
        Me.ConditionGroup.Controls.Add(Me.StartDatePicker)
        Me.ConditionGroup.Controls.Add(Me.ConditionEndLabel)
        Me.ConditionGroup.Controls.Add(Me.ConditionStartLable)
        Me.ConditionGroup.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConditionGroup.Location = New System.Drawing.Point(0, 0)
        Me.ConditionGroup.Name = "ConditionGroup"
        Me.ConditionGroup.Size = New System.Drawing.Size(387, 92)
        Me.ConditionGroup.TabIndex = 0
        Me.ConditionGroup.TabStop = False
        Me.ConditionGroup.Text = "ETC利用データ読込期間"
        '
        'EndDateNextButton
        '
        Me.EndDateNextButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndDateNextButton.Location = New System.Drawing.Point(219, 55)
        Me.EndDateNextButton.Name = "EndDateNextButton"
        Me.EndDateNextButton.Size = New System.Drawing.Size(25, 25)
        Me.EndDateNextButton.TabIndex = 7
        Me.EndDateNextButton.Text = "→"
        Me.EndDateNextButton.UseVisualStyleBackColor = True
        '
        'ReadStartButton
        '
        Me.ReadStartButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReadStartButton.Location = New System.Drawing.Point(267, 26)
        Me.ReadStartButton.Name = "ReadStartButton"
        Me.ReadStartButton.Size = New System.Drawing.Size(106, 56)
        Me.ReadStartButton.TabIndex = 8
        Me.ReadStartButton.Text = "読込開始"
        Me.ReadStartButton.UseVisualStyleBackColor = True
        '
        'StartDateNextButton
        '
        Me.StartDateNextButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StartDateNextButton.Location = New System.Drawing.Point(219, 24)
        Me.StartDateNextButton.Name = "StartDateNextButton"
        Me.StartDateNextButton.Size = New System.Drawing.Size(25, 25)
        Me.StartDateNextButton.TabIndex = 3
        Me.StartDateNextButton.Text = "→"
        Me.StartDateNextButton.UseVisualStyleBackColor = True
        '
        'EndDatePrevButton
        '
        Me.EndDatePrevButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndDatePrevButton.Location = New System.Drawing.Point(195, 55)
        Me.EndDatePrevButton.Name = "EndDatePrevButton"
        Me.EndDatePrevButton.Size = New System.Drawing.Size(25, 25)
        Me.EndDatePrevButton.TabIndex = 6
        Me.EndDatePrevButton.Text = "←"
        Me.EndDatePrevButton.UseVisualStyleBackColor = True
        '
        'StartDatePrevButton
        '
        Me.StartDatePrevButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StartDatePrevButton.Location = New System.Drawing.Point(195, 24)
        Me.StartDatePrevButton.Name = "StartDatePrevButton"
        Me.StartDatePrevButton.Size = New System.Drawing.Size(25, 25)
        Me.StartDatePrevButton.TabIndex = 2
        Me.StartDatePrevButton.Text = "←"
        Me.StartDatePrevButton.UseVisualStyleBackColor = True
        '
        'EndDatePicker
        '
        Me.EndDatePicker.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndDatePicker.Location = New System.Drawing.Point(64, 55)
        Me.EndDatePicker.Name = "EndDatePicker"
        Me.EndDatePicker.Size = New System.Drawing.Size(129, 25)
        Me.EndDatePicker.TabIndex = 5
        '
        'StartDatePicker
        '
        Me.StartDatePicker.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StartDatePicker.Location = New System.Drawing.Point(64, 24)
        Me.StartDatePicker.Name = "StartDatePicker"
        Me.StartDatePicker.Size = New System.Drawing.Size(129, 25)
        Me.StartDatePicker.TabIndex = 1
        '
        'ConditionEndLabel
        '
        Me.ConditionEndLabel.AutoSize = True
        Me.ConditionEndLabel.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConditionEndLabel.Location = New System.Drawing.Point(12, 59)
        Me.ConditionEndLabel.Name = "ConditionEndLabel"
        Me.ConditionEndLabel.Size = New System.Drawing.Size(56, 18)
        Me.ConditionEndLabel.TabIndex = 4
        Me.ConditionEndLabel.Text = "終了日："
        '
        'ConditionStartLable
        '
        Me.ConditionStartLable.AutoSize = True
        Me.ConditionStartLable.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConditionStartLable.Location = New System.Drawing.Point(12, 26)
        Me.ConditionStartLable.Name = "ConditionStartLable"
        Me.ConditionStartLable.Size = New System.Drawing.Size(56, 18)
        Me.ConditionStartLable.TabIndex = 0
        Me.ConditionStartLable.Text = "開始日："
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Controls.Add(Me.MessageLabel)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1466, 177)
        Me.Panel1.TabIndex = 2
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CloseButton)
        Me.GroupBox4.Location = New System.Drawing.Point(1125, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(133, 167)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        '
        'CloseButton
        '
        Me.CloseButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CloseButton.Location = New System.Drawing.Point(7, 20)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(120, 41)
        Me.CloseButton.TabIndex = 1
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'MessageLabel
        '
        Me.MessageLabel.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MessageLabel.ForeColor = System.Drawing.Color.Blue
        Me.MessageLabel.Location = New System.Drawing.Point(3, 95)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(458, 79)
        Me.MessageLabel.TabIndex = 4
        Me.MessageLabel.Text = "ETCクレジットカード、ETCパーソナルカードは１５か月前まで" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ETCコーポレートカードは、６２日前までのデータが読込できます" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "乗務員の変更がある場合は、該当の乗務員をクリック後、リストからお選びください" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PaymentTollText)
        Me.GroupBox2.Controls.Add(Me.OtherTollText)
        Me.GroupBox2.Controls.Add(Me.CompanyTollText)
        Me.GroupBox2.Controls.Add(Me.DemandTollText)
        Me.GroupBox2.Controls.Add(Me.TotalTollText)
        Me.GroupBox2.Controls.Add(Me.PaymentDiscntText)
        Me.GroupBox2.Controls.Add(Me.OtherDiscntText)
        Me.GroupBox2.Controls.Add(Me.CompanyDiscntText)
        Me.GroupBox2.Controls.Add(Me.DemandDiscntText)
        Me.GroupBox2.Controls.Add(Me.TotalDiscntText)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TotalNumberText)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.PaymentNumberText)
        Me.GroupBox2.Controls.Add(Me.PaymentOriginalText)
        Me.GroupBox2.Controls.Add(Me.OtherNumberText)
        Me.GroupBox2.Controls.Add(Me.OtherOriginalText)
        Me.GroupBox2.Controls.Add(Me.CompanyNumberText)
        Me.GroupBox2.Controls.Add(Me.CompanyOriginalText)
        Me.GroupBox2.Controls.Add(Me.DemandNumberText)
        Me.GroupBox2.Controls.Add(Me.DemandOriginalText)
        Me.GroupBox2.Controls.Add(Me.TotalOriginalText)
        Me.GroupBox2.Location = New System.Drawing.Point(467, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(652, 167)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "料金合計"
        '
        'PaymentTollText
        '
        Me.PaymentTollText.BackColor = System.Drawing.Color.White
        Me.PaymentTollText.Location = New System.Drawing.Point(536, 136)
        Me.PaymentTollText.Name = "PaymentTollText"
        Me.PaymentTollText.ReadOnly = True
        Me.PaymentTollText.Size = New System.Drawing.Size(100, 25)
        Me.PaymentTollText.TabIndex = 8
        Me.PaymentTollText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OtherTollText
        '
        Me.OtherTollText.BackColor = System.Drawing.Color.White
        Me.OtherTollText.Location = New System.Drawing.Point(430, 136)
        Me.OtherTollText.Name = "OtherTollText"
        Me.OtherTollText.ReadOnly = True
        Me.OtherTollText.Size = New System.Drawing.Size(100, 25)
        Me.OtherTollText.TabIndex = 7
        Me.OtherTollText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CompanyTollText
        '
        Me.CompanyTollText.BackColor = System.Drawing.Color.White
        Me.CompanyTollText.Location = New System.Drawing.Point(324, 136)
        Me.CompanyTollText.Name = "CompanyTollText"
        Me.CompanyTollText.ReadOnly = True
        Me.CompanyTollText.Size = New System.Drawing.Size(100, 25)
        Me.CompanyTollText.TabIndex = 6
        Me.CompanyTollText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DemandTollText
        '
        Me.DemandTollText.BackColor = System.Drawing.Color.White
        Me.DemandTollText.Location = New System.Drawing.Point(218, 136)
        Me.DemandTollText.Name = "DemandTollText"
        Me.DemandTollText.ReadOnly = True
        Me.DemandTollText.Size = New System.Drawing.Size(100, 25)
        Me.DemandTollText.TabIndex = 5
        Me.DemandTollText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TotalTollText
        '
        Me.TotalTollText.BackColor = System.Drawing.Color.White
        Me.TotalTollText.Location = New System.Drawing.Point(112, 136)
        Me.TotalTollText.Name = "TotalTollText"
        Me.TotalTollText.ReadOnly = True
        Me.TotalTollText.Size = New System.Drawing.Size(100, 25)
        Me.TotalTollText.TabIndex = 4
        Me.TotalTollText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PaymentDiscntText
        '
        Me.PaymentDiscntText.BackColor = System.Drawing.Color.White
        Me.PaymentDiscntText.Location = New System.Drawing.Point(536, 105)
        Me.PaymentDiscntText.Name = "PaymentDiscntText"
        Me.PaymentDiscntText.ReadOnly = True
        Me.PaymentDiscntText.Size = New System.Drawing.Size(100, 25)
        Me.PaymentDiscntText.TabIndex = 2
        Me.PaymentDiscntText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OtherDiscntText
        '
        Me.OtherDiscntText.BackColor = System.Drawing.Color.White
        Me.OtherDiscntText.Location = New System.Drawing.Point(430, 105)
        Me.OtherDiscntText.Name = "OtherDiscntText"
        Me.OtherDiscntText.ReadOnly = True
        Me.OtherDiscntText.Size = New System.Drawing.Size(100, 25)
        Me.OtherDiscntText.TabIndex = 1
        Me.OtherDiscntText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CompanyDiscntText
        '
        Me.CompanyDiscntText.BackColor = System.Drawing.Color.White
        Me.CompanyDiscntText.Location = New System.Drawing.Point(324, 105)
        Me.CompanyDiscntText.Name = "CompanyDiscntText"
        Me.CompanyDiscntText.ReadOnly = True
        Me.CompanyDiscntText.Size = New System.Drawing.Size(100, 25)
        Me.CompanyDiscntText.TabIndex = 0
        Me.CompanyDiscntText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DemandDiscntText
        '
        Me.DemandDiscntText.BackColor = System.Drawing.Color.White
        Me.DemandDiscntText.Location = New System.Drawing.Point(218, 105)
        Me.DemandDiscntText.Name = "DemandDiscntText"
        Me.DemandDiscntText.ReadOnly = True
        Me.DemandDiscntText.Size = New System.Drawing.Size(100, 25)
        Me.DemandDiscntText.TabIndex = 28
        Me.DemandDiscntText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TotalDiscntText
        '
        Me.TotalDiscntText.BackColor = System.Drawing.Color.White
        Me.TotalDiscntText.Location = New System.Drawing.Point(112, 105)
        Me.TotalDiscntText.Name = "TotalDiscntText"
        Me.TotalDiscntText.ReadOnly = True
        Me.TotalDiscntText.Size = New System.Drawing.Size(100, 25)
        Me.TotalDiscntText.TabIndex = 27
        Me.TotalDiscntText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Location = New System.Drawing.Point(6, 137)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 25)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "通行料金"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Location = New System.Drawing.Point(6, 105)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 25)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "ETC割引額"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.LightBlue
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Location = New System.Drawing.Point(536, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 25)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "支払"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Bisque
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Location = New System.Drawing.Point(430, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 25)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "その他"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Location = New System.Drawing.Point(324, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 25)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "会社負担"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Location = New System.Drawing.Point(218, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 25)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "請求"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Location = New System.Drawing.Point(112, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 25)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "合計"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TotalNumberText
        '
        Me.TotalNumberText.BackColor = System.Drawing.Color.White
        Me.TotalNumberText.Location = New System.Drawing.Point(112, 44)
        Me.TotalNumberText.Name = "TotalNumberText"
        Me.TotalNumberText.ReadOnly = True
        Me.TotalNumberText.Size = New System.Drawing.Size(100, 25)
        Me.TotalNumberText.TabIndex = 15
        Me.TotalNumberText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.Location = New System.Drawing.Point(6, 44)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 25)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "件数"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Location = New System.Drawing.Point(6, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 25)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "割引前料金"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PaymentNumberText
        '
        Me.PaymentNumberText.BackColor = System.Drawing.Color.White
        Me.PaymentNumberText.Location = New System.Drawing.Point(536, 44)
        Me.PaymentNumberText.Name = "PaymentNumberText"
        Me.PaymentNumberText.ReadOnly = True
        Me.PaymentNumberText.Size = New System.Drawing.Size(100, 25)
        Me.PaymentNumberText.TabIndex = 19
        Me.PaymentNumberText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PaymentOriginalText
        '
        Me.PaymentOriginalText.BackColor = System.Drawing.Color.White
        Me.PaymentOriginalText.Location = New System.Drawing.Point(536, 74)
        Me.PaymentOriginalText.Name = "PaymentOriginalText"
        Me.PaymentOriginalText.ReadOnly = True
        Me.PaymentOriginalText.Size = New System.Drawing.Size(100, 25)
        Me.PaymentOriginalText.TabIndex = 25
        Me.PaymentOriginalText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OtherNumberText
        '
        Me.OtherNumberText.BackColor = System.Drawing.Color.White
        Me.OtherNumberText.Location = New System.Drawing.Point(430, 44)
        Me.OtherNumberText.Name = "OtherNumberText"
        Me.OtherNumberText.ReadOnly = True
        Me.OtherNumberText.Size = New System.Drawing.Size(100, 25)
        Me.OtherNumberText.TabIndex = 18
        Me.OtherNumberText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OtherOriginalText
        '
        Me.OtherOriginalText.BackColor = System.Drawing.Color.White
        Me.OtherOriginalText.Location = New System.Drawing.Point(430, 74)
        Me.OtherOriginalText.Name = "OtherOriginalText"
        Me.OtherOriginalText.ReadOnly = True
        Me.OtherOriginalText.Size = New System.Drawing.Size(100, 25)
        Me.OtherOriginalText.TabIndex = 24
        Me.OtherOriginalText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CompanyNumberText
        '
        Me.CompanyNumberText.BackColor = System.Drawing.Color.White
        Me.CompanyNumberText.Location = New System.Drawing.Point(324, 44)
        Me.CompanyNumberText.Name = "CompanyNumberText"
        Me.CompanyNumberText.ReadOnly = True
        Me.CompanyNumberText.Size = New System.Drawing.Size(100, 25)
        Me.CompanyNumberText.TabIndex = 17
        Me.CompanyNumberText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CompanyOriginalText
        '
        Me.CompanyOriginalText.BackColor = System.Drawing.Color.White
        Me.CompanyOriginalText.Location = New System.Drawing.Point(324, 74)
        Me.CompanyOriginalText.Name = "CompanyOriginalText"
        Me.CompanyOriginalText.ReadOnly = True
        Me.CompanyOriginalText.Size = New System.Drawing.Size(100, 25)
        Me.CompanyOriginalText.TabIndex = 23
        Me.CompanyOriginalText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DemandNumberText
        '
        Me.DemandNumberText.BackColor = System.Drawing.Color.White
        Me.DemandNumberText.Location = New System.Drawing.Point(218, 44)
        Me.DemandNumberText.Name = "DemandNumberText"
        Me.DemandNumberText.ReadOnly = True
        Me.DemandNumberText.Size = New System.Drawing.Size(100, 25)
        Me.DemandNumberText.TabIndex = 16
        Me.DemandNumberText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DemandOriginalText
        '
        Me.DemandOriginalText.BackColor = System.Drawing.Color.White
        Me.DemandOriginalText.Location = New System.Drawing.Point(218, 74)
        Me.DemandOriginalText.Name = "DemandOriginalText"
        Me.DemandOriginalText.ReadOnly = True
        Me.DemandOriginalText.Size = New System.Drawing.Size(100, 25)
        Me.DemandOriginalText.TabIndex = 22
        Me.DemandOriginalText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TotalOriginalText
        '
        Me.TotalOriginalText.BackColor = System.Drawing.Color.White
        Me.TotalOriginalText.Location = New System.Drawing.Point(112, 74)
        Me.TotalOriginalText.Name = "TotalOriginalText"
        Me.TotalOriginalText.ReadOnly = True
        Me.TotalOriginalText.Size = New System.Drawing.Size(100, 25)
        Me.TotalOriginalText.TabIndex = 21
        Me.TotalOriginalText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ReadStatus)
        Me.Panel2.Controls.Add(Me.DataGrid)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel2.Location = New System.Drawing.Point(0, 177)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1466, 260)
        Me.Panel2.TabIndex = 3
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.RowTemplate.Height = 21
        Me.DataGrid.Size = New System.Drawing.Size(1466, 260)
        Me.DataGrid.TabIndex = 11
        '
        'ReadStatus
        '
        Me.ReadStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReadProgress, Me.ReadStatusLabel, Me.ReadRecordLabel})
        Me.ReadStatus.Location = New System.Drawing.Point(0, 237)
        Me.ReadStatus.Name = "ReadStatus"
        Me.ReadStatus.Size = New System.Drawing.Size(1466, 23)
        Me.ReadStatus.TabIndex = 12
        Me.ReadStatus.Text = "StatusStrip1"
        '
        'ReadProgress
        '
        Me.ReadProgress.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ReadProgress.Name = "ReadProgress"
        Me.ReadProgress.Size = New System.Drawing.Size(200, 17)
        Me.ReadProgress.Step = 1
        '
        'ReadStatusLabel
        '
        Me.ReadStatusLabel.Name = "ReadStatusLabel"
        Me.ReadStatusLabel.Size = New System.Drawing.Size(80, 18)
        Me.ReadStatusLabel.Text = "読込状況表示"
        '
        'ReadRecordLabel
        '
        Me.ReadRecordLabel.Name = "ReadRecordLabel"
        Me.ReadRecordLabel.Size = New System.Drawing.Size(80, 18)
        Me.ReadRecordLabel.Text = "取得件数表示"
        '
        'ReadCancelButton
        '
        Me.ReadCancelButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReadCancelButton.Location = New System.Drawing.Point(267, 26)
        Me.ReadCancelButton.Name = "ReadCancelButton"
        Me.ReadCancelButton.Size = New System.Drawing.Size(106, 56)
        Me.ReadCancelButton.TabIndex = 9
        Me.ReadCancelButton.Text = "読込中断"
        Me.ReadCancelButton.UseVisualStyleBackColor = True
        Me.ReadCancelButton.Visible = False
        '
        'ETCReadForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1466, 437)
        Me.Controls.Add(Me.ReadCancelButton)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ConditionGroup)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ETCReadForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ETC利用データ読込"
        Me.ConditionGroup.ResumeLayout(False)
        Me.ConditionGroup.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ReadStatus.ResumeLayout(False)
        Me.ReadStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ConditionGroup As GroupBox
    Friend WithEvents StartDatePicker As DateTimePicker
    Friend WithEvents EndDatePicker As DateTimePicker
    Friend WithEvents ReadStartButton As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents DataGrid As DataGridView
    Friend WithEvents ReadStatus As StatusStrip
    Friend WithEvents ReadProgress As ToolStripProgressBar
    Friend WithEvents ReadStatusLabel As ToolStripStatusLabel
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents PaymentTollText As TextBox
    Friend WithEvents OtherTollText As TextBox
    Friend WithEvents CompanyTollText As TextBox
    Friend WithEvents DemandTollText As TextBox
    Friend WithEvents TotalTollText As TextBox
    Friend WithEvents PaymentDiscntText As TextBox
    Friend WithEvents OtherDiscntText As TextBox
    Friend WithEvents CompanyDiscntText As TextBox
    Friend WithEvents DemandDiscntText As TextBox
    Friend WithEvents TotalDiscntText As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TotalNumberText As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents PaymentNumberText As TextBox
    Friend WithEvents PaymentOriginalText As TextBox
    Friend WithEvents OtherNumberText As TextBox
    Friend WithEvents OtherOriginalText As TextBox
    Friend WithEvents CompanyNumberText As TextBox
    Friend WithEvents CompanyOriginalText As TextBox
    Friend WithEvents DemandNumberText As TextBox
    Friend WithEvents DemandOriginalText As TextBox
    Friend WithEvents TotalOriginalText As TextBox
    Friend WithEvents ReadRecordLabel As ToolStripStatusLabel
    Friend WithEvents ConditionEndLabel As Label
    Friend WithEvents ConditionStartLable As Label
    Friend WithEvents EndDateNextButton As Button
    Friend WithEvents StartDateNextButton As Button
    Friend WithEvents EndDatePrevButton As Button
    Friend WithEvents StartDatePrevButton As Button
    Friend WithEvents MessageLabel As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents CloseButton As Button
    Friend WithEvents ReadCancelButton As Button
End Class
