''' <summary>
''' The rival's stop rules at their thresholds, called directly on GameRound with the licence as
''' it is; none of them writes anything.
''' </summary>
Public Class GameRoundTests

    Private Shared Function Row(ByVal ParamArray values As Double()) As ArrayList
        Return New ArrayList(values)
    End Function

    ' Lists whose settings 5 and 6 stay under the 34.3 threshold, so no list counts as above it.
    Private Shared Function Round(ByVal form As MainForm, ByVal bOrSc As ArrayList) As GameRound
        Dim result As New GameRound(form, 0)
        result.RowMain = Row(20, 20, 20, 20, 10, 10)
        result.RowThird = Row(25, 25, 25, 5, 10, 10)
        result.RowFourth = Row(25, 25, 25, 5, 10, 10)
        result.RowB = bOrSc
        result.RowSc = bOrSc
        Return result
    End Function

    <Fact>
    Public Sub LowMeanStopsBelowTheLevelWithTheEarlyFactorsAndOnlyWithoutAHighList()
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 Dim rival = Round(form, Row(20, 20, 21, 13, 13, 13))
                                 Assert.Equal(0, rival.CountAboveThreshold())
                                 AppSettings.GameNumber = 1100
                                 Assert.Equal("低平均", rival.CheckLowMean())
                                 AppSettings.GameNumber = 1000
                                 Assert.Equal("CONT", rival.CheckLowMean())
                                 AppSettings.GameNumber = 1100
                                 ' A list too short to count shows the error and stops nothing.
                                 rival.RowFourth = Row(25, 25, 25)
                                 Assert.Equal("CONT", rival.CheckLowMean())
                                 rival.RowFourth = Row(25, 25, 25, 5, 10, 10)
                                 rival.RowMain = Row(10, 10, 10, 10, 30, 30)
                                 Assert.Equal(1, rival.CountAboveThreshold())
                                 Assert.Equal("CONT", rival.CheckLowMean())
                                 ' S+C allows one high list, and waits until 400 games.
                                 Assert.Equal("低平均", rival.CheckLowMeanSecond())
                                 AppSettings.GameNumber = 400
                                 Assert.Equal("CONT", rival.CheckLowMeanSecond())
                             End Sub)
        Assert.Equal(New String() {"エラー:エラーが発生しました。" & vbCrLf & "お手数ですがやり直してください。"}, session.Boxes.ToArray())
    End Sub

    <Fact>
    Public Sub EarlyExitOnFewBellsAtTheLineAndWinEscapeOnlyAfterEightHundredGames()
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 Dim rival = Round(form, Row(20, 20, 20, 20, 10, 10))
                                 AppSettings.[Shared].ResetCounters()
                                 AppSettings.GameNumber = 300
                                 ' The bell line at 300 games is (0.1273 × 300 − 13.658) × 0.95 = 23.3.
                                 AppSettings.[Shared].PayoutHits(1) = 23
                                 Assert.Equal("BEL", rival.CheckEarlyExit())
                                 AppSettings.[Shared].PayoutHits(1) = 24
                                 Assert.Equal("CONT", rival.CheckEarlyExit())
                                 ' A high B subtotal with a low overall mean escapes with the win.
                                 rival.RowB = Row(0, 0, 0, 20, 20, 20)
                                 AppSettings.GameNumber = 900
                                 Assert.Equal("勝逃げ", rival.CheckWinEscape())
                                 AppSettings.GameNumber = 800
                                 Assert.Equal("CONT", rival.CheckWinEscape())
                             End Sub)
        Assert.Empty(session.Boxes)
    End Sub

    <Fact>
    Public Sub TheBellCheckKeepsTheBellCountAsTheBaselineForTwoHundredGamesOn()
        Dim session = Ui.Run(Sub(u)
                                 Dim rival As New GameRound(u.Start(), 0)
                                 Dim machine = AppSettings.[Shared]
                                 ' 600 games at a high setting's counts: the bells moved 10 in 200 games,
                                 ' and the row sum that this sends the check to stops nothing.
                                 machine.ResetCounters()
                                 machine.BonusHits(0) = 1 : machine.BonusHits(1) = 1 : machine.BonusHits(2) = 2 : machine.BonusHits(3) = 2
                                 machine.PayoutHits(1) = 85 : machine.PayoutHits(2) = 7 : machine.PayoutHits(3) = 7
                                 machine.BonusPayoutHits(2) = 10 : machine.BonusPayoutHits(3) = 6
                                 AppSettings.BonusGameNumber = 100 : AppSettings.ChanceMissCount = 2 : AppSettings.Balance = 0
                                 AppSettings.GameNumber = 600
                                 AppSettings.EvenBellBaseline = 75
                                 rival.CheckRules()
                                 Assert.False(rival.Finished)
                                 Assert.Equal(85, AppSettings.EvenBellBaseline)
                             End Sub)
        Assert.Empty(session.Boxes)
    End Sub

End Class
