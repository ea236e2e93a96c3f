''' <summary>The middle panel: a hidden setting, bets, a guess scored and stored in GAME, the reset.</summary>
Public Class TrainerTests

    ''' <summary>
    ''' The six guess buttons in setting order, so index answer - 1 is the button for the hidden
    ''' setting.
    ''' </summary>
    Private Shared Function GuessButtons(ByVal form As MainForm) As Button()
        Return New Button() {form.ApplyButton, form.ClearButton, form.PrintButton, form.ExportButton, form.ImportButton, form.HelpButton}
    End Function

    <Fact>
    Public Sub AGuessAfterABetIsScoredAndStoredAndOneBeforeIsIgnored()
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 ' Starts a game with a hidden setting; no bet has been placed
                                 ' yet.
                                 form.NextGameButton.PerformClick()
                                 Dim rows As Integer = form.Database.QueryTable("SELECT * FROM GAME").Rows.Count
                                 ' A guess before any bet must add no GAME row.
                                 form.ApplyButton.PerformClick()
                                 Assert.Equal(rows, form.Database.QueryTable("SELECT * FROM GAME").Rows.Count)
                                 ' Bets of 100 and 500 make the 600 later stored as GNO and leave
                                 ' 94 in SearchTextBox.
                                 form.TrainerBet100Button.PerformClick()
                                 form.TrainerBet500Button.PerformClick()
                                 Assert.Equal("94", form.SearchTextBox.Text)
                                 ' The hidden setting is read before guessing, so the stored CONF
                                 ' and the red button can be checked against it.
                                 Dim answer As Integer = CInt(AppSettings.[Shared].Confidence)
                                 ' ExportButton is the fourth guess button, so YOSOU is stored as
                                 ' 4.
                                 form.ExportButton.PerformClick()
                                 ' The newest row is the one with the highest PNO.
                                 Dim game As DataRow = form.Database.QueryTable("SELECT * FROM GAME ORDER BY PNO DESC").Rows(0)
                                 Assert.Equal(600, CInt(game("GNO")))
                                 Assert.Equal(4, CInt(game("YOSOU")))
                                 Assert.Equal(answer, CInt(game("CONF")))
                                 ' COIN holds the 94 only when the guess of 4 was right, and 0
                                 ' otherwise.
                                 Assert.Equal(If(answer = 4, 94, 0), CInt(game("COIN")))
                                 Assert.Equal(Color.Red, GuessButtons(form)(answer - 1).BackColor)
                                 ' After a scored guess, every guess button is disabled until the
                                 ' next game.
                                 Assert.All(GuessButtons(form), Sub(b) Assert.False(b.Enabled))
                                 ' The results grid holds as many rows as the newest PNO.
                                 Assert.Equal(CInt(game("PNO")), DirectCast(form.ResultsGrid.DataSource, DataTable).Rows.Count)
                                 ' The summary shows TOTAL divided by PNO to one decimal, for
                                 ' example 94 / 2 as 47.0.
                                 Assert.Equal(Format(CInt(game("TOTAL")) / CInt(game("PNO")), "0.0"), form.SummaryTextBox.Text)
                             End Sub)
        Assert.Empty(session.Boxes)
    End Sub

    <Fact>
    Public Sub HistoryResetEmptiesGameOnlyAfterYes()
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 form.NextGameButton.PerformClick()
                                 form.TrainerBet100Button.PerformClick()
                                 form.ApplyButton.PerformClick()
                                 ' Answering No to the confirmation must leave the stored games in
                                 ' place.
                                 u.Answer = "No"
                                 form.TrainerResetButton.PerformClick()
                                 Assert.NotEqual(0, CInt(form.Database.QueryScalar("SELECT COUNT(*) FROM GAME WHERE PNO>0")))
                                 u.Answer = "Yes"
                                 form.TrainerResetButton.PerformClick()
                                 Assert.Equal(0, CInt(form.Database.QueryScalar("SELECT COUNT(*) FROM GAME WHERE PNO>0")))
                                 ' The reset clears every game row but keeps the one row with PNO
                                 ' 0.
                                 Assert.Equal(1, CInt(form.Database.QueryScalar("SELECT COUNT(*) FROM GAME WHERE PNO=0")))
                             End Sub)
        ' Each reset click asks once, so two clicks give two identical boxes.
        Assert.Equal(2, session.Boxes.Count)
        Assert.All(session.Boxes, Sub(b) Assert.Equal("履歴削除:ゲームの履歴を消去しますか？", b))
    End Sub

End Class
