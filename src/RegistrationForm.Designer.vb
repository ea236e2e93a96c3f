Partial Class RegistrationForm
    Inherits System.Windows.Forms.Form

    'フォーム が dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents LicenseKeyBox As System.Windows.Forms.TextBox
    Friend WithEvents KeyCaptionLabel As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LicenseKeyBox = New System.Windows.Forms.TextBox()
        Me.KeyCaptionLabel = New System.Windows.Forms.Label()
        Me.RegisterKeyButton = New System.Windows.Forms.Button()
        Me.DownloadLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ActivationKeyBox = New System.Windows.Forms.TextBox()
        Me.Step1Label = New System.Windows.Forms.Label()
        Me.Step2Label = New System.Windows.Forms.Label()
        Me.Step3Label = New System.Windows.Forms.Label()
        Me.ActivateButton = New System.Windows.Forms.Button()
        Me.SiteHintLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.RegistrationStatusLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LicenseKeyBox
        '
        Me.LicenseKeyBox.Location = New System.Drawing.Point(192, 80)
        Me.LicenseKeyBox.Name = "TextBox1"
        Me.LicenseKeyBox.Size = New System.Drawing.Size(152, 19)
        Me.LicenseKeyBox.TabIndex = 0
        Me.LicenseKeyBox.Text = ""
        '
        'KeyCaptionLabel
        '
        Me.KeyCaptionLabel.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyCaptionLabel.Location = New System.Drawing.Point(61, 80)
        Me.KeyCaptionLabel.Name = "Label1"
        Me.KeyCaptionLabel.Size = New System.Drawing.Size(144, 23)
        Me.KeyCaptionLabel.TabIndex = 1
        Me.KeyCaptionLabel.Text = "シェアレジ ライセンスキー"
        '
        'RegisterKeyButton
        '
        Me.RegisterKeyButton.Location = New System.Drawing.Point(360, 80)
        Me.RegisterKeyButton.Name = "Button1"
        Me.RegisterKeyButton.TabIndex = 2
        Me.RegisterKeyButton.Text = "キーの登録"
        '
        'DownloadLinkLabel
        '
        Me.DownloadLinkLabel.Location = New System.Drawing.Point(40, 184)
        Me.DownloadLinkLabel.Name = "LinkLabel1"
        Me.DownloadLinkLabel.Size = New System.Drawing.Size(416, 23)
        Me.DownloadLinkLabel.TabIndex = 3
        '
        'ActivationKeyBox
        '
        Me.ActivationKeyBox.Location = New System.Drawing.Point(72, 248)
        Me.ActivationKeyBox.Name = "TextBox2"
        Me.ActivationKeyBox.Size = New System.Drawing.Size(280, 19)
        Me.ActivationKeyBox.TabIndex = 4
        Me.ActivationKeyBox.Text = ""
        '
        'Step1Label
        '
        Me.Step1Label.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Step1Label.Location = New System.Drawing.Point(16, 48)
        Me.Step1Label.Name = "Label2"
        Me.Step1Label.Size = New System.Drawing.Size(304, 23)
        Me.Step1Label.TabIndex = 1
        Me.Step1Label.Text = "ステップ１  Vectorライセンスキー登録"
        '
        'Step2Label
        '
        Me.Step2Label.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Step2Label.Location = New System.Drawing.Point(16, 120)
        Me.Step2Label.Name = "Label3"
        Me.Step2Label.Size = New System.Drawing.Size(256, 23)
        Me.Step2Label.TabIndex = 1
        Me.Step2Label.Text = "ステップ２ ユーザ確認・利用キー発行"
        '
        'Step3Label
        '
        Me.Step3Label.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Step3Label.Location = New System.Drawing.Point(16, 216)
        Me.Step3Label.Name = "Label4"
        Me.Step3Label.Size = New System.Drawing.Size(392, 23)
        Me.Step3Label.TabIndex = 5
        Me.Step3Label.Text = "ステップ３　利用キーの登録・勝男くん有効化"
        '
        'ActivateButton
        '
        Me.ActivateButton.Location = New System.Drawing.Point(368, 248)
        Me.ActivateButton.Name = "Button2"
        Me.ActivateButton.TabIndex = 6
        Me.ActivateButton.Text = "有効化"
        '
        'SiteHintLabel
        '
        Me.SiteHintLabel.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SiteHintLabel.Location = New System.Drawing.Point(40, 152)
        Me.SiteHintLabel.Name = "Label5"
        Me.SiteHintLabel.Size = New System.Drawing.Size(376, 23)
        Me.SiteHintLabel.TabIndex = 1
        Me.SiteHintLabel.Text = "下記のサイトで利用キーを受け取ってください　（クリックしてください）"
        '
        'StatusLabel
        '
        Me.StatusLabel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(64, 288)
        Me.StatusLabel.Name = "Label6"
        Me.StatusLabel.Size = New System.Drawing.Size(400, 24)
        Me.StatusLabel.TabIndex = 7
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(376, 336)
        Me.CloseButton.Name = "Button3"
        Me.CloseButton.TabIndex = 8
        Me.CloseButton.Text = "閉じる"
        '
        'RegistrationStatusLabel
        '
        Me.RegistrationStatusLabel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RegistrationStatusLabel.Location = New System.Drawing.Point(16, 8)
        Me.RegistrationStatusLabel.Name = "Label7"
        Me.RegistrationStatusLabel.Size = New System.Drawing.Size(400, 24)
        Me.RegistrationStatusLabel.TabIndex = 9
        '
        'RegistrationForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(504, 373)
        Me.Controls.Add(Me.RegistrationStatusLabel)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.ActivateButton)
        Me.Controls.Add(Me.Step3Label)
        Me.Controls.Add(Me.ActivationKeyBox)
        Me.Controls.Add(Me.DownloadLinkLabel)
        Me.Controls.Add(Me.RegisterKeyButton)
        Me.Controls.Add(Me.LicenseKeyBox)
        Me.Controls.Add(Me.KeyCaptionLabel)
        Me.Controls.Add(Me.Step1Label)
        Me.Controls.Add(Me.Step2Label)
        Me.Controls.Add(Me.SiteHintLabel)
        Me.Name = "registory"
        Me.Text = "Gets6 登録"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RegisterKeyButton As System.Windows.Forms.Button
    Friend WithEvents DownloadLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ActivationKeyBox As System.Windows.Forms.TextBox
    Friend WithEvents Step1Label As System.Windows.Forms.Label
    Friend WithEvents Step2Label As System.Windows.Forms.Label
    Friend WithEvents Step3Label As System.Windows.Forms.Label
    Friend WithEvents ActivateButton As System.Windows.Forms.Button
    Friend WithEvents SiteHintLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents RegistrationStatusLabel As System.Windows.Forms.Label
End Class
