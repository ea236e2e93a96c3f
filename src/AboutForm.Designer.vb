Partial Public Class AboutForm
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

    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents WebsiteLink As System.Windows.Forms.LinkLabel
    Friend WithEvents RegistrationLabel As System.Windows.Forms.Label
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label
    Friend WithEvents EmailLabel As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.RegistrationLabel = New System.Windows.Forms.Label
        Me.WebsiteLink = New System.Windows.Forms.LinkLabel
        Me.NoticeLabel = New System.Windows.Forms.Label
        Me.EmailLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(16, 16)
        Me.TitleLabel.Name = "Label1"
        Me.TitleLabel.Size = New System.Drawing.Size(384, 24)
        Me.TitleLabel.TabIndex = 0
        '
        'RegistrationLabel
        '
        Me.RegistrationLabel.Location = New System.Drawing.Point(16, 48)
        Me.RegistrationLabel.Name = "Label2"
        Me.RegistrationLabel.Size = New System.Drawing.Size(384, 16)
        Me.RegistrationLabel.TabIndex = 1
        '
        'WebsiteLink
        '
        Me.WebsiteLink.Location = New System.Drawing.Point(16, 72)
        Me.WebsiteLink.Name = "LinkLabel1"
        Me.WebsiteLink.Size = New System.Drawing.Size(384, 16)
        Me.WebsiteLink.TabIndex = 2
        '
        'NoticeLabel
        '
        Me.NoticeLabel.Location = New System.Drawing.Point(16, 96)
        Me.NoticeLabel.Name = "Label3"
        Me.NoticeLabel.Size = New System.Drawing.Size(384, 16)
        Me.NoticeLabel.TabIndex = 3
        Me.NoticeLabel.Text = "ご意見・ご感想は下記のアドレスまでお寄せください。"
        '
        'EmailLabel
        '
        Me.EmailLabel.Location = New System.Drawing.Point(16, 120)
        Me.EmailLabel.Name = "Label4"
        Me.EmailLabel.Size = New System.Drawing.Size(384, 16)
        Me.EmailLabel.TabIndex = 4
        '
        'AboutForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(416, 152)
        Me.Controls.Add(Me.EmailLabel)
        Me.Controls.Add(Me.NoticeLabel)
        Me.Controls.Add(Me.WebsiteLink)
        Me.Controls.Add(Me.RegistrationLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Name = "About"
        Me.Text = "バージョン情報"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
