''' <summary>The menus: the seed dialog, 確率表, registration, the about box and 終了.</summary>
Public Class MenuTests

    <Fact>
    Public Sub SeedSetInTheDialogReplaysTheSameSpinsForTheSameSeedAndRound()
        ' The handler is called each time the seed menu opens its dialog, and it reads seed when
        ' it runs, so changing seed changes what the next dialog enters.
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 Dim seed As String = "1000"
                                 u.OnDialog = Sub(f)
                                                  Dim dialog = DirectCast(f, HelpDialog)
                                                  dialog.SeedTextBox.Text = seed
                                                  dialog.FixDiceCheckBox.Checked = True
                                                  dialog.SetButton.PerformClick()
                                              End Sub
                                 ' Each play opens the seed dialog, switches the shared machine to
                                 ' mode N, enters 2000 and spins, then joins five result boxes so
                                 ' that whole runs can be compared as one string.
                                 Dim play = Function() As String
                                                form.SeedMenuItem.PerformClick()
                                                AppSettings.[Shared].Mode = "N"
                                                form.TextBox1.Text = "2000"
                                                form.Button1.PerformClick()
                                                Return String.Join(",", form.TextBox2.Text, form.TextBox3.Text, form.TextBox6.Text, form.TextBox12.Text, form.TextBox13.Text)
                                            End Function
                                 Dim first As String = play()
                                 ' The first dialog stores its seed as SeedBase.
                                 Assert.Equal(1000.0, AppSettings.SeedBase)
                                 ' Ticking the fixed-dice box sets KeepHallSeed, which lets the
                                 ' next runs reuse the seed.
                                 Assert.True(AppSettings.KeepHallSeed)
                                 ' The next Start is the next round, so seed 999 gives the same seed sum.
                                 seed = "999"
                                 Assert.Equal(first, play())
                                 ' On the third run 998 again pairs with the next round to give
                                 ' the same seed sum, so the results match the first run once
                                 ' more.
                                 seed = "998"
                                 Assert.Equal(first, play())
                                 ' A seed that is not a number leaves SeedBase at the last valid
                                 ' value, 998.
                                 seed = "abc"
                                 form.SeedMenuItem.PerformClick()
                                 Assert.Equal(998.0, AppSettings.SeedBase)
                                 ' KeepHallSeed is shared state, so it is cleared here so that
                                 ' later tests do not inherit the fixed seed.
                                 AppSettings.KeepHallSeed = False
                             End Sub)
        Assert.Empty(session.Boxes)
    End Sub

    <Fact>
    Public Sub ProbabilityTableShowsTheShippedOdds()
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 form.ProbabilityTableMenuItem.PerformClick()
                                 ' The probability table opens as an ordinary form, not a dialog,
                                 ' so it is found among the open forms; Single also checks that
                                 ' just one is open.
                                 Dim table = Application.OpenForms.OfType(Of ProbabilityTableForm).Single()
                                 Assert.Contains("確率表", table.ProbabilityTextBox.Text)
                                 ' The text must include the heading and the figure 1024.0 from
                                 ' the shipped odds.
                                 Assert.Contains("1024.0", table.ProbabilityTextBox.Text)
                             End Sub)
        Assert.Empty(session.Boxes)
    End Sub

    <Fact>
    Public Sub RegistrationShowsTheLinkAndRefusesAWrongActivationKey()
        ' The values are captured into outer variables because they are asserted after the session
        ' ends.
        Dim status As String = Nothing, link As String = Nothing, refusal As String = Nothing
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 u.OnDialog = Sub(f)
                                                  Dim entry = DirectCast(f, RegistrationForm)
                                                  status = entry.RegistrationStatusLabel.Text
                                                  ' Registering a licence key builds the download
                                                  ' link, which must not carry the key as typed.
                                                  entry.LicenseKeyBox.Text = "ABCD-1234"
                                                  entry.RegisterKeyButton.PerformClick()
                                                  link = entry.DownloadLinkLabel.Text
                                                  ' An activation key that does not match is refused
                                                  ' with a message in the status label, not with a
                                                  ' message box.
                                                  entry.ActivationKeyBox.Text = "NOT-A-KEY-0000"
                                                  entry.ActivateButton.PerformClick()
                                                  refusal = entry.StatusLabel.Text
                                                  ' The dialog is closed through its own button so
                                                  ' that the menu click returns.
                                                  entry.CloseButton.PerformClick()
                                              End Sub
                                 form.RegistrationMenuItem.PerformClick()
                                 ' The licence code stays at 323 and PARAMS stays empty, so the
                                 ' refused key changed nothing.
                                 Assert.Equal(323, form.LicenseCode)
                                 Assert.Equal(0, CInt(form.Database.QueryScalar("SELECT COUNT(*) FROM PARAMS")))
                             End Sub)
        Assert.Empty(session.Boxes)
        Assert.Equal("■ 未登録 ■", status)
        Assert.StartsWith("http://www.slot-trainer.example/", link)
        Assert.DoesNotContain("ABCD-1234", link)
        Assert.Equal("利用キーが正しくありません。再度ご確認ください。", refusal)
    End Sub

    <Fact>
    Public Sub AboutBoxShowsTheTitleAndTheUnregisteredState()
        Dim title As String = Nothing, state As String = Nothing
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 ' The about box is modal, so its labels are read inside the
                                 ' handler before it is closed.
                                 u.OnDialog = Sub(f)
                                                  Dim about = DirectCast(f, AboutForm)
                                                  title = about.TitleLabel.Text
                                                  state = about.RegistrationLabel.Text
                                                  f.Close()
                                              End Sub
                                 form.AboutMenuItem.PerformClick()
                             End Sub)
        Assert.Empty(session.Boxes)
        Assert.StartsWith("設定推測トレーナ", title)
        Assert.Equal("シェアウェア未登録", state)
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgram()
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 form.ExitMenuItem.PerformClick()
                                 ' The close goes through the message loop, so the test pumps
                                 ' messages until the form is disposed instead of checking it at
                                 ' once.
                                 Ui.PumpUntil(Function() form.IsDisposed)
                             End Sub)
        Assert.Empty(session.Boxes)
    End Sub

End Class
