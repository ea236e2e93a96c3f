''' <summary>
''' Walks the user through a two-step registration. First the typed license key is joined with an
''' adapter identifier, encoded with a position-based character shift, and put into a link that the
''' user opens in a browser. Then the activation key the user enters is decoded and compared with
''' the same identifier. On a match, the raw activation key goes into a file beside the executable
''' and the decoded key into the owner's database. The form expects a MainForm as its owner.
''' </summary>
Public Class RegistrationForm

    Dim url1 As String
    Dim key1 As String
    Dim key2 As String
    Dim mac2 As String
    Dim ukey As String

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' RegisterKeyButton has no Handles clause, so without this AddHandler its click would
        ' never build the link.
        AddHandler RegisterKeyButton.Click, AddressOf RegisterKeyButton_Click
    End Sub

    Private Sub RegistrationForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim mac As New mac.AdapterInfo
        Try
            ' The owner is cast to MainForm; with no owner, f1 is Nothing and the next line
            ' throws, which msg reports.
            Dim f1 As MainForm = Me.Owner
            If f1.LicenseCode = 114 Then
                RegistrationStatusLabel.Text = "■ 登録済み ■"
            Else
                RegistrationStatusLabel.Text = "■ 未登録 ■"
            End If

            mac2 = mac.GetMac("MINT")
            ' key1 is set only by RegisterKeyButton_Click, so on a fresh form instance this box
            ' shows empty.
            LicenseKeyBox.Text = key1

        Catch ex As Exception
            Call msg(ex)
        End Try
    End Sub

    Private Sub RegisterKeyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            'ライセンスキーを保持し、ステップ２のアドレスを作る
            key1 = LicenseKeyBox.Text.Trim
            ' EscapeDataString is needed because the encoded text contains '/' and shifted
            ' characters that could break the query string.
            url1 = "http://www.slot-trainer.example/entry.cgi?key=" & System.Uri.EscapeDataString(EncodeKey(key1 & "/" & mac2))
            DownloadLinkLabel.Text = url1
        Catch ex As Exception
            Call msg(ex)
        End Try
    End Sub

    Private Sub DownloadLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles DownloadLinkLabel.LinkClicked
        Try
            'アドレスを取得する
            Dim url As String = url1

            'アドレスをブラウザで開く
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            Call msg(ex)
        End Try
    End Sub

    Public Function EncodeKey(ByVal i As String) As String
        '開始キーの暗号化　+5桁
        Dim t As Char
        Dim head As String
        Try
            ' Randomize seeds from the timer, so the five-letter head and the resulting link
            ' differ on each click even for the same key.
            Randomize()
            For j As Integer = 1 To 5
                ' CInt(Rnd() * 20) rounds to 0..20, giving letters A through U.
                head = head & Chr(Asc("A") + CInt(Rnd() * 20))
            Next
            i = head & "/" & i
            ' Mod binds tighter than +, so each character moves up by its position Mod 4:
            ' positions 1 to 4 shift by 1, 2, 3 and 0, so "ABCD" becomes "BDFD". The three loops
            ' start at 1, 2 and 3 with step 3, covering every position once, so their order does
            ' not matter.
            For j As Integer = 1 To i.Length Step 3
                t = CType(Mid(i, j, 1), Char)
                Dim k As Integer = Asc(t) + j Mod 4
                Mid(i, j, 1) = Chr(k)
            Next
            For j As Integer = 2 To i.Length Step 3
                t = CType(Mid(i, j, 1), Char)
                Dim k As Integer = Asc(t) + j Mod 4
                Mid(i, j, 1) = Chr(k)
            Next
            For j As Integer = 3 To i.Length Step 3
                t = CType(Mid(i, j, 1), Char)
                Dim k As Integer = Asc(t) + j Mod 4
                Mid(i, j, 1) = Chr(k)
            Next
            Return i
        Catch ex As Exception
            Call msg(ex)
        End Try
    End Function

    Public Function DecodeKey(ByVal i As String) As String
        '開始キーの復号
        Dim t As Char
        Try
            ' Subtracts the same per-position shift that EncodeKey added, so it exactly undoes
            ' EncodeKey for any string EncodeKey produced.
            For j As Integer = 1 To i.Length Step 3
                t = CType(Mid(i, j, 1), Char)
                Dim k As Integer = Asc(t) - j Mod 4
                Mid(i, j, 1) = Chr(k)
            Next
            For j As Integer = 2 To i.Length Step 3
                t = CType(Mid(i, j, 1), Char)
                Dim k As Integer = Asc(t) - j Mod 4
                Mid(i, j, 1) = Chr(k)
            Next
            For j As Integer = 3 To i.Length Step 3
                t = CType(Mid(i, j, 1), Char)
                Dim k As Integer = Asc(t) - j Mod 4
                Mid(i, j, 1) = Chr(k)
            Next
            ' Starting at 7 drops the five-letter head and its '/'.
            Return Mid(i, 7)
        Catch ex As Exception
            Call msg(ex)
        End Try
    End Function

    Private Sub ActivateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActivateButton.Click
        Dim fn As Integer
        Dim mac As New mac.AdapterInfo
        Try
            Dim f1 As MainForm = Me.Owner
            ukey = mac.GetMac("MINT")
            key2 = ActivationKeyBox.Text.Trim
            key2 = DecodeKey(key2)

            ' Mid(key2, 3) ignores the first two decoded characters; the rest must equal the
            ' identifier exactly.
            If Mid(key2, 3) = ukey Then
                ' The file keeps the still-encoded key, while the database below stores the
                ' decoded one.
                f1.LicenseLine = ActivationKeyBox.Text.Trim
                Dim s1 As String
                ' Builds the file path by swapping the file name inside the executable path.
                s1 = Replace(Application.ExecutablePath, "Gets6.exe", "gt.dll")
                fn = FreeFile()
                FileOpen(fn, s1, OpenMode.Output, OpenAccess.Write)
                ' Print writes no trailing line break, unlike PrintLine.
                Print(fn, f1.LicenseLine)
                FileClose(fn)
                Dim sqlstr As String
                ' Deleting first means a repeated activation replaces the LC row rather than
                ' adding another.
                sqlstr = "DELETE FROM PARAMS WHERE ITEM='LC'"
                f1.Database.ExecuteUpdate(sqlstr)
                ' Doubling single quotes keeps the decoded key from ending the SQL literal early.
                sqlstr = "INSERT INTO PARAMS VALUES ('LC','" & Replace(key2, "'", "''") & "')"
                f1.Database.ExecuteUpdate(sqlstr)
                ' 114 is the value the Load handler checks to show the registered status.
                f1.LicenseCode = 114
                StatusLabel.Text = "登録が終了しました。勝男くんが動作します。"
            Else
                StatusLabel.Text = "利用キーが正しくありません。再度ご確認ください。"
            End If
        Catch ex As Exception
            Call msg(ex)
        End Try
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' ShowErrorDetails from AppSettings decides whether the user sees the exception message or a
    ''' generic retry notice.
    ''' </summary>
    Private Sub msg(ByVal ex As Exception)
        If ShowErrorDetails = True Then
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー") 'デバッグ用
        Else
            MsgBox("エラーが発生しました。" & vbCrLf & _
                "お手数ですがやり直してください。", MsgBoxStyle.Exclamation, "エラー")
        End If
    End Sub
End Class
