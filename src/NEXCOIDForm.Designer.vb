<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NEXCOIDForm
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UserIDText = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PassWordText = New System.Windows.Forms.TextBox()
        Me.RegistButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.ErrProv = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "ユーザーID："
        '
        'UserIDText
        '
        Me.UserIDText.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.UserIDText.Location = New System.Drawing.Point(100, 20)
        Me.UserIDText.Name = "UserIDText"
        Me.UserIDText.Size = New System.Drawing.Size(180, 19)
        Me.UserIDText.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "パスワード："
        '
        'PassWordText
        '
        Me.PassWordText.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.PassWordText.Location = New System.Drawing.Point(100, 50)
        Me.PassWordText.Name = "PassWordText"
        Me.PassWordText.Size = New System.Drawing.Size(180, 19)
        Me.PassWordText.TabIndex = 2
        '
        'RegistButton
        '
        Me.RegistButton.Location = New System.Drawing.Point(20, 85)
        Me.RegistButton.Name = "RegistButton"
        Me.RegistButton.Size = New System.Drawing.Size(75, 30)
        Me.RegistButton.TabIndex = 3
        Me.RegistButton.Text = "登録"
        '
        'EditButton
        '
        Me.EditButton.Location = New System.Drawing.Point(100, 85)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(75, 30)
        Me.EditButton.TabIndex = 4
        Me.EditButton.Text = "編集"
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(180, 85)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(75, 30)
        Me.DeleteButton.TabIndex = 5
        Me.DeleteButton.Text = "削除"
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(385, 85)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(75, 30)
        Me.CloseButton.TabIndex = 6
        Me.CloseButton.Text = "閉じる"
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.Location = New System.Drawing.Point(20, 125)
        Me.DataGrid.MultiSelect = False
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.ReadOnly = True
        Me.DataGrid.RowHeadersVisible = False
        Me.DataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGrid.Size = New System.Drawing.Size(440, 250)
        Me.DataGrid.TabIndex = 7
        '
        'ErrProv
        '
        Me.ErrProv.ContainerControl = Me
        '
        'NEXCOIDForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 395)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.UserIDText)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PassWordText)
        Me.Controls.Add(Me.RegistButton)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.DataGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "NEXCOIDForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ユーザーID登録"
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents UserIDText As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents PassWordText As TextBox
    Friend WithEvents RegistButton As Button
    Friend WithEvents EditButton As Button
    Friend WithEvents DeleteButton As Button
    Friend WithEvents CloseButton As Button
    Friend WithEvents DataGrid As DataGridView
    Friend WithEvents ErrProv As ErrorProvider
End Class
