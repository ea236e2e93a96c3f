''' <summary>
''' Runs one session's checkpoint rules. At each hundredth game, CheckRules copies the shared hit
''' counts from AppSettings into Stats, rebuilds five percentage rows, and then tries a fixed series
''' of stop tests: B section, early exit, low mean, stop-loss, low RC, win escape and completion.
''' The first test that fires calls StoreResult, which writes a K row to the KAT table through the
''' owner's Logger or Database and sets Finished. Every test except the B section is gated on
''' Finished, so they are skipped for the rest of the call and in later calls. The summing helpers
''' read row positions 0 to 5, so UpdateStats must run before any test, and every method sends its
''' exceptions to ShowError instead of raising them. RollDice separately fills Dice with weighted
''' faces 1 to 6, and SoundPlayer plays a Windows sound file a set number of times.
''' </summary>
Public Class GameRound
#Region "共通変数"

    ''' <summary>
    ''' Reason text for the current checkpoint. CheckRules clears it first, and SaveRecord writes it
    ''' into REASON with single quotes doubled, so it must be set before StoreResult runs.
    ''' </summary>
    Private judgeText As String '判定理由
    ''' <summary>
    ''' The form that supplies JudgeValue, LicenseCode, the Logger and Database receivers, and the
    ''' ConfigP1Rows and ConfigP2Rows thresholds, which are indexed by hundreds of games.
    ''' </summary>
    Private owner As MainForm    'データ保持クラス
    Public Player As String    '打ち手 (P: Player, K: 勝男くん)
    Public Dice As New ArrayList    '乱数リスト
    ''' <summary>
    ''' In this class only StoreResult assigns it, and always to True. Once it is set, every
    ''' Finished-gated test in CheckRules is skipped for the rest of this object's life.
    ''' </summary>
    Public Finished As Boolean    '出力条件は満たしているか
    ''' <summary>
    ''' Built by UpdateStats and Nothing until it runs. The rule helpers read positions 0 to 5 of
    ''' each list, and positions 3, 4 and 5 feed their totals.
    ''' </summary>
    Public RowMain, RowB, RowSc, RowThird, RowFourth As ArrayList   '平均出玉系
    ''' <summary>
    ''' Receives the coefficients that UpdateStats copies in, and its Calculate methods produce
    ''' RowMain, RowB, RowSc, RowThird and RowFourth.
    ''' </summary>
    Public Stats As New LifeTable

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' The form is stored before rolling, so owner is set even if RollDice throws. RollDice then
    ''' produces count + 1 values.
    ''' </summary>
    Public Sub New(ByRef form As MainForm, ByVal count As Integer)
        Try
            Me.owner = form
            Me.RollDice(count)   'データ作成
        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try
    End Sub
#End Region

#Region "ルーチン"
    ''' <summary>
    ''' ランダムデータを作成する
    ''' </summary>
    Public Sub RollDice(ByVal count As Integer)

        '追加
        Me.Dice.Clear()

        ' Both bounds are inclusive, so count = 10 adds 11 values and count = 0 still adds one.
        For i As Integer = 0 To count

            '乱数作成
            Dim roll As Integer = CInt(Int(Rnd() * 20))

            ' Int(Rnd() * 20) yields 0 to 19, each with chance 1/20. Slots 0–2 give 6 (15%), 3–4
            ' give 5, 5–6 give 4 and 7–8 give 3 (10% each), 9–13 give 2 (25%) and 14–19 give 1
            ' (30%).
            If roll < 3 Then
                Me.Dice.Add(6)

            ElseIf roll < 5 Then
                Me.Dice.Add(5)

            ElseIf roll < 7 Then
                Me.Dice.Add(4)

            ElseIf roll < 9 Then
                Me.Dice.Add(3)

            ElseIf roll < 14 Then
                Me.Dice.Add(2)

            Else
                Me.Dice.Add(1)

            End If

        Next

    End Sub

    ''' <summary>
    ''' 表示文字作成
    ''' </summary>
    Public Sub CheckRules()

        Dim value As Double

        Try

            With Me.owner
                ' Cleared so that a reason from an earlier checkpoint is not written again. Each
                ' test below overwrites it with its own result, "CONT" included.
                Me.judgeText = ""

                'まず基本の表示
                If AppSettings.GameNumber Mod 100 = 0 Then
                    ' Rows are rebuilt only here. Every later check also needs GameNumber Mod 100 =
                    ' 0, including 200 and 7000, so the rules always read rows refreshed in this
                    ' same call.
                    Call Me.UpdateStats()
                End If


                '区間Bの表示
                If AppSettings.GameNumber >= 600 And AppSettings.GameNumber Mod 100 = 0 Then

                    ' The bell hit count is read here, before ComputeRowSums may replace value.
                    ' Its difference from the stored baseline is the number of new bell hits since
                    ' that baseline was stored, and 16 or fewer lets the row test run.
                    value = AppSettings.[Shared].PayoutHits(AppSettings.[Shared].Payouts.IndexOf("B"))

                    ' Even and odd hundreds keep separate baselines, EvenBellBaseline and OddBellBaseline, so
                    ' each checkpoint is compared with the value stored two checkpoints (200
                    ' games) earlier. At 800 games, 8 Mod 2 = 0, so it reads what was stored at
                    ' 600. The baseline stored is the bell count, even where value has become the
                    ' row sum.
                    If (AppSettings.GameNumber / 100) Mod 2 = 0 Then
                        '偶数回の場合

                        If value - AppSettings.EvenBellBaseline <= 16 Then

                            '区間Bの取得
                            value = Me.ComputeRowSums()

                            'もし軽微であれば表示
                            If value < 43 Then
                                ' JudgeValue is set before StoreResult so this formatted value
                                ' reaches C1.
                                .JudgeValue = Format(value, "0.0")
                                ' This block does not check Finished, so it can store a K row even
                                ' after an earlier checkpoint stored one. StoreResult then sets
                                ' Finished, so every test below is skipped in this call.
                                Me.judgeText = "区間B"
                                Call Me.StoreResult(Me.judgeText)
                            End If

                        End If

                        '経過を格納(偶)
                        AppSettings.EvenBellBaseline = AppSettings.[Shared].PayoutHits(AppSettings.[Shared].Payouts.IndexOf("B"))

                    Else
                        '奇数の場合

                        If value - AppSettings.OddBellBaseline <= 16 Then

                            '区間Bの取得
                            value = Me.ComputeRowSums()

                            'もし軽微であれば表示
                            If value < 43 Then
                                .JudgeValue = Format(value, "0.0")
                                Me.judgeText = "区間B"
                                Call Me.StoreResult(Me.judgeText)
                            End If

                        End If

                        '経過を格納(奇)
                        AppSettings.OddBellBaseline = AppSettings.[Shared].PayoutHits(AppSettings.[Shared].Payouts.IndexOf("B"))

                    End If
                End If


                '連荘中でない場合
                If Me.Finished = False And AppSettings.GameNumber Mod 200 = 0 Then

                    ' Runs only at multiples of 200. The possible reasons are "BEL", "S+C" and
                    ' "Y7+REG", and "CONT" means no test fired.
                    Me.judgeText = Me.CheckEarlyExit()

                    If Me.judgeText <> "CONT" Then
                        '表示
                        Call Me.StoreResult(Me.judgeText)
                    End If

                End If


                '連荘中でない場合
                If Me.Finished = False And AppSettings.GameNumber Mod 100 = 0 Then

                    ' Each block re-tests Finished, so once any test stores a result, no later
                    ' test in the call runs. The order of these blocks is therefore their priority
                    ' order.
                    Me.judgeText = Me.CheckStopRules()

                    If Me.judgeText <> "CONT" Then
                        '表示
                        Call Me.StoreResult(Me.judgeText)
                    End If

                End If


                '連荘中でない場合
                If Me.Finished = False And AppSettings.Balance < -300 And AppSettings.GameNumber >= 600 And AppSettings.GameNumber Mod 100 = 0 Then

                    ' Needs 600 games or more and a Balance below −300. With And, every condition
                    ' is evaluated even when the first one is False.
                    Me.judgeText = Me.CheckStopLoss()

                    If Me.judgeText <> "CONT" Then

                        '表示
                        Call Me.StoreResult(Me.judgeText)

                    End If

                End If

                '連荘中でない場合
                If Me.Finished = False And AppSettings.Balance < -300 And AppSettings.GameNumber >= 600 And AppSettings.GameNumber Mod 100 = 0 Then

                    ' Shares the stop-loss gate, so it only gets a chance when CheckStopLoss
                    ' returned "CONT".
                    Me.judgeText = Me.CheckLowRc()

                    If Me.judgeText <> "CONT" Then

                        '表示
                        Call Me.StoreResult(Me.judgeText)

                    End If

                End If

                '連荘中でない場合出玉を満たしている場合
                If Me.Finished = False And AppSettings.GameNumber Mod 100 = 0 And AppSettings.Balance >= 400 Then

                    ' Requires a Balance of 400 or more, so this test and the two loss tests above
                    ' never both apply at one checkpoint.
                    Me.judgeText = Me.CheckWinEscape()

                    If Me.judgeText <> "CONT" Then
                        '表示
                        Call Me.StoreResult(Me.judgeText)
                    End If

                End If


                '完走の場合表示
                If Me.Finished = False And AppSettings.GameNumber = 7000 Then

                    ' The completion reason is stored only at exactly 7000 games, and only if no
                    ' reason has been stored before.
                    Me.judgeText = "完走"

                    '表示
                    Call Me.StoreResult(Me.judgeText)

                End If

            End With

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' kat格納
    ''' </summary>
    Public Sub SaveRecord(ByVal inf As String)

        Dim str As String

        Try
            'kat更新の記述
            Select Case inf

                Case "P"
                    ' "P" records GNO as GameNumber − 1 and keeps its running total in PlayerTotal.
                    ' "K" uses RivalTotal, so the two totals never mix.
                    AppSettings.PlayerTotal = AppSettings.PlayerTotal + AppSettings.Balance
                    str = "INSERT INTO KAT (PLAYER,PNO,GNO,COIN,TCOIN,CONF,REASON,PARAM,C1) VALUES "
                    ' Numbers go in unquoted through CStr, and Confidence is concatenated as it
                    ' is. Only the reason text is quoted, with its single quotes doubled.
                    str = str & "('P'" & "," & CStr(AppSettings.RoundNumber) & "," & CStr(AppSettings.GameNumber - 1) & "," & CStr(AppSettings.Balance) & "," & CStr(AppSettings.PlayerTotal) & "," & AppSettings.[Shared].Confidence & _
                                ",'" & Replace(Me.judgeText, "'", "''") & "'" & ",0,'" & "0" & "')"

                Case "K"

                    ' K rows are built, and RivalTotal is updated, only when LicenseCode is 114.
                    If Me.owner.LicenseCode = 114 Then
                        AppSettings.RivalTotal = AppSettings.RivalTotal + AppSettings.Balance
                        str = "INSERT INTO KAT (PLAYER,PNO,GNO,COIN,TCOIN,CONF,REASON,PARAM,C1) VALUES "
                        ' GNO is the current GameNumber, PARAM is TrialNumber, and C1 is
                        ' JudgeValue, which StoreResult may already have replaced with "N/A".
                        str = str & "('K'" & "," & CStr(AppSettings.RoundNumber) & "," & CStr(AppSettings.GameNumber) & "," & CStr(AppSettings.Balance) & "," & CStr(AppSettings.RivalTotal) & "," & AppSettings.[Shared].Confidence & _
                        ",'" & Replace(Me.judgeText, "'", "''") & "'" & "," & CStr(AppSettings.TrialNumber) & ",'" & Replace(Me.owner.JudgeValue, "'", "''") & "')"

                    End If

            End Select

            'kat書き込み
            If AppSettings.WriteToLogger = True Then
                ' WriteToLogger sends each statement to exactly one of the two receivers.
                Me.owner.Logger.ExecuteCommand(str)
            Else
                Me.owner.Database.ExecuteUpdate(str)
            End If

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try


    End Sub

    ''' <summary>
    ''' 統計値を格納する
    ''' </summary>
    Public Function UpdateStats() As String


        Try


            ' Coefficient11 takes the game count, and Coefficients 1–7 take the R7, B7, Y7 and REG
            ' bonus hits and the B, S and C payout hits. Each is found by IndexOf on the shared
            ' name lists.
            With Me.owner
                'まず各項目を入れる
                Me.Stats.Coefficient11 = AppSettings.GameNumber

                '各数値を格納－－－
                Me.Stats.Coefficient1 = AppSettings.[Shared].BonusHits(AppSettings.[Shared].Bonuses.IndexOf("R7"))
                Me.Stats.Coefficient2 = AppSettings.[Shared].BonusHits(AppSettings.[Shared].Bonuses.IndexOf("B7"))
                Me.Stats.Coefficient3 = AppSettings.[Shared].BonusHits(AppSettings.[Shared].Bonuses.IndexOf("Y7"))
                Me.Stats.Coefficient4 = AppSettings.[Shared].BonusHits(AppSettings.[Shared].Bonuses.IndexOf("REG"))
                Me.Stats.Coefficient5 = AppSettings.[Shared].PayoutHits(AppSettings.[Shared].Payouts.IndexOf("B"))
                Me.Stats.Coefficient6 = AppSettings.[Shared].PayoutHits(AppSettings.[Shared].Payouts.IndexOf("S"))
                Me.Stats.Coefficient7 = AppSettings.[Shared].PayoutHits(AppSettings.[Shared].Payouts.IndexOf("C"))
                ''－－－

                'リスト各種作成－－－
                Me.RowMain = Me.Stats.CalculateWeightsBonus()
                ' RowB is computed from the B hits alone, and RowSc from the S and C hits added
                ' together, both against the current game count.
                Me.RowB = Me.Stats.CalculatePercentages("B", AppSettings.GameNumber, CInt(Me.Stats.Coefficient5))
                Me.RowSc = Me.Stats.CalculatePercentages("SC", AppSettings.GameNumber, CInt(Me.Stats.Coefficient6 + Me.Stats.Coefficient7))
                ''終了－－－


                '合成変数に格納－－－
                Me.Stats.Coefficient12 = AppSettings.BonusGameNumber  '参照G数
                ' Coefficients 8 and 9 take the S and C hits counted in bonus play, looked up
                ' through the positions of "S" and "C" in Payouts. They are set together with
                ' Coefficient12 before CalculateWeightsFirst runs.
                Me.Stats.Coefficient8 = AppSettings.[Shared].BonusPayoutHits(AppSettings.[Shared].Payouts.IndexOf("S"))
                Me.Stats.Coefficient9 = AppSettings.[Shared].BonusPayoutHits(AppSettings.[Shared].Payouts.IndexOf("C"))

                Me.RowThird = Me.Stats.CalculateWeightsFirst()

                ' REG hits × 50 gives Coefficient13, so 6 REG hits give 300. It and
                ' ChanceMissCount are in place before CalculateWeightsSecond builds RowFourth.
                Me.Stats.Coefficient13 = AppSettings.[Shared].BonusHits(AppSettings.[Shared].Bonuses.IndexOf("REG")) * 50 '参照REG出玉
                Me.Stats.Coefficient10 = AppSettings.ChanceMissCount
                Me.RowFourth = Me.Stats.CalculateWeightsSecond()


            End With

            '残り作成
            UpdateStats = ""

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try

    End Function


    ''' <summary>
    ''' 表示条件は満たしているか
    ''' </summary>
    ''' <remarks>
    ''' Bは行けてる,S+Cは高めだが行けそう。Y7+REGは期待できるまで満たしている</remarks>
    Public Function CheckEarlyExit() As String

        Dim limit As Double

        Try

            With Me.owner

                'まずBから

                If AppSettings.GameNumber >= 300 Then

                    ' The B limit is a straight line in the game count. At 1000 games it is 0.1273
                    ' × 1000 − 13.658 = 113.642, so 107.96 hits or fewer (95%) pass.
                    limit = 0.1273 * AppSettings.GameNumber - 13.658

                    ' Fires only when no row shows concentration. The first reason found is
                    ' returned, so B takes priority over S+C, and S+C over Y7+REG.
                    If AppSettings.[Shared].PayoutHits(AppSettings.[Shared].Payouts.IndexOf("B")) <= limit * 0.95 Then

                        If Me.CountAboveThreshold() = 0 Then
                            Return "BEL"
                        End If
                    End If
                End If

                'S+C

                If AppSettings.GameNumber >= 400 Then

                    ' At 1000 games the limit is 17 − 5.6677 = 11.3323, so S plus C hits of 10.77
                    ' or fewer (95%) qualify.
                    limit = 0.017 * AppSettings.GameNumber - 5.6677

                    If AppSettings.[Shared].PayoutHits(AppSettings.[Shared].Payouts.IndexOf("S")) + AppSettings.[Shared].PayoutHits(AppSettings.[Shared].Payouts.IndexOf("C")) <= limit * 0.95 Then

                        If Me.CountAboveThreshold() = 0 Then
                            Return "S+C"
                        End If
                    End If
                End If

                'Y7+REGの場合
                If AppSettings.GameNumber >= 1000 Then

                    ' At 1000 games the limit is 2.4 − 2.8513 = −0.4513, so a count of zero or
                    ' more cannot pass. At 2000 games it is 1.9487, so a Y7 plus REG count of 1 or
                    ' fewer qualifies.
                    limit = 0.0024 * AppSettings.GameNumber - 2.8513

                    If AppSettings.[Shared].BonusHits(AppSettings.[Shared].Bonuses.IndexOf("Y7")) + AppSettings.[Shared].BonusHits(AppSettings.[Shared].Bonuses.IndexOf("REG")) <= limit * 1 Then

                        If Me.CountAboveThreshold() = 0 Then
                            Return "Y7+REG"
                        End If
                    End If
                End If

            End With

            '残り作成
            Return "CONT"

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try

    End Function


    ''' <summary>
    ''' 基本表示文字を格納
    ''' </summary>
    Private Sub StoreResult(ByVal inf As String)

        Try

            '先ず非の記載があれば除去
            If InStr(Me.owner.JudgeValue.ToString, "非") > 0 Then

                ' JudgeValue is written into C1, so any text containing "非" is stored as
                ' "N/A".
                Me.owner.JudgeValue = "N/A"
            End If

            'kat格納
            Call Me.SaveRecord("K")
            ' Set after the write, and also when SaveRecord has caught an error, because
            ' SaveRecord reports through ShowError and does not rethrow.
            Me.Finished = True

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' プラス判定
    ''' </summary>
    ''' <remarks>
    ''' 返却があればそれを返す
    ''' </remarks>
    Public Function CheckStopRules() As String

        Dim result As String

        Try


            'Bの判定
            result = Me.CheckLowMean()

            ' The B test has priority, and the S+C test runs only when the B test returned "CONT".
            If result <> "CONT" Then
                '表示
                Return result
            End If


            'S+Cの判定
            result = Me.CheckLowMeanSecond()

            If result <> "CONT" Then
                '表示
                Return result
            End If


            'それ以外
            Return "CONT"


        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try

    End Function

    ''' <summary>
    ''' loosB判定
    ''' </summary>
    Public Function CheckLowMean() As String

        Dim average As Double

        Try

            '初期平均値
            average = Me.SumFilteredRowsB()


            ' The two boosts stack. At 600 games or fewer the subtotal is multiplied by 1.07 ×
            ' 1.07 = 1.1449, from 601 to 1000 games by 1.07, and beyond 1000 games it is left as
            ' it is.
            If AppSettings.GameNumber <= 600 Then
                average = average * 1.07
            End If

            If AppSettings.GameNumber <= 1000 Then
                average = average * 1.07
            End If

            'まず区間Bの平均が下まわっているか判定
            If average < Me.owner.ConfigP1Rows(CInt(AppSettings.GameNumber / 100)) Then

                '集中不足なら低平均
                If Me.CountAboveThreshold() = 0 Then
                    ' Reported only when the boosted subtotal is below ConfigP1Rows at index
                    ' GameNumber / 100 (index 8 at 800 games) and no row shows concentration.
                    Return "低平均"
                End If
            End If

            Return "CONT"

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try

    End Function

    ''' <summary>
    ''' loosSC判定
    ''' </summary>
    Public Function CheckLowMeanSecond() As String

        Dim average As Double

        Try

            '400ゲームに満たない場合無条件OK
            If AppSettings.GameNumber <= 400 Then
                ' Up to 400 games this test never fires.
                Return "CONT"
            End If

            '初期平均値を取得
            average = Me.SumFilteredAllRows()

            '600ゲームに満たない場合少し上げる
            If AppSettings.GameNumber <= 600 Then
                ' Stacked as in CheckLowMean but with a smaller factor: ×1.0404 at 600 games or
                ' fewer, and ×1.02 from 601 to 1000.
                average = average * 1.02
            End If

            '1000ゲームに満たない場合少し上げる
            If AppSettings.GameNumber <= 1000 Then
                average = average * 1.02
            End If

            'まずS+Cの平均が下回ってないか判定
            If average < Me.owner.ConfigP2Rows(CInt(AppSettings.GameNumber / 100)) Then

                '　上記が偽で、集中不足ならマイナス
                If Me.CountAboveThreshold() < 2 Then
                    ' Looser than CheckLowMean: one concentrated row is tolerated, and the
                    ' subtotal averages all five rows rather than RowB and RowSc alone.
                    Return "低平均"
                End If
            End If

            Return "CONT"

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try

    End Function

    ''' <summary>
    ''' 集中不足判定
    ''' </summary>
    Public Function CountAboveThreshold() As Integer

        Dim count As Integer
        ' The threshold used is 33.3 × 1.03 = 34.299. Each list whose entries 4 and 5 together
        ' exceed it adds one, so the result is 0 to 5. On an exception this returns 5, so no
        ' caller takes a failed count for a lack of concentration.
        Dim threshold As Double = 33.3


        Try

            '今だけ基準%を％上げる
            threshold = threshold * 1.03

            'カウント初期化
            count = 0


            '各平均%を満たしているか判定
            If Me.RowMain(4) + Me.RowMain(5) > threshold Then
                count += 1
            End If

            If Me.RowB(4) + Me.RowB(5) > threshold Then
                count += 1
            End If

            If Me.RowSc(4) + Me.RowSc(5) > threshold Then
                count += 1
            End If

            If Me.RowThird(4) + Me.RowThird(5) > threshold Then
                count += 1
            End If

            If Me.RowFourth(4) + Me.RowFourth(5) > threshold Then
                count += 1
            End If


            '返却
            Return count

        Catch ex As Exception
            Call Me.ShowError(ex)
            Return 5
        End Try

    End Function

    ''' <summary>
    ''' 余裕拡大中判定
    ''' </summary>
    Public Function ComputeRowSums() As Double

        ' Slot 0 is unused. Slot k holds the mean of position k − 1 across RowMain, RowSc,
        ' RowThird and RowFourth; RowB is left out.
        Dim sums() As Double = New Double(6) {}
        Dim total As Double

        Try

            '各一数の算出
            For i As Double = 0 To 5

                sums(CInt(i + 1)) = sums(CInt(i + 1)) + ((Me.RowMain(CInt(i)) + Me.RowSc(CInt(i)) + Me.RowThird(CInt(i)) + Me.RowFourth(CInt(i))) / 4)

            Next

            '合計値の算出
            For i As Double = 4 To 6

                ' Adds slots 4 to 6, which are row positions 3, 4 and 5. If every row holds 12 at
                ' those positions the result is 36, under the 43 that CheckRules uses.
                total += sums(CInt(i))

            Next


            ComputeRowSums = total

            Exit Function


        Catch ex As Exception
            ' On an error the function returns 0, which is below 43, so the B-section test in
            ' CheckRules then stores a result.
            Call Me.ShowError(ex)
        End Try

    End Function

    ''' <summary>
    ''' 損切り判定
    ''' </summary>
    Private Function CheckStopLoss() As String

        Dim expected As Double

        Try

            '初期回数に満たない場合初期ステージ
            If AppSettings.GameNumber <= 200 Then
                Return "CONT"
            End If

            '予定値の算出(*1.45)
            expected = -0.00000001 * (AppSettings.GameNumber ^ 3) + 0.0001 * (AppSettings.GameNumber ^ 2) - 0.5615 * AppSettings.GameNumber + 4.3414
            ' At 1000 games the cubic gives −10 + 100 − 561.5 + 4.3414 = −467.1586, and × 1.45 =
            ' −677.38. Balance must fall below that, and the B subtotal below 37, for the stop.
            expected = expected * 1.45

            '余裕拡大中判定
            If AppSettings.Balance < expected Then

                ' Balance falling under the curve is not enough on its own: the RowB and RowSc
                ' subtotal must also be below 37.
                If Me.SumFilteredRowsB() < 37 Then
                    Return "損切り"
                End If
            End If

            Return "CONT"

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try

    End Function

    ''' <summary>
    ''' RC低下判定
    ''' </summary>
    Private Function CheckLowRc() As String

        ' Coefficient4 is the REG hit count and Coefficient10 is ChanceMissCount, both set by
        ' UpdateStats. For example, 6 REG hits with 8 misses give 300 / 8 = 37.5, which is above
        ' 35, and "RC低" then follows if the all-row subtotal is below 47.
        Try


            'RC低判定
            If Me.Stats.Coefficient4 >= 5 And Me.Stats.Coefficient4 * 50 / Me.Stats.Coefficient10 > 35 Then

                '傾向
                If Me.SumFilteredAllRows() < 47 Then
                    Return "RC低"
                End If

            End If

            Return "CONT"

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try

    End Function

    ''' <summary>
    ''' 勝逃判定
    ''' </summary>
    Public Function CheckWinEscape() As String

        Dim average As Double
        Dim current As Double
        Dim expected As Double

        Try

            '800ゲームに満たない場合初期ステージ
            If AppSettings.GameNumber <= 800 Then
                ' Up to 800 games there is no win escape, and CheckRules also requires a Balance
                ' of 400 or more.
                Return "CONT"
            End If

            '初期平均値
            average = Me.owner.ConfigP2Rows(CInt(AppSettings.GameNumber / 100))

            '現在傾き
            current = Me.SumFilteredAllRows()

            '予定傾き(仮)
            expected = -0.00000000001 * (AppSettings.GameNumber ^ 3) + 0.0000002 * (AppSettings.GameNumber ^ 2) - 0.0025 * AppSettings.GameNumber + 49.971

            '判定(今回は小数点以下が1.2を超える平均下回り)
            If expected * 1.2 < Me.SumRowB() Then

                ' At 1000 games the cubic gives −0.01 + 0.2 − 2.5 + 49.971 = 47.661. SumRowB must
                ' then exceed 57.1932 while the all-row subtotal stays below ConfigP2Rows at index
                ' 10.
                If current < average Then
                    Return "勝逃げ"
                End If
            End If

            Return "CONT"

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try

    End Function


    ''' <summary>
    ''' 余裕拡大中用データ格納
    ''' </summary>
    Public Function SumFilteredRowsExceptMain() As Double

        Dim count As Integer
        Dim index As Integer

        Dim sums() As Double = New Double(6) {}
        Dim subtotal As Double
        Dim total As Double

        Try

            index = 0


            ' Walks positions 0 to 5 of RowB, RowSc, RowThird and RowFourth. At each position it
            ' averages only the entries that IsValid accepts, so text holding "非" is left out of
            ' both the sum and the divisor.
            Do

                subtotal = 0
                count = 0

                If Me.IsValid(Me.RowB(index)) = True Then
                    subtotal += Me.RowB(index)
                    count += 1

                End If

                If Me.IsValid(Me.RowSc(index)) = True Then
                    subtotal += Me.RowSc(index)
                    count += 1

                End If

                If Me.IsValid(Me.RowThird(index)) = True Then
                    subtotal += Me.RowThird(index)
                    count += 1

                End If

                If Me.IsValid(Me.RowFourth(index)) = True Then
                    subtotal += Me.RowFourth(index)
                    count += 1

                End If

                '追加
                sums(index + 1) = sums(index + 1) + (subtotal / count)

                index += 1
            Loop Until index = 6


            ' Keeps slots 4 to 6, which are positions 3 to 5. If at position 3 RowB holds 10,
            ' RowSc holds 20 and the other two are invalid, slot 4 gets 15. If no entry at a
            ' position is valid, 0 / 0 gives NaN and the total becomes NaN.
            For i As Integer = 4 To 6

                total += sums(i)

            Next

            Return total

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try

    End Function
    ''' <summary>
    ''' 小計判定用
    ''' </summary>
    Public Function SumFilteredRowsB() As Double

        Dim count As Integer
        Dim index As Integer

        Dim sums() As Double = New Double(6) {}
        Dim subtotal As Double
        Dim total As Double

        Try

            index = 0


            ' Same scheme, restricted to RowB and RowSc. CheckLowMean and CheckStopLoss compare
            ' its total with their thresholds.
            Do

                subtotal = 0
                count = 0

                If Me.IsValid(Me.RowB(index)) = True Then
                    subtotal += Me.RowB(index)
                    count += 1

                End If

                If Me.IsValid(Me.RowSc(index)) = True Then
                    subtotal += Me.RowSc(index)
                    count += 1

                End If


                '追加
                sums(index + 1) = sums(index + 1) + (subtotal / count)

                index += 1
            Loop Until index = 6


            For i As Integer = 4 To 6

                total += sums(i)

            Next

            Return total

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try

    End Function

    ''' <summary>
    ''' 中間判定用平均値格納　→サブで小計格納
    ''' </summary>
    Public Function SumFilteredAllRows() As Double


        Dim count As Integer
        Dim index As Integer

        Dim sums() As Double = New Double(6) {}
        Dim subtotal As Double
        Dim total As Double

        Try

            index = 0


            ' Same scheme over all five rows, used by CheckLowMeanSecond, CheckLowRc and
            ' CheckWinEscape.
            Do

                subtotal = 0
                count = 0

                If Me.IsValid(Me.RowMain(index)) = True Then
                    subtotal += Me.RowMain(index)
                    count += 1

                End If

                If Me.IsValid(Me.RowB(index)) = True Then
                    subtotal += Me.RowB(index)
                    count += 1

                End If

                If Me.IsValid(Me.RowSc(index)) = True Then
                    subtotal += Me.RowSc(index)
                    count += 1

                End If

                If Me.IsValid(Me.RowThird(index)) = True Then
                    subtotal += Me.RowThird(index)
                    count += 1

                End If

                If Me.IsValid(Me.RowFourth(index)) = True Then
                    subtotal += Me.RowFourth(index)
                    count += 1

                End If


                '追加
                sums(index + 1) = sums(index + 1) + (subtotal / count)

                index += 1
            Loop Until index = 6


            For i As Integer = 4 To 6

                total += sums(i)

            Next

            Return total

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try

    End Function

    ''' <summary>
    ''' 中間小計用平均値格納
    ''' </summary>
    Public Function SumRowB() As Double

        Dim sums() As Double = New Double(6) {}
        Dim total As Double

        Try

            '各一数の算出
            For i As Integer = 0 To 5

                ' Takes RowB positions 3 to 5 as they stand, with no IsValid filter and no
                ' averaging, so the result is their plain sum.
                sums(i + 1) = sums(i + 1) + (Me.RowB(i))

            Next

            '合計値の算出
            For i As Integer = 4 To 6

                total += sums(i)

            Next

            Return total

        Catch ex As Exception
            Call Me.ShowError(ex)
        End Try

    End Function

#End Region
    ''' <summary>
    ''' Every routine routes its exceptions here. Functions then return their default value: Nothing
    ''' for String, 0 for numbers, but 5 from CountAboveThreshold.
    ''' </summary>
    Private Sub ShowError(ByVal ex As Exception)

        ' ShowErrorDetails chooses between the full exception text and a generic retry message.
        ' Both boxes are modal, so the routine waits for the user.
        If AppSettings.ShowErrorDetails = True Then
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, "エラー")
        Else
            MsgBox("エラーが発生しました。" & vbCrLf & "お手数ですがやり直してください。", MsgBoxStyle.Exclamation, "エラー")
        End If


    End Sub

    Private Function IsValid(ByVal value As Object) As Boolean

        ' Entries containing "非" count as missing in the averaging helpers. A Nothing value throws
        ' here, because ToString is called on it.
        If InStr(value.ToString, "非") > 0 Then
            Return False
        End If

        Return True

    End Function

End Class

Public Class SoundPlayer
    ''' <summary>
    ''' Binds PlaySound from winmm.dll with the Auto character set. It takes a sound name, a module
    ''' handle (passed as 0) and flags.
    ''' </summary>
    Declare Auto Function PlaySound Lib "winmm.dll" Alias _
      "PlaySound" (ByVal p0 As String, ByVal p1 As Integer, ByVal _
      p2 As Integer) As Integer

    Public Const FlagNone As Integer = 0
    Public Const FlagAsync As Integer = 1
    Public Const FlagNoDefault As Integer = 131072
    Public Const FlagFileSync As Integer = 262148

    ''' <summary>
    ''' Each value selects one file from the Windows Media folder in PlayRepeated.
    ''' </summary>
    Enum SoundKind
        Notify = 1
        XpExclamation = 2
        XpInformation = 3
        Ding = 4
    End Enum

    Public Sub PlayRepeated(ByVal kind As SoundKind, ByVal count As Integer)

        Dim path As String

        'アラーム音１
        path = Environ("windir") & "\\Media\\"
        ' A kind outside these four cases leaves path as the folder alone.
        Select Case kind
            Case SoundKind.Notify
                path = path & "Notify.wav"
            Case SoundKind.XpExclamation
                path = path & "Windows XP Exclamation.wav"
            Case SoundKind.XpInformation
                path = path & "windows xp information bar.wav"
            Case SoundKind.Ding
                path = path & "ding.wav"
        End Select


        ' A count of zero or less plays nothing. Otherwise the calling thread is blocked for about
        ' count seconds.
        For i As Integer = 0 To count - 1

            ' The flag sum includes 1, which makes PlaySound return at once, so the Sleep below is
            ' what spaces the repeats one second apart.
            PlaySound(path, 0, FlagNoDefault + FlagAsync)

            System.Threading.Thread.Sleep(1000)

        Next

    End Sub

End Class
