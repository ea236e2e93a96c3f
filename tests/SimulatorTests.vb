''' <summary>The left panel: Start plays the games at the chosen setting, and 出目ログ writes the reel log.</summary>
Public Class SimulatorTests

    <Fact>
    Public Sub StartPlaysTheGamesAtTheChosenSettingAndIgnoresANonNumericCount()
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 ' A fixed seed, as 乱数シード設定 sets it, so that each run plays the same games.
                                 AppSettings.SeedBase = 0
                                 form.ComboBox1.SelectedItem = "6"
                                 form.TextBox1.Text = "30000"
                                 form.Button1.PerformClick()
                                 Assert.Equal("6", AppSettings.[Shared].Confidence)
                                 Assert.Equal("30000", form.TextBox11.Text)
                                 ' Bell odds near the table's 1/7.239 for setting 6, and bonuses near its 1/191 in all, less
                                 ' the REG chance games, which draw none (about 150).
                                 Assert.InRange(CDbl(form.TextBox15.Text), 7.239 * 0.94, 7.239 * 1.06)
                                 Assert.InRange(CInt(form.TextBox3.Text) + CInt(form.TextBox4.Text) + CInt(form.TextBox5.Text) + CInt(form.TextBox6.Text), 100, 210)
                                 ' The bell estimate at 10000 games favours settings 4 to 6 over 1 to 3.
                                 Assert.True(CDbl(form.TitleTextBox.Text) + CDbl(form.CompanyTextBox.Text) + CDbl(form.NotesTextBox.Text) >
                                             CDbl(form.WebsiteTextBox.Text) + CDbl(form.MobileTextBox.Text) + CDbl(form.FaxTextBox.Text))
                                 form.TextBox1.Text = "abc"
                                 form.Button1.PerformClick()
                                 Assert.Equal("30000", form.TextBox11.Text)
                             End Sub)
        Assert.Empty(session.Boxes)
    End Sub

    <Fact>
    Public Sub ReelLogIsWrittenAndOpenedInNotepad()
        Dim stubs As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs"))
        Environment.SetEnvironmentVariable("PATH", stubs & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Dim log As String = IO.Path.Combine("data", "demelog.txt")
        IO.File.Delete(log)
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 form.EnableCheckBox.Checked = True
                                 form.TextBox1.Text = "100"
                                 form.Button1.PerformClick()
                             End Sub)
        For Each viewer As Process In Process.GetProcessesByName("yad")
            viewer.Kill()
        Next
        Assert.Empty(session.Boxes)
        Dim lines As String() = IO.File.ReadAllLines(log)
        Assert.Equal("---- START ----", lines(0))
        Assert.StartsWith("0001:", lines(1))
        Assert.Contains(lines, Function(l) l.StartsWith("0100:"))
    End Sub

End Class
