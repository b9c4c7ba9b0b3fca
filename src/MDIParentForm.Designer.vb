<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIParentForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIParentForm))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ConnectTypeStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TrialStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoginMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DataMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackUpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestreMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AccountMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.VersionMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OperatinonManualMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.DataShareManualMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectTypeStatus, Me.ToolStripStatusLabel2, Me.TrialStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 703)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 15, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1008, 27)
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ConnectTypeStatus
        '
        Me.ConnectTypeStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ConnectTypeStatus.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me.ConnectTypeStatus.Name = "ConnectTypeStatus"
        Me.ConnectTypeStatus.Size = New System.Drawing.Size(84, 22)
        Me.ConnectTypeStatus.Text = "接続モード："
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(585, 22)
        Me.ToolStripStatusLabel2.Spring = True
        '
        'TrialStatus
        '
        Me.TrialStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.TrialStatus.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TrialStatus.ForeColor = System.Drawing.Color.Blue
        Me.TrialStatus.Name = "TrialStatus"
        Me.TrialStatus.Size = New System.Drawing.Size(323, 22)
        Me.TrialStatus.Text = "お試し期間中です。yyyy/mm/ddまでご利用できます。"
        Me.TrialStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.ToolMenu, Me.HelpMenu})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1008, 26)
        Me.MenuStrip1.TabIndex = 10
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoginMenu, Me.ToolStripSeparator1, Me.CloseMenu})
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(85, 22)
        Me.FileMenu.Text = "ファイル(&F)"
        '
        'LoginMenu
        '
        Me.LoginMenu.Name = "LoginMenu"
        Me.LoginMenu.Size = New System.Drawing.Size(136, 22)
        Me.LoginMenu.Text = "再ログイン"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(133, 6)
        '
        'CloseMenu
        '
        Me.CloseMenu.Name = "CloseMenu"
        Me.CloseMenu.Size = New System.Drawing.Size(136, 22)
        Me.CloseMenu.Text = "終了(&E)"
        '
        'ToolMenu
        '
        Me.ToolMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionMenu, Me.ToolStripSeparator2, Me.DataMenu})
        Me.ToolMenu.Name = "ToolMenu"
        Me.ToolMenu.Size = New System.Drawing.Size(74, 22)
        Me.ToolMenu.Text = "ツール(&T)"
        '
        'OptionMenu
        '
        Me.OptionMenu.Name = "OptionMenu"
        Me.OptionMenu.Size = New System.Drawing.Size(155, 22)
        Me.OptionMenu.Text = "オプション(&O)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(152, 6)
        '
        'DataMenu
        '
        Me.DataMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackUpMenu, Me.RestreMenu, Me.ToolStripSeparator4, Me.DeleteMenu})
        Me.DataMenu.Name = "DataMenu"
        Me.DataMenu.Size = New System.Drawing.Size(155, 22)
        Me.DataMenu.Text = "データ"
        '
        'BackUpMenu
        '
        Me.BackUpMenu.Name = "BackUpMenu"
        Me.BackUpMenu.Size = New System.Drawing.Size(148, 22)
        Me.BackUpMenu.Text = "バックアップ"
        '
        'RestreMenu
        '
        Me.RestreMenu.Name = "RestreMenu"
        Me.RestreMenu.Size = New System.Drawing.Size(148, 22)
        Me.RestreMenu.Text = "復元"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(145, 6)
        '
        'DeleteMenu
        '
        Me.DeleteMenu.Name = "DeleteMenu"
        Me.DeleteMenu.Size = New System.Drawing.Size(148, 22)
        Me.DeleteMenu.Text = "データ削除"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AccountMenu, Me.HelpMenuSep1, Me.VersionMenu, Me.HelpMenuSep2, Me.ToolStripMenuItem1})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(75, 22)
        Me.HelpMenu.Text = "ヘルプ(&H)"
        '
        'AccountMenu
        '
        Me.AccountMenu.Name = "AccountMenu"
        Me.AccountMenu.Size = New System.Drawing.Size(178, 22)
        Me.AccountMenu.Text = "アカウント情報(&A)"
        Me.AccountMenu.Visible = False
        '
        'HelpMenuSep1
        '
        Me.HelpMenuSep1.Name = "HelpMenuSep1"
        Me.HelpMenuSep1.Size = New System.Drawing.Size(175, 6)
        Me.HelpMenuSep1.Visible = False
        '
        'VersionMenu
        '
        Me.VersionMenu.Name = "VersionMenu"
        Me.VersionMenu.Size = New System.Drawing.Size(178, 22)
        Me.VersionMenu.Text = "バージョン情報(&V)"
        '
        'HelpMenuSep2
        '
        Me.HelpMenuSep2.Name = "HelpMenuSep2"
        Me.HelpMenuSep2.Size = New System.Drawing.Size(175, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OperatinonManualMenu, Me.HelpMenuSep3, Me.DataShareManualMenu})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(178, 22)
        Me.ToolStripMenuItem1.Text = "マニュアル"
        '
        'OperatinonManualMenu
        '
        Me.OperatinonManualMenu.Name = "OperatinonManualMenu"
        Me.OperatinonManualMenu.Size = New System.Drawing.Size(220, 22)
        Me.OperatinonManualMenu.Text = "操作マニュアル"
        '
        'HelpMenuSep3
        '
        Me.HelpMenuSep3.Name = "HelpMenuSep3"
        Me.HelpMenuSep3.Size = New System.Drawing.Size(217, 6)
        '
        'DataShareManualMenu
        '
        Me.DataShareManualMenu.Name = "DataShareManualMenu"
        Me.DataShareManualMenu.Size = New System.Drawing.Size(220, 22)
        Me.DataShareManualMenu.Text = "データ共有設定マニュアル"
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'MDIParentForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "MDIParentForm"
        Me.Text = "MDIParentForm"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ConnectTypeStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TrialStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoginMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DataMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackUpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestreMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpMenuSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VersionMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sfd As SaveFileDialog
    Friend WithEvents ofd As OpenFileDialog
    Friend WithEvents AccountMenu As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents OperatinonManualMenu As ToolStripMenuItem
    Friend WithEvents HelpMenuSep3 As ToolStripSeparator
    Friend WithEvents DataShareManualMenu As ToolStripMenuItem
End Class
