' Runs the rounds of a betting and guessing game on the main form and stores each result in a
' database. AdvanceGame starts every round: it takes the round's setting from GameState.Dice and
' resets the per-round counters in AppSettings. StartNewGame calls it for the first round and
' PlayRivalRound for each later one. The bet buttons play spins through PlaySpins and deduct
' coins, a guess button compares its digit with the setting and writes a GAME row, and moving on
' writes the player's KAT row before the rival "K" plays its batches of spins. The grid loaders
' and DrawChart rebuild the screen from the database and _chartData, and they return at once while
' the simulation loop has _batchRunning set. While LicenseCode is still 323 (CheckLicense can
' change it to 114), the handlers mark GameState finished, so the rival loop stops before its
' first spin and the rival grid shows only a caption.
Imports System.Convert
Imports System.Math
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds "TR" or "KA". StartNewGame sets "KA". The bet handlers show the coin count in "TR"
    ''' mode and enable NextMachineButton in "KA" mode.
    ''' </summary>
    Dim _gameMode As String
    ''' <summary>
    ''' Running sum of coins banked by correct guesses. OnPredictionClick divides it by RoundNumber
    ''' to show the average per round.
    ''' </summary>
    Dim _savedTotal As Integer
    ''' <summary>
    ''' Per-round chance counters that AdvanceGame zeroes. The simulation loop also clears
    ''' _chanceGameTotal at the start of each trial.
    ''' </summary>
    Dim _chanceGameTotal As Integer
    Dim _chanceSpinCount As Integer
    ''' <summary>
    ''' Bets lower this by 1, 5 or 10. A correct guess adds it to _savedTotal and a wrong one sets
    ''' it to 0. Nothing stops it going below zero: for example, 3 coins minus a 500-game bet leaves
    ''' -2.
    ''' </summary>
    Dim _coinsLeft As Integer
    ''' <summary>
    ''' Game count passed to PlaySpins. It is assigned just before every call, so each caller
    ''' chooses its own batch size.
    ''' </summary>
    Dim _gameStep As Integer
    ''' <summary>
    ''' Colour the guess buttons go back to after OnPredictionClick has painted the answer button
    ''' red.
    ''' </summary>
    Dim _defaultColor As Color
    ''' <summary>
    ''' DrawChart reads indices 0 to pointCount, where pointCount is at most 600. It clips entries
    ''' to the range -100 to +100 in place.
    ''' </summary>
    Dim _chartData() As Integer
    ''' <summary>
    ''' Set by OnRunSimulationClick. While it is True, the grid loaders, OnPaintGrid and DrawChart
    ''' return without drawing.
    ''' </summary>
    Dim _batchRunning As Boolean
    ''' <summary>
    ''' Set True by a guess. While it is True, the bet handlers leave the guess buttons as they are.
    ''' </summary>
    Dim _guessMade As Boolean
    Dim _gameGridBinder As GridFormatter
    Dim _playerGridBinder As GridFormatter
    Dim _rivalGridBinder As GridFormatter
    Public JudgeValue As String
    ''' <summary>
    ''' Starts at 323. CheckLicense sets it to 114 when the decoded license line matches. Several
    ''' handlers compare it against 323.
    ''' </summary>
    Public LicenseCode As Integer = 323
    ''' <summary>
    ''' First line read from the license file by CheckLicense, before decoding.
    ''' </summary>
    Public LicenseLine As String
    ''' <summary>
    ''' Receives the GAME inserts, and the KAT writes whenever AppSettings.WriteToLogger is False.
    ''' All the grid queries read from it.
    ''' </summary>
    Public Database As AccessDatabase
    ''' <summary>
    ''' Receives the KAT writes, and the TRUNCATE, while AppSettings.WriteToLogger is True.
    ''' </summary>
    Public Logger As SqlDataAccess
    ''' <summary>
    ''' Holds the per-round dice settings (Dice), the current player ("P" or "K") and the Finished
    ''' flag that ends the rival's loop.
    ''' </summary>
    Dim GameState As GameRound

    ''' <summary>
    ''' Each bet handler plays one call of PlaySpins and charges a fixed cost: 1 point for 100 games,
    ''' 5 for 500 and 10 for 1000. The three handlers differ only in these two numbers.
    ''' </summary>
    Private Sub OnSmallBetClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrainerBet100Button.Click, HallBet100Button.Click
        Try
            ' PlaySpins receives this value as its game count, so it must be set before the call.
            _gameStep = 100
            ' Finished is set before the spins whenever LicenseCode is still 323. PlayRivalRound's
            ' loop checks this flag before every batch.
            If LicenseCode = 323 Then
                GameState.Finished = True
            End If
            PlaySpins(1, _gameStep)
            ' The cost is charged after the spins have been played.
            _coinsLeft = _coinsLeft - 1
            If _gameMode = "TR" Then
                SearchTextBox.Text = _coinsLeft
            End If
            ' Lets the player move to the next machine. ContactGroupBox is hidden here, and
            ' OnPredictionClick and OnNextMachineClick show it again.
            If _gameMode = "KA" Then
                NextMachineButton.Enabled = True
                ContactGroupBox.Visible = False
            End If
            ' Until a guess has been made, the six guess buttons get their default colour back and
            ' are enabled, which clears any red answer marking.
            If _guessMade = False Then
                ApplyButton.BackColor = _defaultColor
                ClearButton.BackColor = _defaultColor
                PrintButton.BackColor = _defaultColor
                ExportButton.BackColor = _defaultColor
                ImportButton.BackColor = _defaultColor
                HelpButton.BackColor = _defaultColor
                ApplyButton.Enabled = True
                ClearButton.Enabled = True
                PrintButton.Enabled = True
                ExportButton.Enabled = True
                ImportButton.Enabled = True
                HelpButton.Enabled = True
            End If
            ' Refresh raises Paint, so OnPaintGrid redraws the separators and the chart with the
            ' new state.
            Me.Refresh()
        Catch ex As System.Exception
            ' Exceptions are reported through ShowError and not rethrown, so the handler just
            ' ends.
            ShowError(ex)
        End Try
    End Sub

    Private Sub OnMediumBetClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrainerBet500Button.Click, HallBet500Button.Click
        Try
            _gameStep = 500
            If LicenseCode = 323 Then
                GameState.Finished = True
            End If
            PlaySpins(1, _gameStep)
            _coinsLeft = _coinsLeft - 5
            If _gameMode = "TR" Then
                SearchTextBox.Text = _coinsLeft
            End If
            If _gameMode = "KA" Then
                NextMachineButton.Enabled = True
                ContactGroupBox.Visible = False
            End If
            If _guessMade = False Then
                ApplyButton.BackColor = _defaultColor
                ClearButton.BackColor = _defaultColor
                PrintButton.BackColor = _defaultColor
                ExportButton.BackColor = _defaultColor
                ImportButton.BackColor = _defaultColor
                HelpButton.BackColor = _defaultColor
                ApplyButton.Enabled = True
                ClearButton.Enabled = True
                PrintButton.Enabled = True
                ExportButton.Enabled = True
                ImportButton.Enabled = True
                HelpButton.Enabled = True
            End If
            Me.Refresh()
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub OnLargeBetClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrainerBet1000Button.Click, HallBet1000Button.Click
        Try
            _gameStep = 1000
            If LicenseCode = 323 Then
                GameState.Finished = True
            End If
            PlaySpins(1, _gameStep)
            _coinsLeft = _coinsLeft - 10
            If _gameMode = "TR" Then
                SearchTextBox.Text = _coinsLeft
            End If
            If _gameMode = "KA" Then
                NextMachineButton.Enabled = True
                ContactGroupBox.Visible = False
            End If
            If _guessMade = False Then
                ApplyButton.BackColor = _defaultColor
                ClearButton.BackColor = _defaultColor
                PrintButton.BackColor = _defaultColor
                ExportButton.BackColor = _defaultColor
                ImportButton.BackColor = _defaultColor
                HelpButton.BackColor = _defaultColor
                ApplyButton.Enabled = True
                ClearButton.Enabled = True
                PrintButton.Enabled = True
                ExportButton.Enabled = True
                ImportButton.Enabled = True
                HelpButton.Enabled = True
            End If
            Me.Refresh()
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' All six guess buttons share this handler. The clicked button's Name tells which guess was
    ''' made.
    ''' </summary>
    Private Sub OnPredictionClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplyButton.Click, ClearButton.Click, PrintButton.Click, ExportButton.Click, ImportButton.Click, HelpButton.Click
        Try
            ' AdvanceGame resets GameNumber to 1, so a value of 1 means no spin has been played
            ' this round and a guess is ignored.
            If AppSettings.GameNumber = 1 Then
                Exit Sub
            End If
            ContactGroupBox.Visible = True
            ' The button that matches the round's setting, "1" to "6", is painted red to reveal
            ' the answer. Any other value leaves every colour unchanged.
            Select Case AppSettings.[Shared].Confidence
                Case "1"
                    ApplyButton.BackColor = Color.Red
                Case "2"
                    ClearButton.BackColor = Color.Red
                Case "3"
                    PrintButton.BackColor = Color.Red
                Case "4"
                    ExportButton.BackColor = Color.Red
                Case "5"
                    ImportButton.BackColor = Color.Red
                Case "6"
                    HelpButton.BackColor = Color.Red
            End Select
            Dim str As String
            Dim guess As Integer
            ' Character 7 of the clicked button's Name must be a digit, and the guess is one less
            ' than it. For example, a "4" there gives guess 3. A non-digit makes CInt throw, and
            ' ShowError reports it.
            guess = CInt(Mid(CType(sender, System.Windows.Forms.Button).Name, 7, 1)) - 1
            ' Confidence is converted to a number for this comparison, so it must hold a numeric
            ' string.
            If guess = CDbl(AppSettings.[Shared].Confidence) Then
                _savedTotal = _savedTotal + _coinsLeft
            Else
                _coinsLeft = 0
            End If
            ' The & operator binds looser than arithmetic, so GameNumber - 1 is worked out as a
            ' number first. For example, a counter of 501 is stored as 500.
            str = "INSERT INTO GAME VALUES (" & AppSettings.RoundNumber & "," & AppSettings.GameNumber - 1 & "," & guess & "," & AppSettings.[Shared].Confidence & "," & _coinsLeft & "," & _savedTotal & ")"
            ' The GAME row always goes to Database, whatever WriteToLogger says.
            Database.ExecuteUpdate(str)
            ' The six guess buttons stay disabled after a guess. The bet handlers turn them back
            ' on only while _guessMade is False.
            ApplyButton.Enabled = False
            ClearButton.Enabled = False
            PrintButton.Enabled = False
            ExportButton.Enabled = False
            ImportButton.Enabled = False
            HelpButton.Enabled = False
            ' NextGameButton is enabled only after a guess has been recorded.
            NextGameButton.Enabled = True
            _guessMade = True
            SearchTextBox.Text = _coinsLeft
            If AppSettings.RoundNumber > 0 Then
                ' Average banked per round, e.g. _savedTotal 1200 over RoundNumber 8 shows "150.0".
                ' The zero branch avoids dividing by zero rounds.
                SummaryTextBox.Text = Format(_savedTotal / AppSettings.RoundNumber, "0.0")
            Else
                SummaryTextBox.Text = "0.0"
            End If
            ' Reloads the results grid so the row inserted above appears at the top.
            LoadGameGrid()
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' All three grid loaders return at once while _batchRunning is True, and they show KAT or GAME
    ''' newest first.
    ''' </summary>
    Private Sub LoadGameGrid()
        Dim table As New DataTable
        Dim str As String
        Try
            If _batchRunning = True Then
                Exit Sub
            End If
            ' Only rows with PNO above 0 are listed, highest PNO first.
            str = "SELECT * FROM GAME WHERE PNO>0 ORDER BY PNO DESC"
            table = Database.QueryTable(str)
            _gameGridBinder.ResetTable(table)
            ResultsGrid.DataSource = table
            ' Above 12 rows the grid is 16 pixels wider, 286 instead of 270.
            If table.Rows.Count > 12 Then
                ResultsGrid.Width = 286
            Else
                ResultsGrid.Width = 270
            End If
            ' The three arrays are parallel, with one entry per column in header order.
            Dim headers As String() = New String() {"NO", "Ｇ数", "予想設定", "正解", "得点", "総得点"}
            Dim aligns As String() = New String() {"L", "L", "L", "L", "L", "L"}
            Dim widths As Integer() = New Integer() {30, 40, 40, 40, 40, 40}
            _gameGridBinder._isEditable = False
            _gameGridBinder.ApplyTableStyle(ResultsGrid, "GOMI1", headers, aligns, widths)
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Draws with CreateGraphics instead of e.Graphics, so every Paint event draws straight onto
    ''' the form surface.
    ''' </summary>
    Private Sub OnPaintGrid(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            If _batchRunning = True Then
                Exit Sub
            End If
            ' Repainting is skipped when GameLimit is above 10000 and GameNumber differs from it.
            If (AppSettings.GameLimit > 10000) And (AppSettings.GameNumber <> AppSettings.GameLimit) Then
                Exit Sub
            End If
            ' Draws vertical separators at x 360 and x 680, then draws the chart with its axes.
            Dim g As Graphics = Me.CreateGraphics
            g.DrawLine(Pens.Black, 360, 15, 360, 460)
            g.DrawLine(Pens.Black, 680, 15, 680, 700)
            g.Dispose()
            DrawChart(True)
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub OnExitClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each click opens a separate non-modal window centred on the screen.
    ''' </summary>
    Private Sub OpenProbabilityTable(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProbabilityTableMenuItem.Click
        Try
            Dim detailsForm As New ProbabilityTableForm
            detailsForm.StartPosition = FormStartPosition.CenterScreen
            detailsForm.Show()
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' When drawAxes is True, draws the chart frame, grid and labels, then plots _chartData as a
    ''' stepped trace on the form surface.
    ''' </summary>
    Private Sub DrawChart(ByVal drawAxes As Boolean)
        Dim g As Graphics = Me.CreateGraphics
        Dim chartHeight As Integer
        Dim i As Integer
        Dim labelFont As New Font("Times New Roman", 8)
        Dim pointCount As Integer
        Dim noise As Integer() = New Integer(1000) {}
        Dim dashPen As New Pen(Color.Gray)
        Dim originY As Integer
        Dim chartWidth As Integer
        Dim originX As Integer
        Try
            If _batchRunning = True Then
                Exit Sub
            End If
            ' Each call draws 1998 values from Rnd, which moves the generator's sequence on.
            ' During a simulation this loop does not run, because the method returns first.
            i = 1
            Do While (i <= 999)
                noise(i) = CInt(CSng(noise(i - 1) + (Rnd() * 10 - Rnd() * 10)))
                i += 1
            Loop
            ' Zero sits at y 570. The 200-pixel height covers 100 pixels each way, labelled ±8000,
            ' so one pixel stands for 80 units. The 600-pixel width is split into ten 60-pixel
            ' columns labelled 0 to 10000.
            originX = 50
            originY = 570
            chartWidth = 600
            chartHeight = 200
            dashPen.DashStyle = DashStyle.Dash
            If drawAxes Then
                ' Dashed lines go at y 470, 520, 620 and 670. The zero axis is drawn twice, at 570
                ' and 571, to make it thicker.
                g.DrawLine(dashPen, originX, CInt(originY - (chartHeight / 2)), (originX + chartWidth), CInt(originY - (chartHeight / 2)))
                g.DrawLine(dashPen, originX, CInt(originY - (chartHeight / 4)), (originX + chartWidth), CInt(originY - (chartHeight / 4)))
                g.DrawLine(Pens.Black, originX, originY, (originX + chartWidth), originY)
                g.DrawLine(Pens.Black, originX, (originY + 1), (originX + chartWidth), (originY + 1))
                g.DrawLine(dashPen, originX, CInt(originY + (chartHeight / 4)), (originX + chartWidth), CInt(originY + (chartHeight / 4)))
                g.DrawLine(dashPen, originX, CInt(originY + (chartHeight / 2)), (originX + chartWidth), CInt(originY + (chartHeight / 2)))
                g.DrawLine(Pens.Black, originX, CInt(originY - (chartHeight / 2)), originX, CInt(originY + (chartHeight / 2)))
                i = 1
                Do While (i <= 10)
                    g.DrawLine(dashPen, CInt(originX + ((chartWidth / 10) * i)), CInt(originY - (chartHeight / 2)), CInt(originX + ((chartWidth / 10) * i)), CInt(originY + (chartHeight / 2)))
                    i += 1
                Loop
                i = 0
                Do While (i <= 10)
                    ' Each label is shifted 10 pixels left of its gridline. For example, i = 5
                    ' places "5000" at x = 50 + 60 × 5 − 10 = 340.
                    g.DrawString(CStr(i * 1000), labelFont, Brushes.Black, CSng(originX + ((chartWidth / 10) * i) - 10), CSng(originY + (chartHeight / 2) + 2))
                    i += 1
                Loop
                g.DrawString("+8000", labelFont, Brushes.Black, CSng(originX - 35), CSng(originY - (chartHeight / 2) - 8))
                g.DrawString("+4000", labelFont, Brushes.Black, CSng(originX - 35), CSng(originY - (chartHeight / 4) - 8))
                g.DrawString("-4000", labelFont, Brushes.Black, CSng(originX - 35), CSng(originY + (chartHeight / 4) - 8))
                g.DrawString("-8000", labelFont, Brushes.Black, CSng(originX - 35), CSng(originY + (chartHeight / 2) - 8))
                g.DrawString("0", labelFont, Brushes.Black, CSng(originX - 14), CSng(originY - 8))
            End If
            ' One point is plotted for every 1/0.06 games, up to the chart width. For example,
            ' GameNumber 5000 gives 300 points, and 10000 or more gives 600.
            pointCount = CInt(AppSettings.GameNumber * 0.06)
            If pointCount > chartWidth Then
                pointCount = chartWidth
            End If
            For i = 1 To pointCount
                ' Clipping overwrites the stored values themselves, so later reads of _chartData
                ' see the limited values.
                If _chartData(i) > 100 Then
                    _chartData(i) = 100
                End If
                If _chartData(i) < -100 Then
                    _chartData(i) = -100
                End If
                ' The first line draws a 1-pixel dot at y = 570 − value, so a value of 40 lands at
                ' y 530. The second line joins it vertically to the previous point's height, which
                ' is why index 0 serves as the start value.
                g.DrawLine(Pens.Black, (originX + i), (originY - _chartData(i)), (originX + i), ((originY - _chartData(i)) - 1))
                g.DrawLine(Pens.Black, (originX + i), (originY - _chartData(i)), (originX + i), (originY - _chartData(i - 1)))
            Next
        Catch ex As System.Exception
            ShowError(ex)
        Finally
            ' An Exit Sub inside Try still runs Finally, so the early return during a simulation
            ' also disposes these objects.
            g.Dispose()
            labelFont.Dispose()
            dashPen.Dispose()
        End Try
    End Sub

    Private Sub StartNewGame(ByVal sender As Object, ByVal e As System.EventArgs) Handles HallStartButton.Click
        Try
            ' Rnd(-1) followed by Randomize(1) puts the generator into a repeatable state.
            If AppSettings.ShowErrorDetails Then
                Rnd(-1)
                Randomize(1)
            End If
            ' When KeepHallSeed is False, the generator is reseeded from the timer before the dice are
            ' rolled.
            If AppSettings.KeepHallSeed = False Then
                Rnd(-1)
                Randomize()
                GameState.RollDice(20000)
            Else
                GameState.RollDice(20000)
            End If
            ' Totals are set to zero first and then taken from KAT below when any rows exist.
            AppSettings.GameLimit = 7000
            AppSettings.RoundNumber = 0
            AppSettings.PlayerTotal = 0
            AppSettings.RivalTotal = 0
            _gameMode = "KA"
            AppSettings.[Shared].IsSeeded = True
            Dim count As Integer
            Dim str As String = "SELECT COUNT(*) FROM KAT"
            ' Resumes from the last stored round. If the highest PNO in KAT is 12, the totals come
            ' from round 12's "P" and "K" rows, and AdvanceGame then begins round 13 using
            ' Dice(12).
            count = CInt(Database.QueryScalar(str))
            If count > 0 Then
                str = "SELECT MAX(PNO) FROM KAT"
                AppSettings.RoundNumber = CInt(Database.QueryScalar(str))
                str = "SELECT TCOIN FROM KAT WHERE PLAYER='P' AND PNO=" & AppSettings.RoundNumber
                AppSettings.PlayerTotal = CInt(Database.QueryScalar(str))
                str = "SELECT TCOIN FROM KAT WHERE PLAYER='K' AND PNO=" & AppSettings.RoundNumber
                AppSettings.RivalTotal = CInt(Database.QueryScalar(str))
            Else
                AppSettings.RoundNumber = 0
                AppSettings.PlayerTotal = 0
                AppSettings.RivalTotal = 0
            End If
            If AppSettings.RoundNumber >= 20 Then
                ScoreSheetButton.Enabled = True
            Else
                ScoreSheetButton.Enabled = False
            End If
            ' AdvanceGame adds one to RoundNumber, so the dice entry read here is indexed by the
            ' previous round number.
            AdvanceGame(CInt(GameState.Dice(AppSettings.RoundNumber)))
            ' Start stays disabled until OnClearHistoryClick enables it again.
            HallStartButton.Enabled = False
            HallBet100Button.Enabled = True
            HallBet500Button.Enabled = True
            HallBet1000Button.Enabled = True
            NextMachineButton.Enabled = True
            ScoreSheetButton.Enabled = False
            ContactGroupBox.Visible = False
            LoadPlayerHistory()
            LoadRivalHistory()
            ' Finished is cleared for the new round and set again while LicenseCode is 323.
            GameState.Finished = False
            If LicenseCode = 323 Then
                GameState.Finished = True
            End If
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Records the player's round, lets the rival play, and shows the rival total as it stands
    ''' afterwards.
    ''' </summary>
    Private Sub OnNextMachineClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextMachineButton.Click
        Try
            ContactGroupBox.Visible = True
            If LicenseCode = 323 Then
                GameState.Finished = True
            End If
            PlayRivalRound()
            EmailTextBox.Text = AppSettings.RivalTotal
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the player's finished round to KAT, lets the rival "K" play, then starts the next
    ''' round with the next dice entry.
    ''' </summary>
    Public Sub PlayRivalRound()
        Dim attempt As Integer
        Dim str As String
        Dim str2 As String
        Try
            ' Player stays "K" during the rival's spins. The KAT row below still stores the player
            ' as the literal 'P'.
            GameState.Player = "K"
            ' The reason text written to KAT depends on whether GameNumber reached 8000.
            If AppSettings.GameNumber >= 8000 Then
                str = "完走"
            Else
                str = "台移動"
            End If
            ' Balance is added before the insert, so TCOIN holds the running total after this
            ' round. For example, a total of 300 with a Balance of -120 stores COIN -120 and TCOIN
            ' 180.
            AppSettings.PlayerTotal = AppSettings.PlayerTotal + AppSettings.Balance
            str2 = "INSERT INTO KAT (PLAYER,PNO,GNO,COIN,TCOIN,CONF,REASON,PARAM,C1) VALUES "
            ' GNO stores GameNumber − 1 because AdvanceGame starts the counter at 1. PARAM and C1
            ' are fixed zeros.
            str2 = str2 & "('P'," & AppSettings.RoundNumber & "," & AppSettings.GameNumber - 1 & "," & AppSettings.Balance & "," & AppSettings.PlayerTotal & "," & AppSettings.[Shared].Confidence & ",'" & str & "',0,'0')"
            ' When WriteToLogger is True, rows go to Logger instead of Database. The simulation sets
            ' this flag.
            If AppSettings.WriteToLogger = True Then
                Logger.ExecuteCommand(str2)
            Else
                Database.ExecuteUpdate(str2)
            End If
            LoadPlayerHistory()
            NextMachineButton.Enabled = False
            attempt = 0
            ' The rival plays 1000 games a call for up to 11 calls, with attempt running 1 to 11. It
            ' stops early once GameState is marked finished.
            Do
                If GameState.Finished = True Then
                    Exit Do
                End If
                _gameStep = 1000
                PlaySpins(1, _gameStep)
                attempt += 1
            Loop While attempt <= 10
            ' Finished and Player are reset so the player's next round does not start finished or
            ' as "K".
            GameState.Finished = False
            GameState.Player = "P"
            ' During a simulation, the rival grid reload and the repaint are skipped.
            If _batchRunning = False Then
                LoadRivalHistory()
                Me.Refresh()
            End If
            ' Round n plays dice entry n - 1, so the next round takes entry RoundNumber, as
            ' StartNewGame's first round takes entry 0.
            AdvanceGame(CInt(GameState.Dice(AppSettings.RoundNumber)))
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the next round with the given setting. PlayerTotal and RivalTotal carry over from
    ''' round to round, while the per-round counters are cleared.
    ''' </summary>
    Private Sub AdvanceGame(ByVal setting As Integer)
        Try
            ' Confidence is set before ResetCounters is called, so it works on the new round's setting.
            AppSettings.RoundNumber = AppSettings.RoundNumber + 1
            AppSettings.[Shared].Confidence = CStr(setting)
            AppSettings.[Shared].ResetCounters()
            ' GameNumber must be 1 here, because the guess handler uses that value to refuse
            ' guesses before any spin.
            AppSettings.GameNumber = 1
            AppSettings.Balance = 0
            AppSettings.LastBonusGame = 0
            AppSettings.BonusGameNumber = 0
            AppSettings.ChanceMissCount = 0
            _chanceGameTotal = 0
            _chanceSpinCount = 0
            AppSettings.OddBellBaseline = 0
            AppSettings.EvenBellBaseline = 0
            ' Player and Finished are reset so every round begins as the player's round and not
            ' finished.
            GameState.Player = "P"
            GameState.Finished = False
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub OnRunSimulationClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoopButton.Click
        Dim roundNo As Integer
        Dim player As New SoundPlayer
        Try
            ' TRUNCATE goes through Logger because WriteToLogger routes every KAT write there for the
            ' whole run.
            Logger.ExecuteCommand("TRUNCATE TABLE KAT")
            ' JudgeValue is reset to "0" when a run starts.
            JudgeValue = "0"
            AppSettings.WriteToLogger = True
            ' The trial loop runs once: trial starts at 1, becomes 2 after the first pass, and the
            ' loop then stops.
            Dim trial As Double = 1
            Do
                ' Each trial reseeds with Rnd(-1) and Randomize(7), so repeated runs replay the
                ' same random sequence. The dice are not rolled here, so rounds read whatever
                ' GameState.Dice already holds.
                Rnd(-1)
                Randomize(7)
                AppSettings.TrialNumber = trial
                ' RoundNumber starts at 1, and each PlayRivalRound call moves it on through
                ' AdvanceGame.
                AppSettings.RoundNumber = 1
                AppSettings.Balance = 0
                AppSettings.LastBonusGame = 0
                AppSettings.BonusGameNumber = 0
                AppSettings.ChanceMissCount = 0
                _chanceGameTotal = 0
                AppSettings.PlayerTotal = 0
                AppSettings.RivalTotal = 0
                ' _batchRunning = True makes the grid loaders and chart drawing return at once during
                ' the 20000 rounds. Nothing in this method sets it back.
                _batchRunning = True
                roundNo = 1
                Do
                    ' For each round, GameNumber and the bell baselines are reset, the player
                    ' plays 100 games, and then PlayRivalRound records the round and lets the
                    ' rival play.
                    AppSettings.GameNumber = 1
                    AppSettings.OddBellBaseline = 0
                    AppSettings.EvenBellBaseline = 0
                    _gameStep = 100
                    PlaySpins(1, _gameStep)
                    PlayRivalRound()
                    roundNo += 1
                Loop While roundNo <= 20000
                ' One beep marks the end of each trial.
                Beep()
                trial = (trial + 1)
            Loop While trial <= 1
            player.PlayRepeated(SoundPlayer.SoundKind.Notify, 1)
            player.PlayRepeated(SoundPlayer.SoundKind.Ding, 5)
            ' This line is reached only if the run finishes without an exception. The Catch leaves
            ' WriteToLogger True.
            AppSettings.WriteToLogger = False
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub LoadPlayerHistory()
        Dim table As New DataTable
        Dim str As String
        Try
            If _batchRunning = True Then
                Exit Sub
            End If
            ' Lists only the player's "P" rows, newest insert first by LNO.
            str = "SELECT PNO,GNO,COIN,TCOIN,CONF,REASON FROM KAT WHERE PLAYER='P' ORDER BY LNO DESC"
            table = Database.QueryTable(str)
            _playerGridBinder.ResetTable(table)
            HistoryGrid.DataSource = table
            If table.Rows.Count > 12 Then
                HistoryGrid.Width = 286
            Else
                HistoryGrid.Width = 270
            End If
            Dim headers As String() = New String() {"NO", "Ｇ数", "メダル", "保有数", "設定", "理由"}
            Dim aligns As String() = New String() {"L", "L", "L", "L", "L", "L"}
            Dim widths As Integer() = New Integer() {30, 38, 38, 38, 38, 48}
            _playerGridBinder._isEditable = False
            _playerGridBinder.ApplyTableStyle(HistoryGrid, "GOMI1", headers, aligns, widths)
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub LoadRivalHistory()
        Dim table As New DataTable
        Dim str As String
        Try
            If _batchRunning = True Then
                Exit Sub
            End If
            ' While LicenseCode is 323, the caption is replaced with a fixed notice and no query
            ' runs.
            If LicenseCode = 323 Then
                DetailGrid.CaptionText = "勝男くん：シェアウェア未登録のため動作しません"
                Exit Sub
            End If
            DetailGrid.CaptionText = "勝男くん"
            str = "SELECT PNO,GNO,COIN,TCOIN,CONF,REASON FROM KAT WHERE PLAYER='K' ORDER BY LNO DESC"
            table = Database.QueryTable(str)
            _rivalGridBinder.ResetTable(table)
            DetailGrid.DataSource = table
            If table.Rows.Count > 12 Then
                DetailGrid.Width = 286
            Else
                DetailGrid.Width = 270
            End If
            Dim headers As String() = New String() {"NO", "Ｇ数", "メダル", "保有数", "設定", "理由"}
            Dim aligns As String() = New String() {"L", "L", "L", "L", "L", "L"}
            Dim widths As Integer() = New Integer() {30, 38, 38, 38, 38, 48}
            _rivalGridBinder._isEditable = False
            _rivalGridBinder.ApplyTableStyle(DetailGrid, "GOMI1", headers, aligns, widths)
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub OnClearHistoryClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles HallResetButton.Click
        Try
            ' Nothing is deleted unless the user answers Yes.
            If (MsgBox("履歴を消去しますか？", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "履歴削除") = MsgBoxResult.Yes) Then
                Dim str As String
                str = "DELETE FROM KAT"
                ' The delete follows the same WriteToLogger routing as the inserts, so it clears the
                ' table that is actually being written to.
                If AppSettings.WriteToLogger Then
                    Logger.ExecuteCommand(str)
                Else
                    Database.ExecuteUpdate(str)
                End If
                ' StartNewGame recomputes RoundNumber from KAT, finds the table empty and sets it
                ' to 0, so this 1 lasts only until the next start.
                AppSettings.RoundNumber = 1
                AppSettings.PlayerTotal = 0
                AppSettings.RivalTotal = 0
                ' Re-enables Start so a fresh game can begin after the history is cleared.
                HallStartButton.Enabled = True
                LoadPlayerHistory()
                LoadRivalHistory()
            End If
        Catch ex As System.Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the first line of a file beside the executable, decodes it, drops its first two
    ''' characters and compares the rest with the value from mac.AdapterInfo.GetMac. A match sets
    ''' LicenseCode to 114.
    ''' </summary>
    Private Sub CheckLicense()
        Dim fileNo As Integer
        Dim filePath As String
        Dim macAddress As String
        Dim decoded As String
        Dim adapter As New mac.AdapterInfo
        Try
            macAddress = mac.AdapterInfo.GetMac("MINT")
            ' Replace compares case-sensitively by default. If the executable has another name,
            ' the path stays unchanged.
            filePath = Replace(Application.ExecutablePath, "Gets6.exe", "gt.dll")
            fileNo = FreeFile()
            FileOpen(fileNo, filePath, OpenMode.Input, OpenAccess.Read)
            LicenseLine = LineInput(fileNo)
            FileClose(fileNo)
            ' Mid from position 3 drops the first two characters. For example, "ABxyz" leaves
            ' "xyz".
            decoded = Mid(DecodeHeaderText(LicenseLine), 3)
            If macAddress = decoded Then
                LicenseCode = 114
            End If
        Catch ex As System.Exception
            ' On any error, such as a missing file, LicenseCode keeps its current value and
            ' ShowError reports the exception.
            ShowError(ex)
        End Try
    End Sub
End Class
