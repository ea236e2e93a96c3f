' Runs the slot simulation and the trial game behind this form. Load-time setup draws a
' per-session seed and loads the level choices and configuration rows. The simulate button calls
' AdvanceGame and then PlaySpins, while starting a trial round picks a random level and calls
' AdvanceGame. PlaySpins charges each spin, asks AppSettings.[Shared].DrawEntry for a role, bonus
' and payout, hands any bonus to RunBonusSequence, and moves the shared Mode between "N", "B",
' "BS" and "RC". State passes through shared AppSettings counters (GameNumber, Balance,
' BonusGameNumber, ChanceMissCount) and through form fields such as _logBuffer, _chartData and
' _gameMode, which RefreshDisplay and SaveLogAndOpen read back.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "変数"
    ''' <summary>
    ''' Level choices "6" down to "1", bound as ComboBox1's data source in HandleFormLoad;
    ''' RunSimulation reads the selected string back through CInt, so the entries must stay numeric.
    ''' </summary>
    Private _levelChoices As ArrayList
    ''' <summary>
    ''' Spin log shared by PlaySpins and RunBonusSequence; PlaySpins empties it at the start of each
    ''' call, so SaveLogAndOpen writes only the games of the most recent PlaySpins call.
    ''' </summary>
    Private _logBuffer As System.Text.StringBuilder
    ''' <summary>
    ''' Win32 MoveWindow, used by SaveLogAndOpen to place and size the Notepad window; a nonzero
    ''' bRepaint asks the window to repaint after the move.
    ''' </summary>
    Private Declare Function MoveWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Integer) As Integer

    '確率計算用

    Public ConfigP1Rows As ArrayList
    ''' <summary>
    ''' Filled once in HandleFormLoad, like ConfigP1Rows, with the values of a single column ordered
    ''' by GNO, so list position follows GNO order.
    ''' </summary>
    Public ConfigP2Rows As ArrayList

    '設定変更用のクラスの変数

    '実行の内部処理用
#End Region

#Region "初期処理"
    '初期処理
    Private Sub HandleFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The agreement dialog is modal, so AppSettings.Agreed is read only after the user has
        ' closed it.
        Dim dialog As New AgreementForm
        Dim sql As String
        Try
            dialog.StartPosition = FormStartPosition.CenterScreen
            dialog.ShowDialog(Me)
            ' BeginInvoke only queues the close, so the remaining steps of this handler still run
            ' before the form goes away.
            If AppSettings.Agreed = False Then
                ' Posted, as Mono fails on closing a form with a menu inside its Load.
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            End If
            Call CheckLicense()
            Logger.BuildConnectionString("SILK", "SLOT")
            If (AppSettings.ShowErrorDetails) Then
                ' With ShowErrorDetails on, the generator is put on a fixed sequence, but the
                ' timer-based Randomize() below reseeds it, so only draws made in between come
                ' from that sequence.
                Call Rnd(-1)
                Call Randomize(123)
            End If
            AppSettings.[Shared].ParseSpecFile(".\data\eva.dat")
            Call Randomize()
            ' A per-session base seed from 0 to 10000; PlaySpins adds RoundNumber to it when it
            ' reseeds at game 1.
            AppSettings.SeedBase = CInt(Rnd() * 10000)
            ' Listed from highest to lowest, so the bound ComboBox starts on "6".
            _levelChoices.Add("6")
            _levelChoices.Add("5")
            _levelChoices.Add("4")
            _levelChoices.Add("3")
            _levelChoices.Add("2")
            _levelChoices.Add("1")
            Me.ComboBox1.DataSource = _levelChoices
            sql = "SELECT P1 FROM CONF5_P1_95P ORDER BY GNO"
            ConfigP1Rows = Database.QueryRows(sql)
            sql = "SELECT P2 FROM CONF5_P2_95P ORDER BY GNO"
            ConfigP2Rows = Database.QueryRows(sql)
            ' Default game count; RunSimulation derives both GameLimit and _gameStep from this
            ' text.
            Me.TextBox1.Text = 8000
            ' Captured before any handler recolors the buttons, so HandleStartGame and
            ' HandleClearHistory can restore the original back color.
            _defaultColor = Me.Button1.BackColor
            AppSettings.RoundNumber = 0
            Call LoadGameGrid()
            Call LoadPlayerHistory()
            Call LoadRivalHistory()
            ' LoopButton is shown only in the same mode that fixes the random sequence above.
            Me.LoopButton.Visible = AppSettings.ShowErrorDetails
            Me.Location = New Point(0, 0)
            Me.Refresh()
        Catch ex As Exception
            Call ShowError(ex)
        End Try
    End Sub
#End Region

#Region "ボタン制御"

    ''' <summary>
    ''' Clears IsSeeded before each run and shows the wait cursor for the whole synchronous
    ''' simulation; RunSimulation catches its own errors, so it returns and the cursor is reset even
    ''' when a run fails.
    ''' </summary>
    Private Sub HandleSimulateClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ex As Exception
        Try
            Cursor.Current = Cursors.WaitCursor
            AppSettings.[Shared].IsSeeded = False
            Call RunSimulation()
            Cursor.Current = Cursors.Default
        Catch ex
            Call ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs one full simulation from the form inputs: AdvanceGame is set up with the chosen level,
    ''' then PlaySpins plays GameLimit games counted from the current AppSettings.GameNumber, and
    ''' the log is saved only when the checkbox is on.
    ''' </summary>
    Private Sub RunSimulation()
        Dim ex As Exception
        Dim pcnt As Integer
        Try

            'ゲーム数が未入力なら終了
            If IsNumeric(TextBox1.Text) = False Then
                ' A non-numeric count returns silently, leaving every counter and mode unchanged.
                Exit Sub
            End If

            _gameMode = "SIM"
            pcnt = CInt(Me.ComboBox1.SelectedValue)
            AppSettings.GameLimit = CInt(Me.TextBox1.Text)
            ' _gameStep is 10 to the power of the digit count minus one: "8000" gives 1000 and
            ' "80000" gives 10000, which RefreshDisplay uses to space its updates.
            _gameStep = CInt(10 ^ (Me.TextBox1.Text.Length - 1))
            AppSettings.KeepReelLog = Me.EnableCheckBox.Checked
            Call AdvanceGame(pcnt)
            Call PlaySpins(1, AppSettings.GameLimit)
            If AppSettings.KeepReelLog Then
                Call SaveLogAndOpen()
            End If
            ' Beep marks the end of the run, after any log window has been opened.
            Call Beep()
        Catch ex
            Call ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a trial round ("TR"): reads the latest round and its total from GAME, fixes the limit
    ''' at 8000 games and 100 coins, draws a random level, and re-enables the six buttons unless
    ''' AdvanceGame set _guessMade.
    ''' </summary>
    Private Sub HandleStartGame(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextGameButton.Click
        Try

            _gameMode = "TR"
            _guessMade = False
            AppSettings.[Shared].IsSeeded = False
            Me.NextGameButton.Enabled = False
            Me.TrainerBet100Button.Enabled = True
            Me.TrainerBet500Button.Enabled = True
            Me.TrainerBet1000Button.Enabled = True
            Me.ContactGroupBox.Visible = False
            Dim sql As String
            sql = "SELECT MAX(PNO) FROM GAME "
            ' RoundNumber becomes the highest PNO in GAME, and _savedTotal the TOTAL stored on
            ' that row.
            AppSettings.RoundNumber = Database.QueryScalar(sql)
            sql = "SELECT TOTAL FROM GAME WHERE PNO=" & AppSettings.RoundNumber
            _savedTotal = Database.QueryScalar(sql)
            AppSettings.GameLimit = 8000
            _coinsLeft = 100
            Me.SearchTextBox.Text = _coinsLeft
            ' Rnd() * 30 rounded by CInt gives 0 to 30, and 0 and 30 have only half the width of
            ' the others. Levels 6 and 5 each take 3 values and level 1 takes 10, so high levels
            ' are rare.
            Select Case CInt(Rnd() * 30)
                ' Worked shares: levels 6 and 5 each get 3/30 (10%), level 4 gets 3.5/30 (about
                ' 11.7%), level 3 gets 5/30, level 2 gets 6/30 (20%) and level 1 gets 9.5/30
                ' (about 31.7%); together the cases cover all 31 possible results.
                Case 1, 2, 3
                    AppSettings.[Shared].Confidence = 6
                Case 4, 5, 6
                    AppSettings.[Shared].Confidence = 5
                Case 0, 7, 8, 9
                    AppSettings.[Shared].Confidence = 4
                Case 10, 11, 12, 13, 14
                    AppSettings.[Shared].Confidence = 3
                Case 15, 16, 17, 18, 19, 20
                    AppSettings.[Shared].Confidence = 2
                Case 21, 22, 23, 24, 25, 26, 27, 28, 29, 30
                    AppSettings.[Shared].Confidence = 1
            End Select
            ' AdvanceGame receives the drawn level, just as RunSimulation passes the level chosen
            ' in the combo box.
            Call AdvanceGame(CInt(AppSettings.[Shared].Confidence))
            ' _guessMade was cleared above, so the buttons are re-enabled only if AdvanceGame left
            ' it False.
            If _guessMade = False Then
                Me.ApplyButton.BackColor = _defaultColor
                Me.ClearButton.BackColor = _defaultColor
                Me.PrintButton.BackColor = _defaultColor
                Me.ExportButton.BackColor = _defaultColor
                Me.ImportButton.BackColor = _defaultColor
                Me.HelpButton.BackColor = _defaultColor
                Me.ApplyButton.Enabled = True
                Me.ClearButton.Enabled = True
                Me.PrintButton.Enabled = True
                Me.ExportButton.Enabled = True
                Me.ImportButton.Enabled = True
                Me.HelpButton.Enabled = True
            End If
            ' The grid is reloaded and _chartData zeroed, so the chart values PlaySpins writes for
            ' this round do not mix with earlier ones.
            LoadGameGrid()
            System.Array.Clear(_chartData, 0, _chartData.Length)
            Me.Refresh()
        Catch ex As Exception
            Call ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After a Yes, removes every GAME row with PNO above 0 and resets RoundNumber, Balance and
    ''' _savedTotal to 0; the six buttons end disabled and in their default color, the reverse of
    ''' HandleStartGame. A No leaves everything untouched.
    ''' </summary>
    Private Sub HandleClearHistory(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrainerResetButton.Click
        Dim ex As Exception
        Try
            Dim answer As MsgBoxResult
            answer = MsgBox("ゲームの履歴を消去しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "履歴削除")
            If answer = MsgBoxResult.Yes Then
                AppSettings.RoundNumber = 0
                AppSettings.Balance = 0
                _savedTotal = 0
                Dim sql As String
                ' Rows with PNO 0 or below are kept.
                sql = "DELETE FROM GAME WHERE PNO>0"
                Database.ExecuteUpdate(sql)
                ' RefreshDisplay runs with the counters already reset, and then the grid reloads
                ' from the emptied table.
                RefreshDisplay()
                LoadGameGrid()
                ' HandleStartGame shows the coins left in SearchTextBox, so it is set back to "0"
                ' here.
                Me.SearchTextBox.Text = "0"
                Me.SummaryTextBox.Text = "0.0"
                Me.ApplyButton.BackColor = _defaultColor
                Me.ClearButton.BackColor = _defaultColor
                Me.PrintButton.BackColor = _defaultColor
                Me.ExportButton.BackColor = _defaultColor
                Me.ImportButton.BackColor = _defaultColor
                Me.HelpButton.BackColor = _defaultColor
                Me.ApplyButton.Enabled = False
                Me.ClearButton.Enabled = False
                Me.PrintButton.Enabled = False
                Me.ExportButton.Enabled = False
                Me.ImportButton.Enabled = False
                Me.HelpButton.Enabled = False
            End If
        Catch ex
            Call ShowError(ex)
        End Try
    End Sub
#End Region

#Region "内部処理"

    ''' <summary>
    ''' Plays games from the current AppSettings.GameNumber, gameCount of them, using GameNumber
    ''' itself as the loop counter. Each game costs 3 coins, draws a result, adds the payout, runs
    ''' any bonus, records a chart point and may refresh the display every 100 games. Errors go to
    ''' ShowError and end the run at the failing game.
    ''' </summary>
    Private Sub PlaySpins(ByVal startGame As Integer, ByVal gameCount As Integer)
        Dim bonus As String
        Dim lastGame As Integer
        Dim role As String
        Dim payout As Integer
        Try
            ' Continuing calls, where GameNumber is above 1, keep drawing from the current
            ' sequence instead of reseeding.
            If AppSettings.GameNumber = 1 Then
                Call Rnd(-1)
                ' Only at game 1: calling Rnd(-1) before Randomize with a number gives a
                ' repeatable sequence. The seed is SeedBase + RoundNumber, so the same game number
                ' replays the same spins within this session.
                Call Randomize(AppSettings.SeedBase + AppSettings.RoundNumber)
                If _gameMode = "KA" Then
                    ' In "KA" mode FillRandomValues runs right after the reseed, and only at game
                    ' 1.
                    AppSettings.[Shared].FillRandomValues()
                End If
            End If
            ' Example: GameNumber 1 and gameCount 8000 give lastGame 8000; in "KA" mode lastGame
            ' is also capped at 8000.
            lastGame = AppSettings.GameNumber + gameCount - 1
            If _gameMode = "KA" And lastGame > 8000 Then
                lastGame = 8000
            End If
            ' Remove(0, Length) empties the builder in place, so every call starts its log fresh.
            _logBuffer.Remove(0, _logBuffer.Length)
            If AppSettings.KeepReelLog Then
                _logBuffer.Append("---- START ----" & vbCrLf)
            End If
            ' The loop variable is the shared counter GameNumber itself. After the loop it holds
            ' lastGame + 1, or the current game after an early exit, and the next call and
            ' RefreshDisplay read it from there.
            For AppSettings.GameNumber = AppSettings.GameNumber To lastGame
                ' Trial modes stop at game GameLimit + 1. Exit Sub also skips the closing log
                ' line.
                If (_gameMode = "TR" Or _gameMode = "KA") And AppSettings.GameNumber = AppSettings.GameLimit + 1 Then
                    MsgBox(CStr(AppSettings.GameLimit) & "Gまでです。", MsgBoxStyle.Information, "GameEnd")
                    Exit Sub
                End If
                If AppSettings.[Shared].CurrentMode = "RC" Then
                    ' _chanceGameTotal counts every "RC" spin and is not reset here;
                    ' RefreshDisplay divides it by ChanceMissCount.
                    _chanceGameTotal = _chanceGameTotal + 1
                    _chanceSpinCount = _chanceSpinCount + 1
                    ' _chanceSpinCount is reset to 0 at every bonus. The 51st spin counted while
                    ' CurrentMode is "RC" sets Mode to "N".
                    If _chanceSpinCount = 51 Then
                        If AppSettings.KeepReelLog Then
                            _logBuffer.Append("---- レイチャンス END ----" & vbCrLf)
                        End If
                        AppSettings.[Shared].Mode = "N"
                    End If
                End If
                If AppSettings.KeepReelLog Then
                    If AppSettings.Balance < 0 Then
                        ' Negative balances use the plain "00000" pattern, which already prints
                        ' the minus sign; "+00000" would put a minus in front of the plus.
                        ' Example: -123 gives "-00123" here, and 123 gives "+00123" in the branch
                        ' below.
                        _logBuffer.Append(Format(AppSettings.GameNumber, "0000:  ") & Format(AppSettings.GameNumber - AppSettings.LastBonusGame, "0000  ") & Format(AppSettings.Balance, "00000  "))
                    Else
                        _logBuffer.Append(Format(AppSettings.GameNumber, "0000:  ") & Format(AppSettings.GameNumber - AppSettings.LastBonusGame, "0000  ") & Format(AppSettings.Balance, "+00000  "))
                    End If
                End If
                ' Each normal spin costs 3 coins, charged before DrawEntry. The payout is added back
                ' only when the role is not "X". The log line above shows the balance before this
                ' charge.
                AppSettings.Balance = AppSettings.Balance - 3
                ' role, bonus and payout are read back after this call, so DrawEntry is what fills
                ' them for this game.
                AppSettings.[Shared].DrawEntry(AppSettings.GameNumber, role, bonus, payout)
                If AppSettings.[Shared].CurrentMode = "RC" And role = "X" Then
                    ' Counts losing spins during the REG chance; RefreshDisplay shows this count
                    ' and uses it as the divisor for the chance ratio.
                    AppSettings.ChanceMissCount = AppSettings.ChanceMissCount + 1
                End If
                If role <> "X" Then
                    AppSettings.Balance = AppSettings.Balance + payout
                End If
                If AppSettings.KeepReelLog Then
                    ' Role codes not listed add no label, but the payout and line break are still
                    ' written.
                    Select Case role
                        Case "X"
                            _logBuffer.Append("ハズレ")
                        Case "R"
                            _logBuffer.Append("リプ　")
                        Case "B"
                            _logBuffer.Append("ベル　")
                        Case "S"
                            _logBuffer.Append("スイカ")
                        Case "C"
                            _logBuffer.Append("チェリ")
                        Case "TR"
                            _logBuffer.Append("特リプ")
                    End Select
                    _logBuffer.Append(" " & CStr(payout) & vbCrLf)
                End If
                If role = "TR" Then
                    If AppSettings.KeepReelLog Then
                        _logBuffer.Append("---- 暴走モード Start ----" & vbCrLf)
                    End If
                    ' A bonus on the same spin ends with Mode "N", replacing this.
                    AppSettings.[Shared].Mode = "BS"
                End If
                ' "X" in bonus means no bonus on this spin; any other value is passed to
                ' RunBonusSequence as the bonus type.
                If bonus <> "X" Then
                    ' The log's second column is the game minus LastBonusGame, i.e. games since the
                    ' last bonus.
                    AppSettings.LastBonusGame = AppSettings.GameNumber
                    ' _chanceSpinCount restarts so that a REG chance counts from zero; the bonus
                    ' spins below cost 2 coins each, against 3 for a normal game.
                    _chanceSpinCount = 0
                    ' RunBonusSequence always ends by setting Mode to "N", so the REG chance
                    ' mode has to be set after it returns. Setting "RC" before the call would be
                    ' overwritten.
                    Call RunBonusSequence(bonus, 2)
                    If bonus = "REG" Then
                        If AppSettings.KeepReelLog Then
                            _logBuffer.Append("---- レイチャンス Start ----" & vbCrLf)
                        End If
                        AppSettings.[Shared].Mode = "RC"
                    End If
                End If
                If AppSettings.GameNumber <= 10000 Then
                    ' Games 1 to 10000 map onto chart slots 0 to 600 (game 100 gives 6, game 10000
                    ' gives 600), so _chartData needs at least 601 slots, and neighbouring games
                    ' such as 16 and 17 share a slot, with the later one overwriting. The stored
                    ' value is Balance / 80 rounded, e.g. -2400 stores -30.
                    _chartData(CInt(AppSettings.GameNumber * 0.06)) = CInt(AppSettings.Balance / 80)
                End If
                ' In "KA" mode CheckRules runs every game until Finished; when it finishes with
                ' Player "K" the loop ends at once, skipping that game's stats and display update,
                ' while the closing log line is still written.
                If _gameMode = "KA" And Not GameState.Finished Then
                    GameState.CheckRules()
                    If GameState.Finished And GameState.Player = "K" Then
                        Exit For
                    End If
                End If
                ' UpdateStats runs before RefreshDisplay on the same game, so the GameState rows
                ' shown there are current.
                If AppSettings.GameNumber <= 10000 And AppSettings.GameNumber Mod 100 = 0 And Not (_gameMode = "KA") Then
                    GameState.UpdateStats()
                End If
                If AppSettings.GameNumber Mod 100 = 0 Then
                    ' RefreshDisplay applies its own step filter and may skip this call.
                    Call RefreshDisplay()
                End If
            Next
            If AppSettings.KeepReelLog Then
                ' The closing line shows GameLimit even when the loop stopped earlier through the
                ' "KA" exit.
                _logBuffer.Append("---- " & CStr(AppSettings.GameLimit) & "G End----" & vbCrLf)
            End If
        Catch ex As Exception
            Call ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the whole spin log to .\data\demelog.txt, replacing any earlier file, then opens it
    ''' in Notepad and moves that window to x 300, y 10 at a size of 300 by 600.
    ''' </summary>
    Private Sub SaveLogAndOpen()
        Dim fileNo As Integer
        Dim notepad As Process
        Try
            ' FreeFile gives an unused file number, and OpenMode.Output truncates the file before
            ' Print writes the buffer.
            fileNo = FreeFile()
            FileOpen(fileNo, ".\data\demelog.txt", OpenMode.Output, OpenAccess.Write)
            Print(fileNo, _logBuffer.ToString())
            FileClose(fileNo)
            ' The quotes keep the backslashes when the command line is split by a Unix shell's rules.
            notepad = Process.Start("notepad.exe", """.\data\demelog.txt""")
            ' WaitForInputIdle blocks until Notepad can take input, so MainWindowHandle is set by
            ' the time MoveWindow uses it.
            notepad.WaitForInputIdle()
            MoveWindow(notepad.MainWindowHandle, 300, 10, 300, 600, 1)
        Catch ex As Exception
            Call ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the shared counters into the text boxes when GameNumber reaches a display step, a
    ''' multiple of 10000 or GameLimit. These are the hit counts, games per hit, the chance miss
    ''' ratio, the player and rival totals, a balance projected to 8000 games, and the GameState
    ''' rows.
    ''' </summary>
    Private Sub RefreshDisplay()
        Dim table As LifeTable
        Dim shouldRefresh As Boolean = False
        table = New LifeTable
        Try
            ' While _batchRunning is True no display field is updated.
            If _batchRunning Then
                Exit Sub
            End If
            ' _gameStep / 10 is one hundredth of the entered count's magnitude, e.g. "8000"
            ' gives 1000 / 10 = 100. This is only reached on multiples of 100, from PlaySpins.
            If AppSettings.GameNumber Mod (_gameStep / 10) = 0 Or AppSettings.GameNumber Mod 10000 = 0 Or AppSettings.GameNumber = AppSettings.GameLimit Then
                ' Example: a count of "80000" gives _gameStep 10000, so updates come every 1000
                ' games, plus at each multiple of 10000 and at GameLimit.
                shouldRefresh = True
            End If
            If shouldRefresh Then
                Me.TextBox11.Text = AppSettings.GameNumber
                Me.TextBox2.Text = AppSettings.Balance
                Me.TextBox3.Text = AppSettings.[Shared].BonusHits(0)
                Me.TextBox4.Text = AppSettings.[Shared].BonusHits(1)
                Me.TextBox5.Text = AppSettings.[Shared].BonusHits(2)
                Me.TextBox6.Text = AppSettings.[Shared].BonusHits(3)
                ' A zero hit count makes the Double division give infinity, or NaN at game 0;
                ' FormatRatio blanks the resulting texts, so an empty box means no hits yet.
                Me.TextBox7.Text = FormatRatio(Format(AppSettings.GameNumber * 1.0 / AppSettings.[Shared].BonusHits(0) * 1.0, "0.0"))
                Me.TextBox8.Text = FormatRatio(Format(AppSettings.GameNumber * 1.0 / AppSettings.[Shared].BonusHits(1) * 1.0, "0.0"))
                Me.TextBox9.Text = FormatRatio(Format(AppSettings.GameNumber * 1.0 / AppSettings.[Shared].BonusHits(2) * 1.0, "0.0"))
                Me.TextBox10.Text = FormatRatio(Format(AppSettings.GameNumber * 1.0 / AppSettings.[Shared].BonusHits(3) * 1.0, "0.0"))
                Me.TextBox12.Text = AppSettings.[Shared].PayoutHits(1)
                Me.TextBox13.Text = AppSettings.[Shared].PayoutHits(2)
                Me.TextBox14.Text = AppSettings.[Shared].PayoutHits(3)
                Me.TextBox15.Text = FormatRatio(Format(AppSettings.GameNumber * 1.0 / AppSettings.[Shared].PayoutHits(1) * 1.0, "0.00"))
                Me.TextBox16.Text = FormatRatio(Format(AppSettings.GameNumber * 1.0 / AppSettings.[Shared].PayoutHits(2) * 1.0, "0.00"))
                Me.TextBox17.Text = FormatRatio(Format(AppSettings.GameNumber * 1.0 / AppSettings.[Shared].PayoutHits(3) * 1.0, "0.00"))
                Me.TextBox18.Text = AppSettings.[Shared].BonusPayoutHits(2)
                Me.TextBox19.Text = AppSettings.[Shared].BonusPayoutHits(3)
                ' Bonus ratios divide by BonusGameNumber, the bonus spin counter, not by the game count.
                Me.TextBox20.Text = FormatRatio(Format(AppSettings.BonusGameNumber * 1.0 / AppSettings.[Shared].BonusPayoutHits(2) * 1.0, "0.00"))
                Me.TextBox21.Text = FormatRatio(Format(AppSettings.BonusGameNumber * 1.0 / AppSettings.[Shared].BonusPayoutHits(3) * 1.0, "0.00"))
                Me.TextBox22.Text = AppSettings.ChanceMissCount
                ' Chance spins per losing chance spin, e.g. 60 spins with 20 misses shows 3.00.
                Me.TextBox23.Text = FormatRatio(Format(_chanceGameTotal * 1.0 / AppSettings.ChanceMissCount * 1.0, "0.00"))
                Me.NameTextBox.Text = AppSettings.PlayerTotal
                Me.EmailTextBox.Text = AppSettings.RivalTotal
                If AppSettings.GameNumber > 0 Then
                    ' Balance scaled to 8000 games: -300 after 1000 games shows -2400; the guard
                    ' avoids dividing by zero before the first game.
                    Me.TextBox25.Text = CInt(AppSettings.Balance / AppSettings.GameNumber * 8000)
                Else
                    Me.TextBox25.Text = 0
                End If
                If _gameMode = "KA" And Not _batchRunning Then
                    Me.NameTextBox.Text = AppSettings.PlayerTotal
                    Me.EmailTextBox.Text = AppSettings.RivalTotal
                    ' ScoreSheetButton is enabled only from round 20 on and is touched only in
                    ' "KA" mode; other modes leave it as it is.
                    If AppSettings.RoundNumber >= 20 Then
                        Me.ScoreSheetButton.Enabled = True
                    Else
                        Me.ScoreSheetButton.Enabled = False
                    End If
                End If
                ' And binds tighter than Or, so this reads: game 1 to 10000, a multiple of 100,
                ' and either a mode other than "KA" or GameState.RowMain already set. RowMain and
                ' RowB are read at indexes 0 to 5.
                If AppSettings.GameNumber <= 10000 And AppSettings.GameNumber > 0 AndAlso (AppSettings.GameNumber Mod 100 = 0 And Not (_gameMode = "KA") Or AppSettings.GameNumber Mod 100 = 0 And Not IsNothing(GameState.RowMain)) Then
                    Me.PhoneTextBox.Text = Format(GameState.RowMain(0), "0.0")
                    Me.AddressTextBox.Text = Format(GameState.RowMain(1), "0.0")
                    Me.CityTextBox.Text = Format(GameState.RowMain(2), "0.0")
                    Me.ZipTextBox.Text = Format(GameState.RowMain(3), "0.0")
                    Me.CountryTextBox.Text = Format(GameState.RowMain(4), "0.0")
                    Me.StateTextBox.Text = Format(GameState.RowMain(5), "0.0")
                    Me.WebsiteTextBox.Text = Format(GameState.RowB(0), "0.0")
                    Me.MobileTextBox.Text = Format(GameState.RowB(1), "0.0")
                    Me.FaxTextBox.Text = Format(GameState.RowB(2), "0.0")
                    Me.TitleTextBox.Text = Format(GameState.RowB(3), "0.0")
                    Me.CompanyTextBox.Text = Format(GameState.RowB(4), "0.0")
                    Me.NotesTextBox.Text = Format(GameState.RowB(5), "0.0")
                    ' RowSc can be empty, so its six values are shown only when it has any.
                    If GameState.RowSc.Count > 0 Then
                        Me.BirthdayTextBox.Text = Format(GameState.RowSc(0), "0.0")
                        Me.PrefixTextBox.Text = Format(GameState.RowSc(1), "0.0")
                        Me.SuffixTextBox.Text = Format(GameState.RowSc(2), "0.0")
                        Me.MiddleNameTextBox.Text = Format(GameState.RowSc(3), "0.0")
                        Me.LastNameTextBox.Text = Format(GameState.RowSc(4), "0.0")
                        Me.FirstNameTextBox.Text = Format(GameState.RowSc(5), "0.0")
                    End If
                End If
                Me.Refresh()
            End If
        Catch ex As Exception
            Call ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string for exactly "+∞" or "NaN (非数値)", the texts RefreshDisplay's ratios
    ''' can produce for zero counts, and CStr of anything else; after a caught exception the
    ''' function returns Nothing.
    ''' </summary>
    Private Function FormatRatio(ByVal value As Object) As String
        Try
            Select Case value
                Case "+∞", "NaN (非数値)"
                    Return ""
            End Select
            Return CStr(value)
        Catch ex As Exception
            Call ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Plays one bonus: Mode becomes "B", and each spin costs bet coins and adds its payout. The
    ''' loop stops on the first spin whose running payout exceeds GetPay(bonusType), or, for REG, on
    ''' the fourth "B" or "S" role. The method ends with Mode "N".
    ''' </summary>
    Public Sub RunBonusSequence(ByVal bonusType As String, ByVal bet As Integer)
        Dim role As String
        Dim payout As Integer
        Dim startType As String
        ' limit is the payout ceiling for this bonus type, and netGain the running sum of payout
        ' minus bet.
        Dim smallHits, limit, totalPayout, netGain As Integer
        Try
            startType = bonusType
            If AppSettings.KeepReelLog Then
                Select Case bonusType
                    Case "R7"
                        _logBuffer.Append("---- 赤７ ----" & vbCrLf)
                    Case "B7"
                        _logBuffer.Append("---- 青７ ----" & vbCrLf)
                    Case "Y7"
                        _logBuffer.Append("---- 黄７ ----" & vbCrLf)
                    Case "REG"
                        _logBuffer.Append("---- REG ----" & vbCrLf)
                End Select
            End If
            AppSettings.[Shared].Mode = "B"
            totalPayout = 0
            netGain = 0
            limit = AppSettings.[Shared].GetPay(bonusType)
            smallHits = 0
            ' Do ... Loop While tests at the bottom, so at least one bonus spin is always played.
            ' Example: with limit 100, a spin that takes totalPayout from 98 to 103 is the last
            ' one.
            Do
                ' Balance is charged before DrawEntry and credited after logging, so the "-->"
                ' column shows the balance after the bet but before this payout.
                AppSettings.Balance = AppSettings.Balance - bet
                ' BonusGameNumber, not GameNumber, is passed as the game index; it grows by one
                ' per bonus spin across all bonuses and is RefreshDisplay's divisor for the bonus
                ' ratios.
                AppSettings.[Shared].DrawEntry(AppSettings.BonusGameNumber, role, bonusType, payout)
                If AppSettings.Balance < 0 Then
                    If AppSettings.KeepReelLog Then
                        _logBuffer.Append("--> " & Format(AppSettings.Balance, "00000  "))
                    End If
                ElseIf AppSettings.KeepReelLog Then
                    _logBuffer.Append("--> " & Format(AppSettings.Balance, "+00000  "))
                End If
                totalPayout = totalPayout + payout
                netGain = netGain + (payout - bet)
                ' smallHits matters only for REG, where four "B" or "S" roles end the bonus
                ' whatever the payout total.
                If role = "B" Or role = "S" Then
                    smallHits = smallHits + 1
                End If
                If AppSettings.KeepReelLog Then
                    Select Case role
                        Case "X"
                            _logBuffer.Append("ハズレ")
                        Case "R"
                            _logBuffer.Append("リプ　")
                        Case "B"
                            _logBuffer.Append("ベル　")
                        Case "S"
                            _logBuffer.Append("スイカ")
                        Case "C"
                            _logBuffer.Append("チェリ")
                        Case "TR"
                            _logBuffer.Append("特リプ")
                    End Select
                    _logBuffer.Append(" " & Format(payout, "#0") & " " & CStr(totalPayout) & " " & CStr(netGain) & vbCrLf)
                End If
                ' Unlike PlaySpins, the payout is credited here for every role, including "X".
                AppSettings.Balance = AppSettings.Balance + payout
                AppSettings.BonusGameNumber = AppSettings.BonusGameNumber + 1
            Loop While totalPayout <= limit AndAlso Not (startType = "REG" And smallHits = 4)
            If AppSettings.KeepReelLog Then
                ' startType, as each DrawEntry above has overwritten bonusType.
                Select Case startType
                    Case "R7"
                        _logBuffer.Append("---- 赤７ End ----" & vbCrLf)
                    Case "B7"
                        _logBuffer.Append("---- 青７ End ----" & vbCrLf)
                    Case "Y7"
                        _logBuffer.Append("---- 黄７ End ----" & vbCrLf)
                    Case "REG"
                        _logBuffer.Append("---- REG  End----" & vbCrLf)
                End Select
            End If
            AppSettings.[Shared].Mode = "N"
        Catch ex As Exception
            Call ShowError(ex)
        End Try
    End Sub
#End Region

End Class
