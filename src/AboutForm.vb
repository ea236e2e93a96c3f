''' <summary>
''' Shows the program's about box: on load it fills in the title, the shareware registration status
''' and the contact details. Clicking the website link opens the address with the system's default
''' handler. The registration status is read from the owning MainForm, so this form must be shown
''' with a MainForm as its Owner.
''' </summary>
Public Class AboutForm

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TitleLabel.Text = "設定推測トレーナ　Lanravik Ver1.01 2008/08/05"
        ' DirectCast throws if the owner is some other form, and with no owner the next line
        ' fails, so callers must pass the main window, e.g. ShowDialog(mainForm).
        Dim W As MainForm = DirectCast(Me.Owner, MainForm)

        ' Only a LicenseCode of exactly 114 counts as registered; any other value, zero included,
        ' shows the unregistered text.
        If W.LicenseCode = 114 Then
            RegistrationLabel.Text = "シェアウェア登録済み  " + W.LicenseLine
        Else
            RegistrationLabel.Text = "シェアウェア未登録"
        End If

        WebsiteLink.Text = "http://www.slot-trainer.example/index.htm"

        EmailLabel.Text = "support@slot-trainer.example"

    End Sub


    Private Sub WebsiteLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles WebsiteLink.LinkClicked
        ' Where the desktop has no opener for the address, the program's own error box says so.
        Try
            System.Diagnostics.Process.Start("http://www.slot-trainer.example/index.htm")
        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & "お手数ですがやり直してください。", MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

End Class
