Partial Public Class HelpDialog
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SeedLabel As System.Windows.Forms.Label
    Friend WithEvents SeedTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FixDiceCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SetButton As System.Windows.Forms.Button

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SeedLabel = New System.Windows.Forms.Label
        Me.SeedTextBox = New System.Windows.Forms.TextBox
        Me.FixDiceCheckBox = New System.Windows.Forms.CheckBox
        Me.SetButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'SeedLabel
        '
        Me.SeedLabel.Location = New System.Drawing.Point(16, 19)
        Me.SeedLabel.Name = "Label1"
        Me.SeedLabel.Size = New System.Drawing.Size(80, 16)
        Me.SeedLabel.TabIndex = 0
        Me.SeedLabel.Text = "乱数シード"
        '
        'SeedTextBox
        '
        Me.SeedTextBox.Location = New System.Drawing.Point(104, 16)
        Me.SeedTextBox.Name = "TextBox1"
        Me.SeedTextBox.Size = New System.Drawing.Size(80, 19)
        Me.SeedTextBox.TabIndex = 1
        Me.SeedTextBox.Text = ""
        Me.SeedTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FixDiceCheckBox
        '
        Me.FixDiceCheckBox.Location = New System.Drawing.Point(16, 48)
        Me.FixDiceCheckBox.Name = "CheckBox1"
        Me.FixDiceCheckBox.Size = New System.Drawing.Size(232, 24)
        Me.FixDiceCheckBox.TabIndex = 2
        Me.FixDiceCheckBox.Text = "立ち回りの乱数をタイマーで初期化しない"
        '
        'SetButton
        '
        Me.SetButton.Location = New System.Drawing.Point(176, 88)
        Me.SetButton.Name = "Button1"
        Me.SetButton.TabIndex = 3
        Me.SetButton.Text = "設定"
        '
        'HelpDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(264, 124)
        Me.Controls.Add(Me.SetButton)
        Me.Controls.Add(Me.FixDiceCheckBox)
        Me.Controls.Add(Me.SeedTextBox)
        Me.Controls.Add(Me.SeedLabel)
        Me.Name = "Seed"
        Me.Text = "乱数シード設定"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
