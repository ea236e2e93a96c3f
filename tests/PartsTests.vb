''' <summary>The grid styles' align codes and the database stand-in's error path.</summary>
Public Class PartsTests

    <Fact>
    Public Sub AlignCodesPickTheColumnKindFormatAndEditabilityAndAMismatchIsRefused()
        Dim session = Ui.Run(Sub(u)
                                 Dim table As New DataTable
                                 For Each name As String In New String() {"A", "B", "C", "D", "E"}
                                     table.Columns.Add(name)
                                 Next
                                 Dim formatter As New GridFormatter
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
                                 Assert.Equal("d", table.Columns(3).Caption)
                                 Assert.Null(formatter.CreateTableStyle(table, New String() {"a", "b", "c", "d", "e"}, New String() {"L"}, New Integer() {10, 10, 10, 10, 10}))
                             End Sub)
        Assert.Equal(New String() {"データグリッド書式エラー:Align()項目数エラー"}, session.Boxes.ToArray())
    End Sub

    <Fact>
    Public Sub FailingSqlAndAMissingDatabaseRaiseTheEngineMessage()
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 Dim failure = Assert.ThrowsAny(Of Exception)(Sub() form.Database.QueryScalar("SELECT * FROM NO_SUCH_TABLE"))
                                 Assert.Contains("no such table", failure.Message)
                                 Assert.ThrowsAny(Of Exception)(Function() New AccessDatabase(IO.Path.Combine("data", "missing.mdb"), ""))
                                 Assert.False(IO.File.Exists(IO.Path.Combine("data", "missing.mdb")))
                             End Sub)
        Assert.Empty(session.Boxes)
    End Sub

End Class
