''' <summary>
''' Builds DataGrid table styles from per-column caption, format-code and width arrays, and reads
''' back a grid's current cell. CreateTableStyle turns each column's code into a check box, combo
''' box or colored text column. ApplyTableStyle installs the result on a grid, and BindComboColumn
''' then fills a combo column's list, so it needs a style already applied. Every text column shares
''' _table, which ResetTable rebuilds from another table's column names. Each text column also takes
''' _isEditable as its current-row highlight setting when it is created. Failures are written to the
''' application event log and usually yield Nothing instead of an exception.
''' </summary>
Public Class GridFormatter
    'Combo item names
    Private Cbo_Names As Collection = New Collection()
    'ComboBox column
    Private Cbo_Svr As ComboBoxColumn
    'Editable flag
    Public _isEditable As Boolean = True
    'DataSource for text columns
    Public _table As DataTable = New DataTable()

    ''' <summary>
    ''' Clears the shared table's rows and columns, then recreates one String column for each
    ''' Data_Combo column under the same name.
    ''' </summary>
    Public Sub ResetTable( _
		ByVal Data_Combo As DataTable)

        _table.Clear()

        Dim i As Integer

        For i = _table.Columns.Count - 1 To 0 Step -1
            _table.Columns.RemoveAt(i)
        Next
        For i = 0 To Data_Combo.Columns.Count - 1
            _table.Columns.Add(Data_Combo.Columns(i).ColumnName, GetType(String))
        Next

        Dim aNewRow As DataRow
        Dim j As Integer
        ' Runs from 0 to Rows.Count inclusive, so a three-row Data_Combo produces four rows, each
        ' holding an empty string in every column.
        For i = 0 To Data_Combo.Rows.Count
            aNewRow = _table.NewRow()
            For j = 0 To _table.Columns.Count - 1
                aNewRow(j) = ""
            Next
            _table.Rows.Add(aNewRow)
        Next

    End Sub

    ''' <summary>
    ''' The three arrays must have exactly one entry per table column. On a mismatch the error is
    ''' logged, a system-modal message box is shown, and Exit Try skips the Return so the function
    ''' yields Nothing. Each column's caption is overwritten with its Cols entry, which changes the
    ''' passed table itself.
    ''' </summary>
    Public Function CreateTableStyle( _
		ByRef Dgr_Main As DataTable, _
		ByVal Cols() As String, _
		ByVal Align() As String, _
		ByVal Wid() As Integer) _
		As DataGridTableStyle

        Dim C_Str As DataGridTableStyle = New DataGridTableStyle()
        Dim Pt_Box As CheckBoxColumn
        Dim Pt_Label As ColoredTextColumn

        Try

            '項目数チェック
            If Dgr_Main.Columns.Count - 1 <> Cols.GetUpperBound(0) Then
                EventLog.WriteEntry("FwDataGrid", "Cols() 項目数エラー", EventLogEntryType.Error)
                MsgBox("Cols()項目数エラー", vbSystemModal Or vbCritical, "データグリッド書式エラー")
                Exit Try
            End If
            If Dgr_Main.Columns.Count - 1 <> Wid.GetUpperBound(0) Then
                EventLog.WriteEntry("FwDataGrid", "Wid() 項目数エラー", EventLogEntryType.Error)
                MsgBox("Wid()項目数エラー", vbSystemModal Or vbCritical, "データグリッド書式エラー")
                Exit Try
            End If
            If Dgr_Main.Columns.Count - 1 <> Align.GetUpperBound(0) Then
                EventLog.WriteEntry("FwDataGrid", "Align() 項目数エラー", EventLogEntryType.Error)
                MsgBox("Align()項目数エラー", vbSystemModal Or vbCritical, "データグリッド書式エラー")
                Exit Try
            End If

            C_Str.MappingName = Dgr_Main.TableName

            Dim Cty As Integer

            For Cty = 0 To Dgr_Main.Columns.Count - 1

                Dgr_Main.Columns(Cty).Caption = Cols(Cty)

                Dim Strs As String

                ' The first character of the code, ignoring case, picks the column kind: B is a
                ' check box, X a combo box, and anything else, including \ and $, a colored text
                ' column.
                Strs = Left(Align(Cty).ToUpper, 1)
                Select Case Strs
                    Case "B"    'Only-Bool

                        Pt_Box = New CheckBoxColumn()
                        Pt_Box.HeaderText = Cols(Cty)
                        Pt_Box.MappingName = Dgr_Main.Columns(Cty).ColumnName
                        Pt_Box.Width = Wid(Cty)
                        Pt_Box.ReadOnly = False
                        Pt_Box.AllowNull = False
                        Pt_Box.Alignment = HorizontalAlignment.Center

                    Case "X"    '*List Box

                        Cbo_Svr = New ComboBoxColumn()
                        Cbo_Svr.HeaderText = Cols(Cty)
                        Cbo_Svr.MappingName = Dgr_Main.Columns(Cty).ColumnName
                        Cbo_Svr.Width = Wid(Cty)
                        Cbo_Svr.ReadOnly = False

                    Case Else   'Label
                        Pt_Label = New ColoredTextColumn()
                        Pt_Label.HeaderText = Cols(Cty)
                        Pt_Label.MappingName = Dgr_Main.Columns(Cty).ColumnName
                        Pt_Label.Width = Wid(Cty)
                        Pt_Label.ReadOnly = False
                        Pt_Label.NullText = ""

                        Pt_Label.HighlightCurrentRow = _isEditable
                        Pt_Label.Table = _table

                        ' Characters after the first give the decimal places. "R3" takes "3", adds
                        ' 2 and cuts the pattern to "0.000", three decimals. A non-numeric tail
                        ' makes CInt throw, which the outer Catch logs.
                        If Align(Cty).Length > 1 Then
                            Pt_Label.Alignment = HorizontalAlignment.Right
                            Pt_Label.Alignment = HorizontalAlignment.Center
                            Pt_Label.Format = Left("0.00000000000000000000000", CInt(Mid(Align(Cty), 2)) + 2)
                        End If

                End Select

                '文字寄り設定(Grid or Combo or Box)
                Select Case Left(Align(Cty), 1)
                    ' This match is on the raw first character, so both cases are listed. It acts
                    ' on the Pt_Box or Pt_Label created for this column in the first Select,
                    ' because the letters agree.
                    Case "B", "b"
                        Pt_Box.Alignment = HorizontalAlignment.Center
                    Case "C", "c"
                        Pt_Label.Alignment = HorizontalAlignment.Center
                        Pt_Label.TextBox.TextAlign = HorizontalAlignment.Center
                        Pt_Label.TextAlignment = HorizontalAlignment.Center
                    Case "L", "l"
                        Pt_Label.Alignment = HorizontalAlignment.Left
                        Pt_Label.Alignment = HorizontalAlignment.Center
                        Pt_Label.TextBox.TextAlign = HorizontalAlignment.Left
                        Pt_Label.TextAlignment = HorizontalAlignment.Left
                    Case "R", "r"
                        Pt_Label.Alignment = HorizontalAlignment.Right
                        Pt_Label.Alignment = HorizontalAlignment.Center
                        Pt_Label.TextBox.TextAlign = HorizontalAlignment.Right
                        Pt_Label.TextAlignment = HorizontalAlignment.Right
                    ' The \ and $ codes both right-align and set a thousands-grouped CellFormat,
                    ' and only the $ pattern has two decimals.
                    Case "\"
                        Pt_Label.Alignment = HorizontalAlignment.Right
                        Pt_Label.Alignment = HorizontalAlignment.Center
                        Pt_Label.TextBox.TextAlign = HorizontalAlignment.Right
                        Pt_Label.TextAlignment = HorizontalAlignment.Right
                        Pt_Label.CellFormat = "\\###,###,###,###,##0"
                    Case "$"
                        Pt_Label.Alignment = HorizontalAlignment.Right
                        Pt_Label.Alignment = HorizontalAlignment.Center
                        Pt_Label.TextBox.TextAlign = HorizontalAlignment.Right
                        Pt_Label.TextAlignment = HorizontalAlignment.Right
                        Pt_Label.CellFormat = "$###,###,###,###,##0.00"

                End Select

                '読み取り専用設定(Grid or Combo or Box)
                Strs = Left(Align(Cty), 1)
                ' Lower-case c, l, r or b make the column read-only. Upper-case letters keep the
                ' ReadOnly False set above, so the letter's case alone decides whether the column
                ' can be edited.
                Select Case Strs
                    Case "c"
                        Pt_Label.ReadOnly = True
                    Case "l", "r"
                        Pt_Label.ReadOnly = True
                    Case "b"
                        Pt_Box.ReadOnly = True
                End Select

                '書式反映
                Strs = Left(Align(Cty).ToUpper, 1)
                ' Adds the object built in this iteration. X columns come from Cbo_Svr, which
                ' therefore keeps only the last combo column made.
                Select Case Strs
                    Case "B"    'Only-Bool
                        C_Str.GridColumnStyles.Add(Pt_Box)
                    Case "X"    '*List Box
                        C_Str.GridColumnStyles.Add(Cbo_Svr)
                    Case Else   'Label
                        C_Str.GridColumnStyles.Add(Pt_Label)
                End Select

            Next

            ' Turning off AllowNew on the default view stops the grid from offering a row for new
            ' records.
            Dgr_Main.DefaultView.AllowNew = False

            Return (C_Str)
        Catch Ec As Exception
            ' Any other exception, for example an index beyond an array, is logged under another
            ' source name and also leaves the result as Nothing.
            EventLog.WriteEntry("FwClientUtil", Ec.ToString(), EventLogEntryType.Error)
        End Try

    End Function

    Public Sub ApplyTableStyle(ByRef Dgr_Main As DataGrid, ByVal Prm_Evt As String, ByVal Map() As String, ByVal Disp() As String, ByVal Wids() As Integer)

        Dim Nld As New DataGridTableStyle
        ' The grid's DataSource is passed as the DataTable parameter, so the grid must be bound
        ' directly to a DataTable, and the caption changes land on that bound table.
        Nld = CreateTableStyle(Dgr_Main.DataSource, Map, Disp, Wids)
        ' Nothing comes back after a format error has been reported; the grid keeps its styles.
        If Nld Is Nothing Then Exit Sub

        ' Clearing removes every style, not just the matching one, so the new style can then be
        ' added under a mapping name already in use.
        If Dgr_Main.TableStyles.Contains(Nld.MappingName) Then
            Dgr_Main.TableStyles.Clear()
        End If

        Dgr_Main.TableStyles.Add(Nld)

    End Sub

    Public Sub BindComboColumn( _
		ByRef Dgr_Main As DataGrid, _
		ByVal Prm_Evt As String, _
		ByVal Names As Collection)

        Dim Cbo_Col As ComboBoxColumn
        Dim Map_Style As New DataGridTableStyle

        Try
            ' Uses the first table style and looks up the column by the name in Prm_Evt. A missing
            ' style, an unknown name or a non-combo column ends in an exception, which is logged
            ' and leaves the list unchanged.
            Map_Style = Dgr_Main.TableStyles(0)
            Cbo_Col = CType(Map_Style.GridColumnStyles(Prm_Evt), ComboBoxColumn)

            CType(Cbo_Col.EditComboBox, ListControl).DataSource = Names

        Catch Eg As Exception
            EventLog.WriteEntry("FwClientUtil", Eg.ToString, EventLogEntryType.Error)
        End Try

    End Sub

    Public Function GetCurrentCellText( _
		ByRef Dgr_Main As DataGrid) _
		As String()

        ' The array has four slots, but only slots 0 to 2 are filled: the current row's
        ' first-column value, the current column's header from the first table style, and the
        ' current cell's value. Slot 3 stays Nothing.
        Dim SearchData(3) As String
        Try
            ' A DBNull cell makes CStr throw, so the error is logged and the function returns
            ' Nothing.
            SearchData(0) = CStr(Dgr_Main.Item(Dgr_Main.CurrentCell.RowNumber, 0))
            SearchData(1) = Dgr_Main.TableStyles(0).GridColumnStyles(Dgr_Main.CurrentCell.ColumnNumber).HeaderText
            SearchData(2) = CStr(Dgr_Main.Item(Dgr_Main.CurrentCell.RowNumber, Dgr_Main.CurrentCell.ColumnNumber))

            Return SearchData
        Catch Eg As Exception
            EventLog.WriteEntry("FwClientUtil", Eg.ToString, EventLogEntryType.Error)
        End Try

    End Function

    Public Function GetCurrentCellPosition(ByRef Dgr_Main As DataGrid) As Integer()
        'Get CurrentCell position

        Dim NowCell(2) As Integer
        ' Slot 0 gets the row and slot 1 the column. The array has three slots, so slot 2 stays 0.
        Try
            NowCell(0) = Dgr_Main.CurrentCell.RowNumber
            NowCell(1) = Dgr_Main.CurrentCell.ColumnNumber

            Return NowCell
        Catch Eg As Exception
            EventLog.WriteEntry("FwClientUtil", Eg.ToString, EventLogEntryType.Error)
        End Try

    End Function

End Class
