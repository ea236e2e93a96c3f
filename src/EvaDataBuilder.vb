''' <summary>
''' Turns a sectioned text spec into outcome tables. The spec's odds are loaded into the database
''' tables TBL and DBL, converted to slot counts out of 65536, and written to a per-machine .dat
''' file. ParseSpecFile reads such a file and scatters each outcome into random empty slots of
''' Table, indexed by mode and confidence. DrawEntry then picks one slot per draw and tallies hits,
''' and ExportEvaData copies every filled slot to a SQL table. Names map to table indexes by their
''' position in Modes, Confidences, Payouts and Bonuses, so those lists must be loaded before Mode,
''' Confidence or drawing are used.
''' </summary>
Public Class EvaDataBuilder
    Public ConfidenceCount, ModeCount, BonusCount, PayoutCount, ModeIndex, ConfidenceIndex, LineCount As Integer
    Public MacAddress, CurrentMode As String
    ''' <summary>
    ''' Indexed by mode, confidence and slot; only slots 0 to 65535 are ever filled or read. Each
    ''' filled slot holds "payout:bonus:pay", and an empty string means no outcome.
    ''' </summary>
    Public Table(6, 8, 65536) As String
    ''' <summary>
    ''' Tallies indexed by a name's position in Payouts or Bonuses, so at most five names per list
    ''' can be counted.
    ''' </summary>
    Public BonusHits(4), PayoutHits(4), BonusPayoutHits(4) As Integer
    ''' <summary>
    ''' Turned into the database password by DecodeKey when Link is created.
    ''' </summary>
    Private encodedKey As String = "<encoded-database-password>"
    ''' <summary>
    ''' Holds up to 1000 lines of the file read most recently, and the import sections index into it
    ''' by line number.
    ''' </summary>
    Private specLines(1000) As String
    ''' <summary>
    ''' Filled by FillRandomValues; DrawEntry reads entry index when IsSeeded is True, so the same
    ''' draw sequence can be replayed.
    ''' </summary>
    Private seededValues(10000) As Double
    Public Modes As New ArrayList
    Public Confidences As New ArrayList
    Public Payouts As New ArrayList
    Public Bonuses As New ArrayList
    Public Yields As New ArrayList
    ''' <summary>
    ''' Parallel to Bonuses: the pay at position k belongs to the bonus at position k.
    ''' </summary>
    Private bonusPays As New ArrayList
    Public IsSeeded As Boolean = False
    Public Remark As String
    ''' <summary>
    ''' Opened when the object is constructed, so DecodeKey runs inside a field initializer and may
    ''' rely only on its argument.
    ''' </summary>
    Public Link As New AccessDatabase(".\data\Eva22.mdb", DecodeKey(encodedKey))

    Public Property Mode() As String
        Get
            Return CurrentMode
        End Get
        Set(ByVal Value As String)
            CurrentMode = Value
            ' IndexOf gives -1 for a name not in Modes, so Modes must be loaded before the mode is
            ' set.
            ModeIndex = Modes.IndexOf(CurrentMode)
        End Set
    End Property

    Public Property Confidence() As String
        Get
            Return currentConfidence
        End Get
        Set(ByVal Value As String)
            currentConfidence = Value
            ' Same lookup as Mode; DrawEntry uses both indexes, so both properties must be set
            ' before drawing.
            ConfidenceIndex = Confidences.IndexOf(currentConfidence)
        End Set
    End Property

    Private currentConfidence As String

    Public Sub ResetCounters()
        Array.Clear(PayoutHits, 0, PayoutHits.Length)
        Array.Clear(BonusHits, 0, BonusHits.Length)
        Array.Clear(BonusPayoutHits, 0, BonusPayoutHits.Length)
    End Sub

    Public Sub FillRandomValues()
        Dim i As Integer
        Remark = ""
        ' Fills all 10001 entries, so DrawEntry accepts indexes 0 to 10000 while seeded.
        For i = 0 To 10000
            seededValues(i) = Rnd()
        Next
    End Sub

    Public Sub DrawEntry(ByVal index As Integer, ByRef payout As String, ByRef bonus As String, ByRef pay As Integer)
        Dim entry, parts() As String
        Dim slot As Integer
        If IsSeeded Then
            ' Rnd is in [0, 1), so Int(r*65536) is 0 to 65535 and the subtraction maps it onto the
            ' same range reversed. For example, r=0 gives slot 65535.
            slot = 65535 - CInt(Int(seededValues(index) * 65536))
        Else
            slot = 65535 - CInt(Int(Rnd() * 65536))
        End If
        entry = Table(ModeIndex, ConfidenceIndex, slot)
        ' An unfilled slot is a miss; it returns "X" for both names and is not counted.
        If entry = "" Then
            payout = "X"
            bonus = "X"
            pay = 0
        Else
            parts = Split(entry, ":")
            payout = parts(0) : bonus = parts(1) : pay = CInt(parts(2))
            ' In mode "B" only the payout is counted, in BonusPayoutHits. In other modes payouts
            ' and bonuses go to their own tallies, and "X" means the part is absent.
            If CurrentMode <> "B" And payout <> "X" Then PayoutHits(Payouts.IndexOf(payout)) += 1
            If CurrentMode <> "B" And bonus <> "X" Then BonusHits(Bonuses.IndexOf(bonus)) += 1
            If CurrentMode = "B" And payout <> "X" Then BonusPayoutHits(Payouts.IndexOf(payout)) += 1
        End If
    End Sub

    Public Sub ImportSpecFile(ByVal fileName As String)
        Dim fileNo, i, result As Integer
        Dim line, sql As String
        Try
            fileNo = FreeFile()
            ' Reads from the spec folder, unlike ParseSpecFile, which takes a full path and strips
            ' spaces.
            FileOpen(fileNo, ".\spec\" & fileName, OpenMode.Input, OpenAccess.Read)
            Try
                For i = 0 To 999
                    specLines(i) = LineInput(fileNo)
                    If EOF(fileNo) Then Exit For
                Next
            Finally
                FileClose(fileNo)
            End Try
            ' When EOF ends the loop at i, i+1 lines were read.
            LineCount = i + 1
            MacAddress = specLines(0)
            CurrentMode = specLines(1)
            Modes.Add(CurrentMode)
            ' Removes earlier rows for this machine and mode from both tables, so importing the
            ' same file again replaces its data.
            sql = "DELETE FROM TBL WHERE MAC='" & SqlText(MacAddress) & "' AND MODE='" & SqlText(CurrentMode) & "'"
            result = Link.ExecuteUpdate(sql)
            sql = "DELETE FROM DBL WHERE MAC='" & SqlText(MacAddress) & "' AND MODE='" & SqlText(CurrentMode) & "'"
            result = Link.ExecuteUpdate(sql)
            ' Sections are handled in file order. [DBLBIT] uses the bonus names and the payout
            ' rows' N values, so [BONUS] and [KOYAKU] must come before it.
            For i = 0 To LineCount - 1
                line = specLines(i)
                If line = "[BONUS]" Then
                    ImportBonusSection(i)
                ElseIf line = "[KOYAKU]" Then
                    ImportPayoutSection(i)
                    ' Keeps each row's slot count from before any double section reduces N.
                    sql = "UPDATE TBL SET N0=N WHERE MAC='" & SqlText(MacAddress) & "' AND MODE='" & SqlText(CurrentMode) & "'"
                    result = Link.ExecuteUpdate(sql)
                ElseIf line = "[DBLBIT]" Then
                    ImportDoubleSection(i)
                End If
            Next
            WriteDataFile()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Public Function GetPay(ByVal bonus As String) As Integer
        ' Looks up the pay at the bonus's list position and converts the stored text to an
        ' integer.
        Return CInt(bonusPays(Bonuses.IndexOf(bonus)))
    End Function

    Public Sub ParseSpecFile(ByVal path As String)
        Dim fileNo, i As Integer
        Dim entry, bonus, confidenceName, payout As String
        Dim modeNo, confNo As Integer
        ' Starts from an empty table, because placement below only writes into empty slots.
        Array.Clear(Table, 0, Table.Length)
        fileNo = FreeFile() : FileOpen(fileNo, path, OpenMode.Input, OpenAccess.Read)
        Try
            For i = 0 To 999
                specLines(i) = LineInput(fileNo)
                ' Strips spaces so the ", " separators written by WriteDataFile split cleanly.
                specLines(i) = Replace(specLines(i), " ", "")
                If EOF(fileNo) Then Exit For
            Next
        Finally
            FileClose(fileNo)
        End Try
        LineCount = i + 1
        MacAddress = specLines(0)
        Dim fields() As String
        fields = Split(specLines(1), ",")
        ModeCount = CInt(fields(0)) : ConfidenceCount = CInt(fields(1)) : PayoutCount = CInt(fields(2)) : BonusCount = CInt(fields(3))
        fields = Split(specLines(2), ",")
        For i = 0 To ModeCount - 1 : Modes.Add(fields(i)) : Next
        fields = Split(specLines(3), ",")
        For i = 0 To ConfidenceCount - 1 : Confidences.Add(fields(i)) : Next
        fields = Split(specLines(4), ",")
        For i = 0 To PayoutCount - 1 : Payouts.Add(fields(i)) : Next
        fields = Split(specLines(5), ",")
        For i = 0 To BonusCount - 1 : Bonuses.Add(fields(i)) : Next
        fields = Split(specLines(6), ",")
        For i = 0 To BonusCount - 1 : bonusPays.Add(fields(i)) : Next
        For i = 7 To LineCount - 1
            ' Row columns follow TBL: MAC, MODE, CONF, KOY, BON, P, N0, N, PAY. Here 1 is the
            ' mode, 2 the confidence, 3 the payout, 4 the bonus, 7 the slot count N and 8 the pay.
            fields = Split(specLines(i), ",") : CurrentMode = fields(1) : confidenceName = fields(2) : payout = fields(3) : bonus = fields(4)
            Dim count, pay As Integer
            count = CInt(fields(7))
            pay = CInt(fields(8))
            ' An empty payout or bonus column was written from TBL's '' and becomes "X", the
            ' marker DrawEntry treats as absent.
            If payout = "" Then payout = "X"
            If bonus = "" Then bonus = "X"
            entry = payout & ":" & bonus & ":" & pay
            modeNo = Modes.IndexOf(CurrentMode) : confNo = Confidences.IndexOf(confidenceName)
            Dim slot, n As Integer
            ' Places count copies, each in a randomly chosen empty slot. For example, N=256 fills
            ' 256 of the 65536 slots, a 1 in 256 chance per draw. The retry loop only ends if an
            ' empty slot remains.
            For n = 0 To count - 1
                Do
                    slot = CInt(Int(Rnd() * 65536))
                Loop Until (Table(modeNo, confNo, slot) = "")
                Table(modeNo, confNo, slot) = entry
            Next
        Next
    End Sub

    Public Sub ExportEvaData(ByVal modeName As String, ByVal confidenceName As String)
        Dim modeNo, confNo, slot As Integer
        Dim sql, entry As String
        Dim dataAccess As New SqlDataAccess
        dataAccess.BuildConnectionString("SILK", "SLOT")
        ' Clears the whole target table first, then the loops go through every mode and confidence
        ' in the lists, taking modeName and confidenceName from them.
        sql = "DELETE FROM TBL_EVA" : dataAccess.ExecuteCommand(sql)
        For modeNo = 0 To Modes.Count - 1
            modeName = CStr(Modes.Item(modeNo))
            For confNo = 0 To Confidences.Count - 1
                confidenceName = CStr(Confidences.Item(confNo))
                For slot = 0 To 65535
                    entry = Table(modeNo, confNo, slot)
                    If entry <> "" Then
                        Dim parts() As String
                        parts = Split(entry, ":")
                        ' Stores the raw slot index, the payout and the bonus; the pay part of the
                        ' entry is not exported.
                        sql = "INSERT INTO TBL_EVA VALUES('" & SqlText(modeName) & "','" & SqlText(confidenceName) & "', " & slot & ",'" & SqlText(parts(0)) & "','" & SqlText(parts(1)) & "')"
                        dataAccess.ExecuteCommand(sql)
                    End If
                Next
            Next
        Next
        Beep()
    End Sub

    Private Sub WriteDataFile()
        Dim bonusList, confidenceList, fileName As String
        Dim fileNo, i, row, col As Integer
        Dim payoutList, modeList, payList, text, sql As String
        Dim data As New DataTable
        Try
            ModeCount = Modes.Count
            For i = 0 To ModeCount - 1 : modeList += Modes.Item(i) & "," : Next
            ' Removes the trailing comma. Each list needs at least one entry, or the trim fails
            ' and the catch shows the error.
            modeList = Mid(modeList, 1, modeList.Length - 1)
            ConfidenceCount = Confidences.Count
            For i = 0 To ConfidenceCount - 1 : confidenceList += Confidences.Item(i) & "," : Next
            confidenceList = Mid(confidenceList, 1, confidenceList.Length - 1)
            PayoutCount = Payouts.Count
            For i = 0 To PayoutCount - 1 : payoutList += Payouts.Item(i) & "," : Next
            payoutList = Mid(payoutList, 1, payoutList.Length - 1)
            BonusCount = Bonuses.Count
            For i = 0 To BonusCount - 1 : bonusList += Bonuses.Item(i) & "," : Next
            bonusList = Mid(bonusList, 1, bonusList.Length - 1)
            For i = 0 To BonusCount - 1 : payList += bonusPays.Item(i) & "," : Next
            payList = Mid(payList, 1, payList.Length - 1)
            text = MacAddress & vbCrLf
            text += ModeCount & "," & ConfidenceCount & "," & PayoutCount & "," & BonusCount & vbCrLf
            text += modeList & vbCrLf
            text += confidenceList & vbCrLf
            text += payoutList & vbCrLf
            text += bonusList & vbCrLf
            text += payList & vbCrLf
            ' Selects every mode of this machine. The ordering groups rows by mode, confidence,
            ' payout and bonus, and each row becomes one comma line that ParseSpecFile treats as a
            ' table row.
            sql = "SELECT * FROM TBL WHERE MAC='" & SqlText(MacAddress) & "' ORDER BY MODE,CONF,KOY,BON"
            data = Link.QueryTable(sql)
            For row = 0 To data.Rows.Count - 1
                For col = 0 To data.Columns.Count - 1
                    text += data.Rows(row).Item(col) & ", "
                Next
                ' Drops the trailing ", " after the last column.
                text = Mid(text, 1, text.Length - 2) & vbCrLf
            Next
            fileName = ".\data\" & MacAddress & ".dat"
            fileNo = FreeFile()
            FileOpen(fileNo, fileName, OpenMode.Output, OpenAccess.Write)
            Print(fileNo, text)
            FileClose(fileNo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub ImportBonusSection(ByVal index As Integer)
        Dim j, k, result As Integer
        Dim sql As String
        Dim fields() As String
        Try
            ' Like the payouts, the bonuses and their pays follow the file being imported.
            Bonuses.Clear()
            bonusPays.Clear()
            fields = Split(specLines(index + 1), ",")
            For j = 0 To fields.Length - 1
                ' Duplicate names are added once, but BonusCount still counts every field, so
                ' column k+1 below pairs with the k-th listed name.
                If Bonuses.IndexOf(fields(j)) < 0 Then Bonuses.Add(fields(j))
            Next
            BonusCount = fields.Length
            fields = Split(specLines(index + 2), ",")
            For j = 0 To fields.Length - 1 : bonusPays.Add(fields(j)) : Next
            ' Reads at most 98 rows and stops at the next line beginning with "[" or at the end of
            ' the file.
            For j = index + 3 To Math.Min(index + 100, LineCount - 1)
                If Mid(specLines(j), 1, 1) = "[" Then Exit For
                fields = Split(specLines(j), ",")
                If Confidences.IndexOf(fields(0)) < 0 Then Confidences.Add(fields(0))
                For k = 0 To BonusCount - 1
                    ' A bonus row has an empty KOY. P comes from the file, and N0, N and PAY start
                    ' at zero.
                    sql = "INSERT INTO TBL VALUES ('" & SqlText(MacAddress) & "','" & SqlText(CurrentMode) & "','" & SqlText(fields(0)) & "','','" & SqlText(Bonuses.Item(k)) & "'," & SqlNumber(fields(k + 1)) & ",0,0,0 ) "
                    result = Link.ExecuteUpdate(sql)
                Next
            Next
            ConfidenceCount = Confidences.Count
            ' Converts odds into slots out of 65536. For example, P=256 gives N=256 and P=8 gives
            ' N=8192. Rows with P of zero or less keep N=0 and are never placed.
            sql = "UPDATE TBL SET N=ROUND(65536/P,0) WHERE MAC='" & SqlText(MacAddress) & "' AND MODE='" & SqlText(CurrentMode) & "' AND P>0"
            result = Link.ExecuteUpdate(sql)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub ImportPayoutSection(ByVal index As Integer)
        Dim j, k, result As Integer
        Dim sql As String
        Dim fields() As String
        Try
            Payouts.Clear()
            ' Payout names are not deduplicated. Column k+1 of each row belongs to the k-th name
            ' and is stored with the k-th yield as PAY.
            fields = Split(specLines(index + 1), ",")
            For j = 0 To fields.Length - 1
                Payouts.Add(fields(j))
            Next
            PayoutCount = fields.Length
            Yields.Clear()
            fields = Split(specLines(index + 2), ",")
            For j = 0 To fields.Length - 1 : Yields.Add(fields(j)) : Next
            For j = index + 3 To Math.Min(index + 100, LineCount - 1)
                If Mid(specLines(j), 1, 1) = "[" Then Exit For
                fields = Split(specLines(j), ",")
                For k = 0 To PayoutCount - 1
                    ' A payout row has an empty BON, which is how the double section finds it
                    ' later.
                    sql = "INSERT INTO TBL VALUES ('" & SqlText(MacAddress) & "','" & SqlText(CurrentMode) & "','" & SqlText(fields(0)) & "','" & SqlText(Payouts.Item(k)) & "','',"
                    sql += SqlNumber(fields(k + 1)) & ",0,0," & SqlNumber(Yields.Item(k)) & " ) "
                    result = Link.ExecuteUpdate(sql)
                Next
            Next
            ' Rewrites N for all of this machine and mode's rows with P>0, so bonus rows get their
            ' N again from the same P.
            sql = "UPDATE TBL SET N=ROUND(65536/P,0) WHERE MAC='" & SqlText(MacAddress) & "' AND MODE='" & SqlText(CurrentMode) & "' AND P>0"
            result = Link.ExecuteUpdate(sql)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    '倍賭
    Private Sub ImportDoubleSection(ByVal index As Integer)
        Dim j, k As Integer
        Dim payoutName As String
        Dim rate, result As Integer
        Dim sql As String
        Dim fields() As String
        Try
            ' The first line gives the payout name and the pay for its combined rows; the line
            ' after it is skipped, and data rows start two lines later.
            fields = Split(specLines(index + 1), ",")
            payoutName = fields(0) : rate = CInt(fields(1))
            For j = index + 3 To Math.Min(index + 100, LineCount - 1)
                If Mid(specLines(j), 1, 1) = "[" Then Exit For
                fields = Split(specLines(j), ",")
                For k = 0 To BonusCount - 1
                    ' Each row holds a confidence, P1, then one P2 per bonus. BonusCount and the
                    ' bonus names come from the [BONUS] section imported before.
                    sql = "INSERT INTO DBL VALUES ('" & SqlText(MacAddress) & "','" & SqlText(CurrentMode) & "','" & SqlText(fields(0)) & "','" & SqlText(payoutName) & "','" & SqlText(Bonuses.Item(k)) & "'," & SqlNumber(fields(1)) & "," & SqlNumber(fields(k + 2)) & ",0,0," & rate & " ) "
                    result = Link.ExecuteUpdate(sql)
                Next
            Next
            ' N0 takes the slot count of the matching payout row, the one with that payout name
            ' and an empty bonus.
            sql = "UPDATE DBL  SET DBL.N0=TBL.N FROM DBL, TBL WHERE TBL.MODE='" & SqlText(CurrentMode) & "' AND  DBL.MAC=TBL.MAC AND DBL.CONF=TBL.CONF AND DBL.KOY=TBL.KOY AND TBL.BON='' AND TBL.KOY='" & SqlText(payoutName) & "'"
            result = Link.ExecuteUpdate(sql)
            ' P1 and P2 act as percentages of N0. For example, P1=50, P2=20 and N0=1000 gives
            ' 50*20*1000/100/100 = 100 combined slots.
            sql = "UPDATE DBL SET N=ROUND(P1*P2*N0/100/100,0) WHERE MODE='" & SqlText(CurrentMode) & "'"
            result = Link.ExecuteUpdate(sql)
            ' Takes each combined row's slots away from the plain bonus row with the same
            ' confidence and bonus.
            sql = "UPDATE TBL SET TBL.N=TBL.N-DBL.N FROM TBL,DBL WHERE  TBL.MODE='" & SqlText(CurrentMode) & "' AND DBL.MAC=TBL.MAC AND DBL.CONF=TBL.CONF AND DBL.BON=TBL.BON AND DBL.KOY='" & SqlText(payoutName) & "' AND TBL.KOY=''"
            result = Link.ExecuteUpdate(sql)
            ' This must run before the insert below, or the new combined rows would be reduced
            ' too. Only this machine's rows that have combined rows are reduced.
            sql = "UPDATE TBL SET TBL.N=TBL.N-(SELECT SUM(DBL.N) FROM DBL WHERE DBL.MAC=TBL.MAC AND DBL.CONF=TBL.CONF AND DBL.KOY=TBL.KOY) WHERE KOY='" & SqlText(payoutName) & "' AND MODE='" & SqlText(CurrentMode) & "' AND MAC='" & SqlText(MacAddress) & "' AND EXISTS (SELECT * FROM DBL WHERE DBL.MAC=TBL.MAC AND DBL.CONF=TBL.CONF AND DBL.KOY=TBL.KOY)"
            result = Link.ExecuteUpdate(sql)
            ' Adds the combined outcomes as TBL rows with both names set, with PAY set to the
            ' section's pay. Rows whose N rounded to zero are left out.
            sql = "INSERT INTO TBL SELECT MAC,MODE,CONF,KOY,BON,65536/N,N0,N,PAY FROM DBL WHERE KOY='" & SqlText(payoutName) & "' AND N>0"
            result = Link.ExecuteUpdate(sql)
            ' Empties DBL entirely, since every value needed from it is now in TBL.
            sql = "DELETE FROM DBL"
            result = Link.ExecuteUpdate(sql)
            ' P is recomputed from the final N for every row of this machine. For example, N=100
            ' gives P=655.36.
            sql = "UPDATE TBL SET P=ROUND(65536.0/N,2) WHERE N>0 AND MAC='" & SqlText(MacAddress) & "'"
            result = Link.ExecuteUpdate(sql)
        Catch ex As Exception
            ' Adds the last statement to the message to show which step failed.
            MsgBox(ex.ToString & sql)
        End Try
    End Sub

    Public Function DecodeKey(ByVal encoded As String) As String
        Dim c As Char
        Dim pos, code As Integer
        Dim decoded As String
        Try
            ' Each position is shifted down once by (position Mod 4), since Mod binds tighter than
            ' minus. The three passes cover positions 1, 4, 7 and so on, then 2, 5, 8, then 3, 6,
            ' 9. For example, position 5 is lowered by 1 and position 4 by 0.
            For pos = 1 To encoded.Length Step 3
                c = CChar(Mid(encoded, pos, 1))
                code = Asc(c) - pos Mod 4
                Mid(encoded, pos, 1) = Chr(code)
            Next
            For pos = 2 To encoded.Length Step 3
                c = CChar(Mid(encoded, pos, 1))
                code = Asc(c) - pos Mod 4
                Mid(encoded, pos, 1) = Chr(code)
            Next
            For pos = 3 To encoded.Length Step 3
                c = CChar(Mid(encoded, pos, 1))
                code = Asc(c) - pos Mod 4
                Mid(encoded, pos, 1) = Chr(code)
            Next
            ' The first six decoded characters are dropped, and the rest is returned.
            decoded = Mid(encoded, 7)
        Catch ex As Exception
        End Try
        Return decoded
    End Function

    Private Function SqlText(ByVal value As Object) As String
        ' Doubles each single quote so a value stays inside its quoted SQL literal.
        Return Replace(CStr(value), "'", "''")
    End Function

    Private Function SqlNumber(ByVal value As Object) As String
        ' Parses with the invariant culture and writes the round-trip form, so the SQL always has
        ' a "." decimal point. Text that is not a number throws, and the calling section's catch
        ' shows the error.
        Return Double.Parse(CStr(value), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture).ToString("R", Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
