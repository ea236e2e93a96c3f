' Scores six settings, indexed 1 to 6, against counts that the caller first stores in the public
' Coefficient fields, and returns each setting's share as a percentage. Each weight method builds
' a likelihood per setting from the private rate tables, using each table value v as a probability
' of 1/v. It then divides by the sum of the six, so the returned list holds six values that add up
' to 100. CalculatePercentages instead scores a single count with ProbabilityCalculator's normal
' density. Slot 0 of every table and local array is never read.
Option Explicit On 

Public Class LifeTable

    ''' <summary>
    ''' Inputs to the weight methods: Coefficient1 to 4 with Coefficient11 trials in
    ''' CalculateWeightsBonus, 8 and 9 with 12 in CalculateWeightsFirst, and 10 with 13 in
    ''' CalculateWeightsSecond.
    ''' </summary>
    Public Coefficient1 As Double
    Public Coefficient2 As Double
    Public Coefficient3 As Double
    Public Coefficient4 As Double
    Public Coefficient5 As Double
    Public Coefficient6 As Double
    Public Coefficient7 As Double
    Public Coefficient8 As Double
    Public Coefficient9 As Double
    Public Coefficient10 As Double
    Public Coefficient11 As Double
    Public Coefficient12 As Double
    Public Coefficient13 As Double
    Public Coefficient14 As Double
    Public Coefficient15 As Double

    'static parameters
    Private Ssb3() As Double = New Double(6) {0, 1024, 2340.57, 936.22, 2048, 897.75, 1129.93}
    Private Ssb2() As Double = New Double(6) {0, 2621.44, 1008.24, 2259.86, 923.04, 1985.93, 1149.75}
    Private Ssap3() As Double = New Double(6) {0, 753.28, 704.68, 661.97, 636.27, 618.26, 569.87}
    Private Ssap2() As Double = New Double(6) {0, 809.08, 762.04, 712.34, 661.97, 624.15, 585.14}
    Private Ssn3() As Double = New Double(6) {0, 8.038, 7.94, 7.845, 7.753, 7.573, 7.239}
    Private Ssp3() As Double = New Double(6) {0, 124.356, 117.658, 111.645, 105.703, 100.824, 96.376}
    Private Ssp2() As Double = New Double(6) {0, 132.129, 125.788, 118.94, 113.975, 109.409, 105.025}
    Private Sns2() As Double = New Double(6) {0, 16.38, 16.38, 15.42, 15.42, 14.56, 10.92}
    Private Sns1() As Double = New Double(6) {0, 29.79, 27.31, 25.21, 23.41, 21.85, 20.48}
    Private Ssap1() As Double = New Double(6) {0, 40.454, 37.067, 32.556, 29.64, 28.395, 22.661}
    Private Sbinomial As ProbabilityCalculator = New ProbabilityCalculator()          '確率分布関数

    Public Function CalculateWeightsBonus() As ArrayList
        'Make Percent table

        Dim Ly As Integer
        Dim Ltn(6) As Double
        Dim Lta As Double
        Dim Lout As New ArrayList

        'Clear
        For Ly = 1 To 6
            ' Starting at 1 lets the next loop multiply in one factor per table.
            Ltn(Ly) = 1
        Next

        For Ly = 1 To 6
            ' One binomial term per bonus over Coefficient11 games: R7, B7, Y7 and REG counts
            ' against Ssb3, Ssb2, Ssap3 and Ssap2.
            Ltn(Ly) *= ((1 - (1 / Ssb3(Ly))) ^ (Coefficient11 - Coefficient1)) * ((1 / Ssb3(Ly)) ^ Coefficient1)
            ' Each factor is (1-p)^(n-k)·p^k with p = 1/table value. The binomial coefficient is
            ' left out because it is the same for all six settings and cancels in the division by
            ' the sum. For example, 0 hits in 1024 games against 1024 gives about 0.368.
            Ltn(Ly) *= ((1 - (1 / Ssb2(Ly))) ^ (Coefficient11 - Coefficient2)) * ((1 / Ssb2(Ly)) ^ Coefficient2)
            Ltn(Ly) *= ((1 - (1 / Ssap3(Ly))) ^ (Coefficient11 - Coefficient3)) * ((1 / Ssap3(Ly)) ^ Coefficient3)
            Ltn(Ly) *= ((1 - (1 / Ssap2(Ly))) ^ (Coefficient11 - Coefficient4)) * ((1 / Ssap2(Ly)) ^ Coefficient4)
        Next

        Lta = 0       'Sum

        For Ly = 1 To 6
            Lta += Ltn(Ly)
        Next

        'Make Rate
        For Ly = 1 To 6
            ' Converts to percentages: raw weights 1, 1, 2, 0, 0, 0 sum to 4 and become 25, 25,
            ' 50, 0, 0, 0. If all six underflow to 0, the division gives NaN for every entry.
            Ltn(Ly) = Ltn(Ly) / Lta * 100
        Next

        Lout.Clear()
        For Ly = 1 To 6
            Lout.Add(Ltn(Ly))
        Next

        Return Lout
    End Function

    Public Function CalculateWeightsFirst() As ArrayList
        'Make Percent table

        Dim Ly As Integer
        Dim Ltn(6) As Double
        Dim Lta As Double
        Dim Lout As New ArrayList

        'Clear
        For Ly = 1 To 6
            Ltn(Ly) = 1
        Next

        For Ly = 1 To 6
            ' Uses the same scoring as the bonus weights, with the Sns2 and Sns1 rates and
            ' Coefficient12 as the trial count.
            Ltn(Ly) *= ((1 - (1 / Sns2(Ly))) ^ (Coefficient12 - Coefficient8)) * ((1 / Sns2(Ly)) ^ Coefficient8)
            Ltn(Ly) *= ((1 - (1 / Sns1(Ly))) ^ (Coefficient12 - Coefficient9)) * ((1 / Sns1(Ly)) ^ Coefficient9)
        Next

        Lta = 0       'Sum

        For Ly = 1 To 6
            Lta += Ltn(Ly)
        Next

        'Make Rate
        For Ly = 1 To 6
            Ltn(Ly) = Ltn(Ly) / Lta * 100
        Next

        Lout.Clear()
        For Ly = 1 To 6
            Lout.Add(Ltn(Ly))
        Next

        Return Lout
    End Function

    Public Function CalculateWeightsSecond() As ArrayList
        'Make Percent table

        Dim Ly As Integer
        Dim Ltn(6) As Double
        Dim Lta As Double
        Dim Lout As New ArrayList

        'Clear
        For Ly = 1 To 6
            Ltn(Ly) = 1
        Next

        For Ly = 1 To 6
            ' There is only one factor here, so the result depends solely on Coefficient10 hits in
            ' Coefficient13 trials against the Ssap1 rates.
            Ltn(Ly) *= ((1 - (1 / Ssap1(Ly))) ^ (Coefficient13 - Coefficient10)) * ((1 / Ssap1(Ly)) ^ Coefficient10)
        Next

        Lta = 0       'Sum

        For Ly = 1 To 6
            Lta += Ltn(Ly)
        Next

        'Make Rate
        For Ly = 1 To 6
            Ltn(Ly) = Ltn(Ly) / Lta * 100
        Next

        Lout.Clear()
        For Ly = 1 To 6
            Lout.Add(Ltn(Ly))
        Next

        Return Lout
    End Function

    ''' <summary>
    ''' Multiplies Lte by itself Lne times. For an Lne of 0 or less the loop does not run and the
    ''' result is 1.
    ''' </summary>
    Private Function Power(ByVal Lte As Double, ByVal Lne As Integer) _
        As Double
        'X^Nを求める

        Dim L1 As Double = 1
        Dim Lx As Integer

        For Lx = 1 To Lne
            L1 *= Lte
        Next Lx
        Power = L1

    End Function

    Public Function CalculatePercentages(ByVal Ltp As String, ByVal Lmn As Integer, ByVal Lix As Integer) _
        As ArrayList

        Dim Ly As Integer
        Dim MNr(6) As Double
        Dim MTn(6) As Double
        Dim MTa As Double
        Dim MOut As New ArrayList

        ' Ltp is matched case-sensitively. "B" uses p = 1/Ssn3, while "SC" adds two rates, so
        ' setting 1 gets 1/124.356 + 1/132.129, about 0.01561. Any other value leaves every
        ' density and the sum at 0, so each output entry is NaN.
        Select Case Ltp
            Case "B"
                MTa = 0
                For Ly = 1 To 6
                    MNr(Ly) = 1 / Ssn3(Ly)
                    ' Approximates the chance of Lix hits in Lmn trials with a normal density
                    ' whose mean is Lmn·p and whose standard deviation is √(Lmn·p·(1−p)).
                    MTn(Ly) = Sbinomial.NormalDensity(MNr(Ly), Lmn, Lix)       '確率分布
                    MTa += MTn(Ly)
                Next
            Case "SC"
                MTa = 0
                For Ly = 1 To 6
                    MNr(Ly) = (1 / Ssp3(Ly)) + (1 / Ssp2(Ly))
                    MTn(Ly) = Sbinomial.NormalDensity(MNr(Ly), Lmn, Lix)       '確率分布
                    MTa += MTn(Ly)
                Next
        End Select
        For Ly = 1 To 6
            MOut.Add(MTn(Ly) * 100 / MTa)
        Next

        Return MOut

    End Function

End Class
