<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.EndButton = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.NEXCOIDMasterButton = New System.Windows.Forms.Button()
        Me.DriverMasterButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.VehicleTotalButton = New System.Windows.Forms.Button()
        Me.DriverTotalButton = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ETCReadButton = New System.Windows.Forms.Button()
        Me.ETCSearchButton = New System.Windows.Forms.Button()
        Me.NEXCOTOPButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CompanyNameLabel = New System.Windows.Forms.Label()
        Me.InfoWeb = New System.Windows.Forms.WebBrowser()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CompanyNameLabel)
        Me.SplitContainer1.Panel1MinSize = 320
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.InfoWeb)
        Me.SplitContainer1.Size = New System.Drawing.Size(1000, 466)
        Me.SplitContainer1.SplitterDistance = 320
        Me.SplitContainer1.TabIndex = 3
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel4, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel3, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 24)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 11
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(316, 438)
        Me.TableLayoutPanel1.TabIndex = 12
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.AutoSize = True
        Me.FlowLayoutPanel4.Controls.Add(Me.EndButton)
        Me.FlowLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(3, 477)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(310, 153)
        Me.FlowLayoutPanel4.TabIndex = 11
        '
        'EndButton
        '
        Me.EndButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EndButton.Location = New System.Drawing.Point(3, 3)
        Me.EndButton.Name = "EndButton"
        Me.EndButton.Size = New System.Drawing.Size(200, 44)
        Me.EndButton.TabIndex = 3
        Me.EndButton.Text = "終了"
        Me.EndButton.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.Controls.Add(Me.NEXCOIDMasterButton)
        Me.FlowLayoutPanel3.Controls.Add(Me.DriverMasterButton)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(3, 345)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(310, 100)
        Me.FlowLayoutPanel3.TabIndex = 10
        '
        'NEXCOIDMasterButton
        '
        Me.NEXCOIDMasterButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NEXCOIDMasterButton.Location = New System.Drawing.Point(3, 3)
        Me.NEXCOIDMasterButton.Name = "NEXCOIDMasterButton"
        Me.NEXCOIDMasterButton.Size = New System.Drawing.Size(200, 44)
        Me.NEXCOIDMasterButton.TabIndex = 3
        Me.NEXCOIDMasterButton.Text = "「ETC利用照会サービス」" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ユーザーID登録"
        Me.NEXCOIDMasterButton.UseVisualStyleBackColor = True
        '
        'DriverMasterButton
        '
        Me.DriverMasterButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DriverMasterButton.Location = New System.Drawing.Point(3, 53)
        Me.DriverMasterButton.Name = "DriverMasterButton"
        Me.DriverMasterButton.Size = New System.Drawing.Size(200, 44)
        Me.DriverMasterButton.TabIndex = 4
        Me.DriverMasterButton.Text = "乗務員登録"
        Me.DriverMasterButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 324)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(310, 18)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "マスタ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 192)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(310, 18)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "集計"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.Controls.Add(Me.VehicleTotalButton)
        Me.FlowLayoutPanel2.Controls.Add(Me.DriverTotalButton)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 213)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(310, 100)
        Me.FlowLayoutPanel2.TabIndex = 3
        '
        'VehicleTotalButton
        '
        Me.VehicleTotalButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.VehicleTotalButton.Location = New System.Drawing.Point(3, 3)
        Me.VehicleTotalButton.Name = "VehicleTotalButton"
        Me.VehicleTotalButton.Size = New System.Drawing.Size(200, 44)
        Me.VehicleTotalButton.TabIndex = 3
        Me.VehicleTotalButton.Text = "車番別集計"
        Me.VehicleTotalButton.UseVisualStyleBackColor = True
        '
        'DriverTotalButton
        '
        Me.DriverTotalButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DriverTotalButton.Location = New System.Drawing.Point(3, 53)
        Me.DriverTotalButton.Name = "DriverTotalButton"
        Me.DriverTotalButton.Size = New System.Drawing.Size(200, 44)
        Me.DriverTotalButton.TabIndex = 4
        Me.DriverTotalButton.Text = "乗務員別集計"
        Me.DriverTotalButton.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.ETCReadButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.ETCSearchButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.NEXCOTOPButton)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 29)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(310, 152)
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'ETCReadButton
        '
        Me.ETCReadButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ETCReadButton.Location = New System.Drawing.Point(3, 3)
        Me.ETCReadButton.Name = "ETCReadButton"
        Me.ETCReadButton.Size = New System.Drawing.Size(200, 46)
        Me.ETCReadButton.TabIndex = 0
        Me.ETCReadButton.Text = "ETC利用データ読込"
        Me.ETCReadButton.UseVisualStyleBackColor = True
        '
        'ETCSearchButton
        '
        Me.ETCSearchButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ETCSearchButton.Location = New System.Drawing.Point(3, 55)
        Me.ETCSearchButton.Name = "ETCSearchButton"
        Me.ETCSearchButton.Size = New System.Drawing.Size(200, 44)
        Me.ETCSearchButton.TabIndex = 0
        Me.ETCSearchButton.Text = "ETC利用データ検索"
        Me.ETCSearchButton.UseVisualStyleBackColor = True
        '
        'NEXCOTOPButton
        '
        Me.NEXCOTOPButton.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NEXCOTOPButton.Location = New System.Drawing.Point(3, 105)
        Me.NEXCOTOPButton.Name = "NEXCOTOPButton"
        Me.NEXCOTOPButton.Size = New System.Drawing.Size(200, 44)
        Me.NEXCOTOPButton.TabIndex = 1
        Me.NEXCOTOPButton.Text = "「ETC利用照会サービス」" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ホームページ"
        Me.NEXCOTOPButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(310, 18)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "ETC利用データ"
        '
        'CompanyNameLabel
        '
        Me.CompanyNameLabel.BackColor = System.Drawing.SystemColors.Control
        Me.CompanyNameLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CompanyNameLabel.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CompanyNameLabel.Location = New System.Drawing.Point(0, 0)
        Me.CompanyNameLabel.Margin = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.CompanyNameLabel.Name = "CompanyNameLabel"
        Me.CompanyNameLabel.Size = New System.Drawing.Size(316, 24)
        Me.CompanyNameLabel.TabIndex = 11
        Me.CompanyNameLabel.Text = "ようこそ：【サンプル運輸】様"
        Me.CompanyNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InfoWeb
        '
        Me.InfoWeb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoWeb.Location = New System.Drawing.Point(0, 0)
        Me.InfoWeb.Margin = New System.Windows.Forms.Padding(0)
        Me.InfoWeb.MinimumSize = New System.Drawing.Size(20, 20)
        Me.InfoWeb.Name = "InfoWeb"
        Me.InfoWeb.Size = New System.Drawing.Size(672, 462)
        Me.InfoWeb.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 456)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(310, 18)
        Me.Label5.TabIndex = 8
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 466)
        Me.ControlBox = False
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.Text = "ETC Reborn"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents InfoWeb As System.Windows.Forms.WebBrowser
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents NEXCOIDMasterButton As System.Windows.Forms.Button
    Friend WithEvents DriverMasterButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents VehicleTotalButton As System.Windows.Forms.Button
    Friend WithEvents DriverTotalButton As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ETCReadButton As System.Windows.Forms.Button
    Friend WithEvents ETCSearchButton As System.Windows.Forms.Button
    Friend WithEvents NEXCOTOPButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CompanyNameLabel As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents EndButton As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
