''' <summary>The grid styles' align codes and painting, and the database stand-in's error path.</summary>
Public Class PartsTests

    <Fact>
    Public Sub AlignCodesPickTheColumnKindFormatAndEditabilityAndAMismatchIsRefused()
        Dim session = Ui.Run(Sub(u)
                                 Dim table As New DataTable
                                 For Each name As String In New String() {"A", "B", "C", "D", "E"}
                                     table.Columns.Add(name)
                                 Next
                                 Dim formatter As New GridFormatter
                                 ' Each align code picks a column kind: B gives a check box, X a
                                 ' combo box, c read-only centred text, R2 editable right-aligned
                                 ' text formatted 0.00, and a backslash a grouped whole-number
                                 ' cell format with that sign in front.
                                 Dim style = formatter.CreateTableStyle(table, New String() {"a", "b", "c", "d", "e"}, New String() {"B", "X", "c", "R2", "\"}, New Integer() {10, 10, 10, 10, 10})
                                 Assert.IsType(Of CheckBoxColumn)(style.GridColumnStyles(0))
                                 Assert.IsType(Of ComboBoxColumn)(style.GridColumnStyles(1))
                                 Dim readOnlyText = DirectCast(style.GridColumnStyles(2), ColoredTextColumn)
                                 Assert.True(readOnlyText.ReadOnly)
                                 Assert.Equal(HorizontalAlignment.Center, readOnlyText.TextAlignment)
                                 Dim decimals = DirectCast(style.GridColumnStyles(3), ColoredTextColumn)
                                 Assert.False(decimals.ReadOnly)
                                 Assert.Equal("0.00", decimals.Format)
                                 Assert.Equal(HorizontalAlignment.Right, decimals.TextAlignment)
                                 Assert.Equal("\\###,###,###,###,##0", DirectCast(style.GridColumnStyles(4), ColoredTextColumn).CellFormat)
                                 ' The header text given for each column is also written to that
                                 ' table column's caption.
                                 Assert.Equal("d", table.Columns(3).Caption)
                                 ' A single align code for five columns is refused: the method
                                 ' returns Nothing and shows the count error box.
                                 Assert.Null(formatter.CreateTableStyle(table, New String() {"a", "b", "c", "d", "e"}, New String() {"L"}, New Integer() {10, 10, 10, 10, 10}))
                                 ' Applied to a grid, the refused style leaves the grid as it was.
                                 Dim grid As New DataGrid With {.DataSource = table}
                                 ' The same mismatch passed to ApplyTableStyle shows a second box
                                 ' and adds no table style to the grid.
                                 formatter.ApplyTableStyle(grid, "GOMI1", New String() {"a", "b", "c", "d", "e"}, New String() {"L"}, New Integer() {10, 10, 10, 10, 10})
                                 Assert.Equal(0, grid.TableStyles.Count)
                             End Sub)
        ' The two identical boxes come one from each refused call.
        Assert.Equal(New String() {"データグリッド書式エラー:Align()項目数エラー", "データグリッド書式エラー:Align()項目数エラー"}, session.Boxes.ToArray())
    End Sub

    <Fact>
    Public Sub CellsWithANullMarkerOrANullValueUnderAFormatAreStillPainted()
        Dim session = Ui.Run(Sub(u)
                                 Dim table As New DataTable
                                 table.Columns.Add("A")
                                 table.Columns.Add("B")
                                 table.Rows.Add("x", DBNull.Value)
                                 ' The formatter is set to not editable before it takes the table.
                                 Dim formatter As New GridFormatter With {._isEditable = False}
                                 formatter.ResetTable(table)
                                 ' The first cell is set to DBNull through the formatter's _table,
                                 ' so the L column paints a null marker while the backslash column
                                 ' paints a null value under its format.
                                 formatter._table.Rows(0)(0) = DBNull.Value
                                 Dim form As New Form
                                 Dim grid As New DataGrid With {.Dock = DockStyle.Fill}
                                 form.Controls.Add(grid)
                                 ' The form is shown so that the grid has a handle and a real size
                                 ' before it is drawn to a bitmap.
                                 form.Show()
                                 grid.DataSource = table
                                 formatter.ApplyTableStyle(grid, "GOMI1", New String() {"a", "b"}, New String() {"L", "\"}, New Integer() {60, 60})
                                 Dim picture As New Drawing.Bitmap(grid.Width, grid.Height)
                                 grid.DrawToBitmap(picture, New Drawing.Rectangle(0, 0, grid.Width, grid.Height))
                                 For column As Integer = 0 To 1
                                     Dim cell = grid.GetCellBounds(0, column)
                                     ' A pixel two points inside each cell must carry the
                                     ' WhiteSmoke background, which shows that both null cells
                                     ' were painted rather than skipped.
                                     Assert.Equal(Drawing.Color.WhiteSmoke.ToArgb(), picture.GetPixel(cell.X + 2, cell.Y + 2).ToArgb())
                                 Next
                             End Sub)
        Assert.Empty(session.Boxes)
    End Sub

    <Fact>
    Public Sub APasswordDatabaseOpensAndFailingSqlAndAMissingDatabaseRaiseTheEngineMessage()
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 ' SQLite returns integers as 64-bit values, so SELECT 1 comes
                                 ' back as 1L; the password is accepted and not used to open the
                                 ' file.
                                 Assert.Equal(1L, New AccessDatabase(IO.Path.Combine("data", "Eva22.mdb"), "secret").QueryScalar("SELECT 1"))
                                 ' The SQLite failure is rethrown as an OleDbException that keeps
                                 ' SQLite's message, so the engine's own wording reaches the
                                 ' caller.
                                 Dim failure = Assert.ThrowsAny(Of Exception)(Sub() form.Database.QueryScalar("SELECT * FROM NO_SUCH_TABLE"))
                                 Assert.Contains("no such table", failure.Message)
                                 ' The connection string adds FailIfMissing=True, so opening a
                                 ' missing file throws instead of creating an empty database, as
                                 ' the next line confirms.
                                 Assert.ThrowsAny(Of Exception)(Function() New AccessDatabase(IO.Path.Combine("data", "missing.mdb"), ""))
                                 Assert.False(IO.File.Exists(IO.Path.Combine("data", "missing.mdb")))
                             End Sub)
        Assert.Empty(session.Boxes)
    End Sub

End Class
