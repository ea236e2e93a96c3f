Partial Public Class AgreementForm
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'Form がコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    Friend WithEvents TermsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DeclineButton As System.Windows.Forms.Button
    Friend WithEvents AcceptButton As System.Windows.Forms.Button

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TermsTextBox = New System.Windows.Forms.TextBox
        Me.AcceptButton = New System.Windows.Forms.Button
        Me.DeclineButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'TermsTextBox
        '
        Me.TermsTextBox.BackColor = System.Drawing.Color.White
        Me.TermsTextBox.Location = New System.Drawing.Point(16, 8)
        Me.TermsTextBox.Multiline = True
        Me.TermsTextBox.Name = "TextBox1"
        Me.TermsTextBox.ReadOnly = True
        Me.TermsTextBox.Size = New System.Drawing.Size(384, 112)
        Me.TermsTextBox.TabIndex = 0
        Me.TermsTextBox.TabStop = False
        Me.TermsTextBox.Text = ""
        '
        'AcceptButton
        '
        Me.AcceptButton.Location = New System.Drawing.Point(248, 128)
        Me.AcceptButton.Name = "Button1"
        Me.AcceptButton.Size = New System.Drawing.Size(152, 23)
        Me.AcceptButton.TabIndex = 1
        Me.AcceptButton.Text = "上記に同意して利用する"
        '
        'DeclineButton
        '
        Me.DeclineButton.Location = New System.Drawing.Point(160, 128)
        Me.DeclineButton.Name = "Button2"
        Me.DeclineButton.TabIndex = 2
        Me.DeclineButton.Text = "中止する"
        '
        'Startup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(416, 157)
        Me.Controls.Add(Me.DeclineButton)
        Me.Controls.Add(Me.AcceptButton)
        Me.Controls.Add(Me.TermsTextBox)
        Me.Name = "Startup"
        Me.Text = "設定推測トレーナ Lanravik"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
