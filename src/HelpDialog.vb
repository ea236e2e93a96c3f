Public Class HelpDialog

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SeedTextBox.Text = AppSettings.SeedBase
        FixDiceCheckBox.Checked = AppSettings.KeepHallSeed
    End Sub

    Private Sub SetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetButton.Click
        ' PlaySpins seeds each round from SeedBase plus the round number. A seed that is not a
        ' number leaves it as it was.
        If IsNumeric(SeedTextBox.Text) Then
            AppSettings.SeedBase = CDbl(SeedTextBox.Text)
        End If
        AppSettings.KeepHallSeed = FixDiceCheckBox.Checked
        Me.Close()
    End Sub

End Class
