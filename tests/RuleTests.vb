''' <summary>The rules the jobs rest on: the setting estimates, the distributions, the machine's draws.</summary>
Public Class RuleTests

    ''' <summary>
    ''' Sums an ArrayList of boxed Doubles through Cast(Of Double), so each weight list can be
    ''' checked to add up to 100 percent.
    ''' </summary>
    Private Shared Function Total(ByVal weights As ArrayList) As Double
        Return weights.Cast(Of Double).Sum()
    End Function

    <Fact>
    Public Sub BonusWeightsMoveTowardsTheSettingWhoseOddsTheCountsFit()
        ' Both sets of counts are taken at the same Coefficient11, so only Coefficient1 to
        ' Coefficient4 change between the low and high lists.
        Dim table As New LifeTable
        table.Coefficient11 = 8000
        table.Coefficient1 = 8 : table.Coefficient2 = 3 : table.Coefficient3 = 11 : table.Coefficient4 = 10
        Dim low As ArrayList = table.CalculateWeightsBonus()
        table.Coefficient1 = 7 : table.Coefficient2 = 7 : table.Coefficient3 = 14 : table.Coefficient4 = 14
        Dim high As ArrayList = table.CalculateWeightsBonus()
        ' The 6 is decimal places, so each list must total 100 to within rounding.
        Assert.Equal(100.0, Total(low), 6)
        Assert.Equal(100.0, Total(high), 6)
        ' Index 5 is setting 6 and index 0 is setting 1; the higher counts shift weight from the
        ' first towards the last.
        Assert.True(CDbl(high(5)) > CDbl(low(5)))
        Assert.True(CDbl(high(0)) < CDbl(low(0)))
        ' The high counts must peak at setting 6, not just gain weight there.
        Assert.Equal(CDbl(high(5)), high.Cast(Of Double).Max())
    End Sub

    <Fact>
    Public Sub RoleWeightsEachSumToAHundredAndPeakWhereTheCountsFit()
        Dim table As New LifeTable
        ' One table serves both role-weight lists and the percentage estimates, so these counts
        ' feed all three methods.
        table.Coefficient12 = 1000 : table.Coefficient8 = 92 : table.Coefficient9 = 49
        table.Coefficient13 = 500 : table.Coefficient10 = 22
        Assert.Equal(100.0, Total(table.CalculateWeightsFirst()), 6)
        Assert.Equal(100.0, Total(table.CalculateWeightsSecond()), 6)
        ' 10000 games with a bell each 7.239 games fit setting 6; with one each 8.038, setting 1.
        Dim bell As ArrayList = table.CalculatePercentages("B", 10000, 1381)
        Assert.Equal(100.0, Total(bell), 6)
        ' 10000 / 1381 is about 7.241, nearest 7.239, so setting 6 has the largest share.
        Assert.Equal(CDbl(bell(5)), bell.Cast(Of Double).Max())
        ' 10000 / 1244 is about 8.039, nearest 8.038, so the peak moves to setting 1.
        bell = table.CalculatePercentages("B", 10000, 1244)
        Assert.Equal(CDbl(bell(0)), bell.Cast(Of Double).Max())
        ' For "SC", only the total of 100 is checked, not where it peaks.
        Assert.Equal(100.0, Total(table.CalculatePercentages("SC", 10000, 160)), 6)
    End Sub

    <Fact>
    Public Sub DistributionsSumToOneAndCentreOnTheMean()
        Dim calculator As New ProbabilityCalculator
        Dim binomial As Double, poisson As Double
        ' x from 0 to 20 covers every binomial outcome for 20 trials, so that sum is exact to 9
        ' places.
        For x As Integer = 0 To 20
            binomial += calculator.BinomialProbability(0.3, 20, x)
            ' 20 trials at 0.2: the mean, lambda, is 4.
            poisson += calculator.PoissonProbability(0.2, 20, x)
        Next
        Assert.Equal(1.0, binomial, 9)
        ' The Poisson sum stops at 20 with a mean of 4, leaving out a small tail, so only 5 places
        ' are checked.
        Assert.Equal(1.0, poisson, 5)
        ' 400 trials at 0.25 give a mean of 100; 90 and 110 lie 10 either side, so a symmetric
        ' density gives equal values.
        Assert.Equal(calculator.NormalDensity(0.25, 400, 90), calculator.NormalDensity(0.25, 400, 110), 12)
        ' The density is highest at the mean, so 100 beats 101.
        Assert.True(calculator.NormalDensity(0.25, 400, 100) > calculator.NormalDensity(0.25, 400, 101))
    End Sub

    <Fact>
    Public Sub ParsedMachineDrawsItsSlotsAndCountsBonusGameRolesApart()
        ' A temporary spec with one mode N entry and one mode B entry, whose last fields hold the
        ' pays 3 and 15.
        Dim spec As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(spec, New String() {"test", "2, 1, 2, 1", "N, B", "1", "R, B", "R7", "100",
                                                  "test, N, 1, R, R7, 1, 0, 65536, 3", "test, B, 1, B, , 1, 0, 65536, 15"})
        ' Ui.Run runs the machine on its own UI thread and records any message box, so line errors
        ' in the spec would show up as boxes.
        Dim session = Ui.Run(Sub(u)
                                 Dim machine As New EvaDataBuilder
                                 machine.ParseSpecFile(spec)
                                 Dim payout As String = Nothing, bonus As String = Nothing, pay As Integer
                                 machine.Confidence = "1"
                                 machine.Mode = "N"
                                 ' Drawing twice in mode N, the single N entry must give the same
                                 ' result both times and count twice in slot 0.
                                 machine.DrawEntry(0, payout, bonus, pay)
                                 machine.DrawEntry(0, payout, bonus, pay)
                                 Assert.Equal(New Object() {"R", "R7", 3}, New Object() {payout, bonus, pay})
                                 Assert.Equal(New Integer() {2, 0, 0, 0, 0}, machine.PayoutHits)
                                 Assert.Equal(New Integer() {2, 0, 0, 0, 0}, machine.BonusHits)
                                 ' In mode B, the B entry is drawn; its empty bonus field comes
                                 ' back as "X".
                                 machine.Mode = "B"
                                 machine.DrawEntry(0, payout, bonus, pay)
                                 Assert.Equal(New Object() {"B", "X", 15}, New Object() {payout, bonus, pay})
                                 ' Bonus-game draws go to BonusPayoutHits, and PayoutHits stays at
                                 ' 2, so the two modes are counted apart.
                                 Assert.Equal(New Integer() {0, 1, 0, 0, 0}, machine.BonusPayoutHits)
                                 Assert.Equal(New Integer() {2, 0, 0, 0, 0}, machine.PayoutHits)
                                 ' GetPay reads the 100 given in the spec.
                                 Assert.Equal(100, machine.GetPay("R7"))
                                 ' ResetCounters must clear all three counter arrays.
                                 machine.ResetCounters()
                                 Assert.Equal(0, machine.PayoutHits.Sum() + machine.BonusHits.Sum() + machine.BonusPayoutHits.Sum())
                             End Sub)
        IO.File.Delete(spec)
        ' Parsing and drawing must raise no message box.
        Assert.Empty(session.Boxes)
    End Sub

End Class
