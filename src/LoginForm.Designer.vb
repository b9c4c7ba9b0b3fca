<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoginForm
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
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents UsernameLabel As System.Windows.Forms.Label
    Friend WithEvents CompanyCodeText As System.Windows.Forms.TextBox
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoginForm))
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.UsernameLabel = New System.Windows.Forms.Label()
        Me.CompanyCodeText = New System.Windows.Forms.TextBox()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.AutoLoginCheck = New System.Windows.Forms.CheckBox()
        Me.ErrProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.DeviceCodeText = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(12, 13)
        Me.LogoPictureBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(185, 185)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'UsernameLabel
        '
        Me.UsernameLabel.AutoSize = True
        Me.UsernameLabel.Location = New System.Drawing.Point(215, 10)
        Me.UsernameLabel.Name = "UsernameLabel"
        Me.UsernameLabel.Size = New System.Drawing.Size(68, 18)
        Me.UsernameLabel.TabIndex = 0
        Me.UsernameLabel.Text = "会社コード"
        '
        'CompanyCodeText
        '
        Me.CompanyCodeText.Location = New System.Drawing.Point(233, 32)
        Me.CompanyCodeText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CompanyCodeText.Name = "CompanyCodeText"
        Me.CompanyCodeText.Size = New System.Drawing.Size(169, 25)
        Me.CompanyCodeText.TabIndex = 1
        '
        'OKButton
        '
        Me.OKButton.AutoSize = True
        Me.OKButton.Location = New System.Drawing.Point(218, 174)
        Me.OKButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(110, 33)
        Me.OKButton.TabIndex = 4
        Me.OKButton.Text = "OK(&O)"
        '
        'CloseButton
        '
        Me.CloseButton.AutoSize = True
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(336, 173)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(119, 33)
        Me.CloseButton.TabIndex = 5
        Me.CloseButton.Text = "キャンセル(&C)"
        '
        'AutoLoginCheck
        '
        Me.AutoLoginCheck.AutoSize = True
        Me.AutoLoginCheck.Location = New System.Drawing.Point(233, 133)
        Me.AutoLoginCheck.Name = "AutoLoginCheck"
        Me.AutoLoginCheck.Size = New System.Drawing.Size(171, 22)
        Me.AutoLoginCheck.TabIndex = 6
        Me.AutoLoginCheck.Text = "次回起動時より入力を省略"
        Me.AutoLoginCheck.UseVisualStyleBackColor = True
        '
        'ErrProv
        '
        Me.ErrProv.ContainerControl = Me
        '
        'DeviceCodeText
        '
        Me.DeviceCodeText.Location = New System.Drawing.Point(233, 91)
        Me.DeviceCodeText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DeviceCodeText.Name = "DeviceCodeText"
        Me.DeviceCodeText.Size = New System.Drawing.Size(169, 25)
        Me.DeviceCodeText.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(215, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "デバイスコード"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LoginForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(476, 218)
        Me.Controls.Add(Me.DeviceCodeText)
        Me.Controls.Add(Me.CompanyCodeText)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.AutoLoginCheck)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.UsernameLabel)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoginForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ログイン画面"
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AutoLoginCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ErrProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DeviceCodeText As System.Windows.Forms.TextBox

End Class
