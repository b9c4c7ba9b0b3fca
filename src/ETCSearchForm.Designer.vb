<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ETCSearchForm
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ETCSearchForm))
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CertificateClearButton = New System.Windows.Forms.Button()
        Me.CertificateSelectButton = New System.Windows.Forms.Button()
        Me.CertificateButton = New System.Windows.Forms.Button()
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.EndDateNextButton = New System.Windows.Forms.Button()
        Me.StartDateNextButton = New System.Windows.Forms.Button()
        Me.SearchResetButton = New System.Windows.Forms.Button()
        Me.DriverSearchButton = New System.Windows.Forms.Button()
        Me.EndDatePrevButton = New System.Windows.Forms.Button()
        Me.StartDatePrevButton = New System.Windows.Forms.Button()
        Me.VehicleNoSearchButton = New System.Windows.Forms.Button()
        Me.DriverCombo = New System.Windows.Forms.ComboBox()
        Me.DateSearchButton = New System.Windows.Forms.Button()
        Me.VehicleNoCombo = New System.Windows.Forms.ComboBox()
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CloseButton = New System.Windows.Forms.Button()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.RowTemplate.Height = 21
        Me.DataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGrid.Size = New System.Drawing.Size(1323, 284)
        Me.DataGrid.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1323, 183)
        Me.Panel1.TabIndex = 12
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ReportButton)
        Me.GroupBox4.Controls.Add(Me.CloseButton)
        Me.GroupBox4.Location = New System.Drawing.Point(1178, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(133, 174)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        '
        'ReportButton
        '
        Me.ReportButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReportButton.Location = New System.Drawing.Point(7, 78)
        Me.ReportButton.Name = "ReportButton"
        Me.ReportButton.Size = New System.Drawing.Size(120, 41)
        Me.ReportButton.TabIndex = 0
        Me.ReportButton.Text = "一覧表印刷"
        Me.ReportButton.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CertificateClearButton)
        Me.GroupBox3.Controls.Add(Me.CertificateSelectButton)
        Me.GroupBox3.Controls.Add(Me.CertificateButton)
        Me.GroupBox3.Location = New System.Drawing.Point(1035, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(133, 174)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "利用証明書"
        '
        'CertificateClearButton
        '
        Me.CertificateClearButton.AutoSize = True
        Me.CertificateClearButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CertificateClearButton.Location = New System.Drawing.Point(66, 78)
        Me.CertificateClearButton.Name = "CertificateClearButton"
        Me.CertificateClearButton.Size = New System.Drawing.Size(60, 41)
        Me.CertificateClearButton.TabIndex = 0
        Me.CertificateClearButton.Text = "クリア"
        Me.CertificateClearButton.UseVisualStyleBackColor = True
        '
        'CertificateSelectButton
        '
        Me.CertificateSelectButton.AutoSize = True
        Me.CertificateSelectButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CertificateSelectButton.Location = New System.Drawing.Point(6, 78)
        Me.CertificateSelectButton.Name = "CertificateSelectButton"
        Me.CertificateSelectButton.Size = New System.Drawing.Size(60, 41)
        Me.CertificateSelectButton.TabIndex = 0
        Me.CertificateSelectButton.Text = "全選択"
        Me.CertificateSelectButton.UseVisualStyleBackColor = True
        '
        'CertificateButton
        '
        Me.CertificateButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CertificateButton.Location = New System.Drawing.Point(6, 27)
        Me.CertificateButton.Name = "CertificateButton"
        Me.CertificateButton.Size = New System.Drawing.Size(120, 41)
        Me.CertificateButton.TabIndex = 0
        Me.CertificateButton.Text = "利用証明書発行"
        Me.CertificateButton.UseVisualStyleBackColor = True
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
        Me.GroupBox2.Location = New System.Drawing.Point(396, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(633, 174)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "料金合計"
        '
        'PaymentTollText
        '
        Me.PaymentTollText.BackColor = System.Drawing.Color.White
        Me.PaymentTollText.Location = New System.Drawing.Point(524, 138)
        Me.PaymentTollText.Name = "PaymentTollText"
        Me.PaymentTollText.ReadOnly = True
        Me.PaymentTollText.Size = New System.Drawing.Size(100, 25)
        Me.PaymentTollText.TabIndex = 8
        Me.PaymentTollText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OtherTollText
        '
        Me.OtherTollText.BackColor = System.Drawing.Color.White
        Me.OtherTollText.Location = New System.Drawing.Point(418, 138)
        Me.OtherTollText.Name = "OtherTollText"
        Me.OtherTollText.ReadOnly = True
        Me.OtherTollText.Size = New System.Drawing.Size(100, 25)
        Me.OtherTollText.TabIndex = 7
        Me.OtherTollText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CompanyTollText
        '
        Me.CompanyTollText.BackColor = System.Drawing.Color.White
        Me.CompanyTollText.Location = New System.Drawing.Point(312, 138)
        Me.CompanyTollText.Name = "CompanyTollText"
        Me.CompanyTollText.ReadOnly = True
        Me.CompanyTollText.Size = New System.Drawing.Size(100, 25)
        Me.CompanyTollText.TabIndex = 6
        Me.CompanyTollText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DemandTollText
        '
        Me.DemandTollText.BackColor = System.Drawing.Color.White
        Me.DemandTollText.Location = New System.Drawing.Point(206, 138)
        Me.DemandTollText.Name = "DemandTollText"
        Me.DemandTollText.ReadOnly = True
        Me.DemandTollText.Size = New System.Drawing.Size(100, 25)
        Me.DemandTollText.TabIndex = 5
        Me.DemandTollText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TotalTollText
        '
        Me.TotalTollText.BackColor = System.Drawing.Color.White
        Me.TotalTollText.Location = New System.Drawing.Point(100, 138)
        Me.TotalTollText.Name = "TotalTollText"
        Me.TotalTollText.ReadOnly = True
        Me.TotalTollText.Size = New System.Drawing.Size(100, 25)
        Me.TotalTollText.TabIndex = 4
        Me.TotalTollText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PaymentDiscntText
        '
        Me.PaymentDiscntText.BackColor = System.Drawing.Color.White
        Me.PaymentDiscntText.Location = New System.Drawing.Point(524, 107)
        Me.PaymentDiscntText.Name = "PaymentDiscntText"
        Me.PaymentDiscntText.ReadOnly = True
        Me.PaymentDiscntText.Size = New System.Drawing.Size(100, 25)
        Me.PaymentDiscntText.TabIndex = 2
        Me.PaymentDiscntText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OtherDiscntText
        '
        Me.OtherDiscntText.BackColor = System.Drawing.Color.White
        Me.OtherDiscntText.Location = New System.Drawing.Point(418, 107)
        Me.OtherDiscntText.Name = "OtherDiscntText"
        Me.OtherDiscntText.ReadOnly = True
        Me.OtherDiscntText.Size = New System.Drawing.Size(100, 25)
        Me.OtherDiscntText.TabIndex = 1
        Me.OtherDiscntText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CompanyDiscntText
        '
        Me.CompanyDiscntText.BackColor = System.Drawing.Color.White
        Me.CompanyDiscntText.Location = New System.Drawing.Point(312, 107)
        Me.CompanyDiscntText.Name = "CompanyDiscntText"
        Me.CompanyDiscntText.ReadOnly = True
        Me.CompanyDiscntText.Size = New System.Drawing.Size(100, 25)
        Me.CompanyDiscntText.TabIndex = 0
        Me.CompanyDiscntText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DemandDiscntText
        '
        Me.DemandDiscntText.BackColor = System.Drawing.Color.White
        Me.DemandDiscntText.Location = New System.Drawing.Point(206, 107)
        Me.DemandDiscntText.Name = "DemandDiscntText"
        Me.DemandDiscntText.ReadOnly = True
        Me.DemandDiscntText.Size = New System.Drawing.Size(100, 25)
        Me.DemandDiscntText.TabIndex = 28
        Me.DemandDiscntText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TotalDiscntText
        '
        Me.TotalDiscntText.BackColor = System.Drawing.Color.White
        Me.TotalDiscntText.Location = New System.Drawing.Point(100, 107)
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
        Me.Label7.Location = New System.Drawing.Point(6, 139)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 25)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "通行料金"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Location = New System.Drawing.Point(6, 107)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 25)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "ETC割引額"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.LightBlue
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Location = New System.Drawing.Point(524, 17)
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
        Me.Label11.Location = New System.Drawing.Point(418, 17)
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
        Me.Label10.Location = New System.Drawing.Point(312, 17)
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
        Me.Label9.Location = New System.Drawing.Point(206, 17)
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
        Me.Label8.Location = New System.Drawing.Point(100, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 25)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "合計"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TotalNumberText
        '
        Me.TotalNumberText.BackColor = System.Drawing.Color.White
        Me.TotalNumberText.Location = New System.Drawing.Point(100, 46)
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
        Me.Label14.Location = New System.Drawing.Point(6, 46)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 25)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "件数"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Location = New System.Drawing.Point(6, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 25)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "割引前料金"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PaymentNumberText
        '
        Me.PaymentNumberText.BackColor = System.Drawing.Color.White
        Me.PaymentNumberText.Location = New System.Drawing.Point(524, 46)
        Me.PaymentNumberText.Name = "PaymentNumberText"
        Me.PaymentNumberText.ReadOnly = True
        Me.PaymentNumberText.Size = New System.Drawing.Size(100, 25)
        Me.PaymentNumberText.TabIndex = 19
        Me.PaymentNumberText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PaymentOriginalText
        '
        Me.PaymentOriginalText.BackColor = System.Drawing.Color.White
        Me.PaymentOriginalText.Location = New System.Drawing.Point(524, 76)
        Me.PaymentOriginalText.Name = "PaymentOriginalText"
        Me.PaymentOriginalText.ReadOnly = True
        Me.PaymentOriginalText.Size = New System.Drawing.Size(100, 25)
        Me.PaymentOriginalText.TabIndex = 25
        Me.PaymentOriginalText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OtherNumberText
        '
        Me.OtherNumberText.BackColor = System.Drawing.Color.White
        Me.OtherNumberText.Location = New System.Drawing.Point(418, 46)
        Me.OtherNumberText.Name = "OtherNumberText"
        Me.OtherNumberText.ReadOnly = True
        Me.OtherNumberText.Size = New System.Drawing.Size(100, 25)
        Me.OtherNumberText.TabIndex = 18
        Me.OtherNumberText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OtherOriginalText
        '
        Me.OtherOriginalText.BackColor = System.Drawing.Color.White
        Me.OtherOriginalText.Location = New System.Drawing.Point(418, 76)
        Me.OtherOriginalText.Name = "OtherOriginalText"
        Me.OtherOriginalText.ReadOnly = True
        Me.OtherOriginalText.Size = New System.Drawing.Size(100, 25)
        Me.OtherOriginalText.TabIndex = 24
        Me.OtherOriginalText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CompanyNumberText
        '
        Me.CompanyNumberText.BackColor = System.Drawing.Color.White
        Me.CompanyNumberText.Location = New System.Drawing.Point(312, 46)
        Me.CompanyNumberText.Name = "CompanyNumberText"
        Me.CompanyNumberText.ReadOnly = True
        Me.CompanyNumberText.Size = New System.Drawing.Size(100, 25)
        Me.CompanyNumberText.TabIndex = 17
        Me.CompanyNumberText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CompanyOriginalText
        '
        Me.CompanyOriginalText.BackColor = System.Drawing.Color.White
        Me.CompanyOriginalText.Location = New System.Drawing.Point(312, 76)
        Me.CompanyOriginalText.Name = "CompanyOriginalText"
        Me.CompanyOriginalText.ReadOnly = True
        Me.CompanyOriginalText.Size = New System.Drawing.Size(100, 25)
        Me.CompanyOriginalText.TabIndex = 23
        Me.CompanyOriginalText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DemandNumberText
        '
        Me.DemandNumberText.BackColor = System.Drawing.Color.White
        Me.DemandNumberText.Location = New System.Drawing.Point(206, 46)
        Me.DemandNumberText.Name = "DemandNumberText"
        Me.DemandNumberText.ReadOnly = True
        Me.DemandNumberText.Size = New System.Drawing.Size(100, 25)
        Me.DemandNumberText.TabIndex = 16
        Me.DemandNumberText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DemandOriginalText
        '
        Me.DemandOriginalText.BackColor = System.Drawing.Color.White
        Me.DemandOriginalText.Location = New System.Drawing.Point(206, 76)
        Me.DemandOriginalText.Name = "DemandOriginalText"
        Me.DemandOriginalText.ReadOnly = True
        Me.DemandOriginalText.Size = New System.Drawing.Size(100, 25)
        Me.DemandOriginalText.TabIndex = 22
        Me.DemandOriginalText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TotalOriginalText
        '
        Me.TotalOriginalText.BackColor = System.Drawing.Color.White
        Me.TotalOriginalText.Location = New System.Drawing.Point(100, 76)
        Me.TotalOriginalText.Name = "TotalOriginalText"
        Me.TotalOriginalText.ReadOnly = True
        Me.TotalOriginalText.Size = New System.Drawing.Size(100, 25)
        Me.TotalOriginalText.TabIndex = 21
        Me.TotalOriginalText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.EndDateNextButton)
        Me.GroupBox1.Controls.Add(Me.StartDateNextButton)
        Me.GroupBox1.Controls.Add(Me.SearchResetButton)
        Me.GroupBox1.Controls.Add(Me.DriverSearchButton)
        Me.GroupBox1.Controls.Add(Me.EndDatePrevButton)
        Me.GroupBox1.Controls.Add(Me.StartDatePrevButton)
        Me.GroupBox1.Controls.Add(Me.VehicleNoSearchButton)
        Me.GroupBox1.Controls.Add(Me.DriverCombo)
        Me.GroupBox1.Controls.Add(Me.DateSearchButton)
        Me.GroupBox1.Controls.Add(Me.VehicleNoCombo)
        Me.GroupBox1.Controls.Add(Me.EndDatePicker)
        Me.GroupBox1.Controls.Add(Me.StartDatePicker)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(387, 174)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ETC利用データ検索"
        '
        'EndDateNextButton
        '
        Me.EndDateNextButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndDateNextButton.Location = New System.Drawing.Point(227, 50)
        Me.EndDateNextButton.Name = "EndDateNextButton"
        Me.EndDateNextButton.Size = New System.Drawing.Size(25, 25)
        Me.EndDateNextButton.TabIndex = 2
        Me.EndDateNextButton.Text = "→"
        Me.EndDateNextButton.UseVisualStyleBackColor = True
        '
        'StartDateNextButton
        '
        Me.StartDateNextButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StartDateNextButton.Location = New System.Drawing.Point(227, 19)
        Me.StartDateNextButton.Name = "StartDateNextButton"
        Me.StartDateNextButton.Size = New System.Drawing.Size(25, 25)
        Me.StartDateNextButton.TabIndex = 13
        Me.StartDateNextButton.Text = "→"
        Me.StartDateNextButton.UseVisualStyleBackColor = True
        '
        'SearchResetButton
        '
        Me.SearchResetButton.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SearchResetButton.Location = New System.Drawing.Point(258, 144)
        Me.SearchResetButton.Name = "SearchResetButton"
        Me.SearchResetButton.Size = New System.Drawing.Size(109, 26)
        Me.SearchResetButton.TabIndex = 9
        Me.SearchResetButton.Text = "リセット"
        Me.SearchResetButton.UseVisualStyleBackColor = True
        '
        'DriverSearchButton
        '
        Me.DriverSearchButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DriverSearchButton.Location = New System.Drawing.Point(258, 113)
        Me.DriverSearchButton.Name = "DriverSearchButton"
        Me.DriverSearchButton.Size = New System.Drawing.Size(109, 27)
        Me.DriverSearchButton.TabIndex = 9
        Me.DriverSearchButton.Text = "乗務員検索"
        Me.DriverSearchButton.UseVisualStyleBackColor = True
        '
        'EndDatePrevButton
        '
        Me.EndDatePrevButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndDatePrevButton.Location = New System.Drawing.Point(203, 50)
        Me.EndDatePrevButton.Name = "EndDatePrevButton"
        Me.EndDatePrevButton.Size = New System.Drawing.Size(25, 25)
        Me.EndDatePrevButton.TabIndex = 1
        Me.EndDatePrevButton.Text = "←"
        Me.EndDatePrevButton.UseVisualStyleBackColor = True
        '
        'StartDatePrevButton
        '
        Me.StartDatePrevButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StartDatePrevButton.Location = New System.Drawing.Point(203, 19)
        Me.StartDatePrevButton.Name = "StartDatePrevButton"
        Me.StartDatePrevButton.Size = New System.Drawing.Size(25, 25)
        Me.StartDatePrevButton.TabIndex = 12
        Me.StartDatePrevButton.Text = "←"
        Me.StartDatePrevButton.UseVisualStyleBackColor = True
        '
        'VehicleNoSearchButton
        '
        Me.VehicleNoSearchButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.VehicleNoSearchButton.Location = New System.Drawing.Point(258, 81)
        Me.VehicleNoSearchButton.Name = "VehicleNoSearchButton"
        Me.VehicleNoSearchButton.Size = New System.Drawing.Size(109, 27)
        Me.VehicleNoSearchButton.TabIndex = 8
        Me.VehicleNoSearchButton.Text = "車番検索"
        Me.VehicleNoSearchButton.UseVisualStyleBackColor = True
        '
        'DriverCombo
        '
        Me.DriverCombo.FormattingEnabled = True
        Me.DriverCombo.Location = New System.Drawing.Point(73, 114)
        Me.DriverCombo.Name = "DriverCombo"
        Me.DriverCombo.Size = New System.Drawing.Size(129, 26)
        Me.DriverCombo.TabIndex = 6
        '
        'DateSearchButton
        '
        Me.DateSearchButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateSearchButton.Location = New System.Drawing.Point(258, 19)
        Me.DateSearchButton.Name = "DateSearchButton"
        Me.DateSearchButton.Size = New System.Drawing.Size(109, 56)
        Me.DateSearchButton.TabIndex = 7
        Me.DateSearchButton.Text = "日付検索"
        Me.DateSearchButton.UseVisualStyleBackColor = True
        '
        'VehicleNoCombo
        '
        Me.VehicleNoCombo.FormattingEnabled = True
        Me.VehicleNoCombo.Location = New System.Drawing.Point(73, 82)
        Me.VehicleNoCombo.Name = "VehicleNoCombo"
        Me.VehicleNoCombo.Size = New System.Drawing.Size(129, 26)
        Me.VehicleNoCombo.TabIndex = 4
        '
        'EndDatePicker
        '
        Me.EndDatePicker.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndDatePicker.Location = New System.Drawing.Point(73, 50)
        Me.EndDatePicker.Name = "EndDatePicker"
        Me.EndDatePicker.Size = New System.Drawing.Size(129, 25)
        Me.EndDatePicker.TabIndex = 0
        '
        'StartDatePicker
        '
        Me.StartDatePicker.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StartDatePicker.Location = New System.Drawing.Point(73, 19)
        Me.StartDatePicker.Name = "StartDatePicker"
        Me.StartDatePicker.Size = New System.Drawing.Size(129, 25)
        Me.StartDatePicker.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(20, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 18)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "終了日："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(20, 117)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 18)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "乗務員："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(32, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "車番："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 18)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "開始日："
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.DataGrid)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel2.Location = New System.Drawing.Point(0, 183)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1323, 284)
        Me.Panel2.TabIndex = 13
        '
        'CloseButton
        '
        Me.CloseButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CloseButton.Location = New System.Drawing.Point(7, 27)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(120, 41)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ETCSearchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1323, 467)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ETCSearchForm"
        Me.Text = "ETC利用データ検索"
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGrid As DataGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents DateSearchButton As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents EndDatePicker As DateTimePicker
    Friend WithEvents StartDatePicker As DateTimePicker
    Friend WithEvents DriverCombo As ComboBox
    Friend WithEvents VehicleNoCombo As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents DriverSearchButton As Button
    Friend WithEvents VehicleNoSearchButton As Button
    Friend WithEvents StartDateNextButton As Button
    Friend WithEvents StartDatePrevButton As Button
    Friend WithEvents EndDateNextButton As Button
    Friend WithEvents EndDatePrevButton As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TotalOriginalText As TextBox
    Friend WithEvents TotalTollText As TextBox
    Friend WithEvents TotalDiscntText As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents PaymentTollText As TextBox
    Friend WithEvents OtherTollText As TextBox
    Friend WithEvents CompanyTollText As TextBox
    Friend WithEvents DemandTollText As TextBox
    Friend WithEvents PaymentDiscntText As TextBox
    Friend WithEvents OtherDiscntText As TextBox
    Friend WithEvents CompanyDiscntText As TextBox
    Friend WithEvents DemandDiscntText As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents TotalNumberText As TextBox
    Friend WithEvents PaymentOriginalText As TextBox
    Friend WithEvents OtherOriginalText As TextBox
    Friend WithEvents CompanyOriginalText As TextBox
    Friend WithEvents DemandOriginalText As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents PaymentNumberText As TextBox
    Friend WithEvents OtherNumberText As TextBox
    Friend WithEvents CompanyNumberText As TextBox
    Friend WithEvents DemandNumberText As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents ReportButton As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents CertificateClearButton As Button
    Friend WithEvents CertificateSelectButton As Button
    Friend WithEvents CertificateButton As Button
    Friend WithEvents SearchResetButton As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents CloseButton As Button
End Class
