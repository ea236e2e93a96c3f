''' <summary>The right panel: rounds stored in KAT, the unregistered rival, the reset and 成績表.</summary>
Public Class HallTests

    ''' <summary>
    ''' The session records every message box shown while the body runs, and the check at the end
    ''' expects only the reset's confirmation, so storing a round and showing the rival's state
    ''' raise no box.
    ''' </summary>
    <Fact>
    Public Sub ARoundIsStoredInKatAndTheUnregisteredRivalDoesNotPlay()
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 form.HallStartButton.PerformClick()
                                 form.HallBet100Button.PerformClick()
                                 form.HallBet500Button.PerformClick()
                                 ' Moving to the next machine closes the round and writes it to
                                 ' KAT; the GNO of 600 checked below matches the 100 and 500 bets
                                 ' placed before the move.
                                 form.NextMachineButton.PerformClick()
                                 ' Sorting by LNO descending makes row 0 the round just written,
                                 ' whatever earlier tests left in the table.
                                 Dim round As DataRow = form.Database.QueryTable("SELECT * FROM KAT ORDER BY LNO DESC").Rows(0)
                                 Assert.Equal("P", round("PLAYER"))
                                 Assert.Equal(600, CInt(round("GNO")))
                                 Assert.Equal("台移動", round("REASON"))
                                 ' No KAT row is written for player K at all, so the unregistered
                                 ' rival never plays a round.
                                 Assert.Equal(0, CInt(form.Database.QueryScalar("SELECT COUNT(*) FROM KAT WHERE PLAYER='K'")))
                                 ' The history grid is bound to a table holding every KAT row, not
                                 ' just the player's.
                                 Assert.Equal(CInt(form.Database.QueryScalar("SELECT COUNT(*) FROM KAT")), DirectCast(form.HistoryGrid.DataSource, DataTable).Rows.Count)
                                 Assert.Equal("勝男くん：シェアウェア未登録のため動作しません", form.DetailGrid.CaptionText)
                                 ' Answering Yes accepts the reset's confirmation box, which is
                                 ' the single box listed at the end.
                                 u.Answer = "Yes"
                                 form.HallResetButton.PerformClick()
                                 Assert.Equal(0, CInt(form.Database.QueryScalar("SELECT COUNT(*) FROM KAT")))
                                 ' After the reset the start button is enabled again, so a new
                                 ' session can begin.
                                 Assert.True(form.HallStartButton.Enabled)
                             End Sub)
        Assert.Equal(New String() {"履歴削除:履歴を消去しますか？"}, session.Boxes.ToArray())
    End Sub

    <Fact>
    Public Sub ScoreSheetOpensFromTheTwentiethRoundWithThePlayersFigures()
        Dim sheet As DataTable = Nothing
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 ' The reset runs first so that rounds stored by other tests do
                                 ' not count toward the twenty needed here.
                                 u.Answer = "Yes"
                                 form.HallResetButton.PerformClick()
                                 form.HallStartButton.PerformClick()
                                 For round As Integer = 1 To 20
                                     form.HallBet100Button.PerformClick()
                                     form.NextMachineButton.PerformClick()
                                 Next
                                 ' The button is checked after one more bet, with the twenty
                                 ' rounds already stored.
                                 form.HallBet100Button.PerformClick()
                                 Assert.True(form.ScoreSheetButton.Enabled)
                                 ' The score sheet opens as a dialog, so the handler reads the
                                 ' grid's table and closes it to let PerformClick return.
                                 u.OnDialog = Sub(f)
                                                  sheet = DirectCast(DirectCast(f, DetailDialog).ResultsGrid.DataSource, DataTable)
                                                  f.Close()
                                              End Sub
                                 form.ScoreSheetButton.PerformClick()
                                 ' The expected figures are computed straight from KAT, so the
                                 ' sheet must agree with the stored rounds rather than with fixed
                                 ' numbers.
                                 Dim kat As DataTable = form.Database.QueryTable("SELECT COUNT(*), SUM(COIN) FROM KAT WHERE PLAYER='P'")
                                 Assert.Equal("Player", sheet.Rows(0)("PLAYER"))
                                 Assert.Equal(CInt(kat.Rows(0)(0)), CInt(sheet.Rows(0)("ROUNDS")))
                                 Assert.Equal(CInt(kat.Rows(0)(1)), CInt(sheet.Rows(0)("COINS")))
                                 ' The average is compared to six decimal places, since it is a
                                 ' division of the coin sum by the round count.
                                 Assert.Equal(CInt(kat.Rows(0)(1)) / CInt(kat.Rows(0)(0)), CDbl(sheet.Rows(0)("AVGCOIN")), 6)
                                 ' Every round here was played with a single 100 bet, so the
                                 ' average game count is exactly 100.
                                 Assert.Equal(100.0, CDbl(sheet.Rows(0)("AVGGNO")))
                             End Sub)
        Assert.Equal(New String() {"履歴削除:履歴を消去しますか？"}, session.Boxes.ToArray())
    End Sub

End Class
