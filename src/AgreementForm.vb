''' <summary>
''' Shows the usage terms and records the user's answer in the shared AppSettings.Agreed flag. The
''' accept button sets the flag to True and the decline button sets it to False, and each then
''' closes the form. Code that checks the flag after this form closes sees whichever answer was
''' given last.
''' </summary>
Public Class AgreementForm

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim Str As String

        ' The text begins with a blank line and leaves an empty line after each item, so the terms
        ' appear spaced out in the box.
        Str = vbNewLine
        Str += "　■ ご利用規約 ■" + vbNewLine + vbNewLine
        Str += "　　・本プログラムは、設定推測のトレーニング・研究を行うためのものです。" + vbNewLine + vbNewLine
        Str += "　　・本プログラムは、実戦での設定推測を行うものではありません。" + vbNewLine + vbNewLine
        Str += "　　・本プログラムの利用について、作者はいかなる責任も負いません。" + vbNewLine + vbNewLine

        TermsTextBox.Text = Str

    End Sub

    Private Sub AcceptButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcceptButton.Click
        ' Only these two buttons set Agreed; closing the window any other way leaves it
        ' unchanged.
        AppSettings.Agreed = True
        Me.Close()
    End Sub

    Private Sub DeclineButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeclineButton.Click
        AppSettings.Agreed = False
        Me.Close()
    End Sub
End Class
