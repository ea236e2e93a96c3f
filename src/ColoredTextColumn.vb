Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Data

''' <summary>
''' A DataGrid text column that draws each cell itself. Paint formats the value and starts from
''' alternating row shading. A colour marker stored in the backing table can override that shading,
''' and current-row highlighting overrides both, before the text is drawn without wrapping. The
''' marker is read through Table rather than the bound data, so Table must hold the same rows as the
''' grid, in the same order. Edit copies TextAlignment to the edit box, and Paint places text by
''' that box's alignment, so one setting governs both editing and drawing.
''' </summary>
Public Class ColoredTextColumn
    Inherits System.Windows.Forms.DataGridTextBoxColumn
    ''' <summary>
    ''' Backs TextAlignment; Left by default, so text sits near the left edge until the property is
    ''' changed.
    ''' </summary>
    Private alignmentValue As HorizontalAlignment = HorizontalAlignment.Left
    ''' <summary>
    ''' VB format string applied in Paint to non-empty cell values; left empty, the text is drawn as
    ''' stored.
    ''' </summary>
    Public CellFormat As String
    ''' <summary>
    ''' When True, the grid's current row is painted light sky blue unless the grid's Text is
    ''' "UnSelect".
    ''' </summary>
    Public HighlightCurrentRow As Boolean = False
    ''' <summary>
    ''' Overwritten on every Paint with the table value of the cell being drawn; it is only used to
    ''' look for a colour marker.
    ''' </summary>
    Public CellText As String
    Public TableRows As DataTable

    Public Property TextAlignment() As HorizontalAlignment
        Get
            Return alignmentValue
        End Get
        Set(ByVal Value As HorizontalAlignment)
            alignmentValue = Value
        End Set
    End Property
    Public Property Table() As DataTable
        Get
            Return TableRows
        End Get
        Set(ByVal Value As DataTable)
            TableRows = Value
        End Set
    End Property
    ''' <summary>
    ''' The base call creates and positions the edit box; its alignment is set afterwards, and Paint
    ''' later reads that alignment back.
    ''' </summary>
    Protected Overloads Overrides Sub Edit(ByVal [source] As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)

        MyBase.Edit([source], rowNum, bounds, [readOnly], instantText, cellIsVisible)
        Me.TextBox.TextAlign = TextAlignment

    End Sub 'Edit 

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal Bounds As System.Drawing.Rectangle, ByVal [source] As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal BackBrush As System.Drawing.Brush, ByVal ForeBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)


        Try

            Dim val As String = Me.MappingName
            Dim cellString As String

            ' A DBNull value becomes an empty string, so formatting is skipped for that cell.
            If IsDBNull(Me.GetColumnValueAtRow([source], rowNum)) = False Then
                cellString = CStr(Me.GetColumnValueAtRow([source], rowNum))
            Else
                cellString = ""
            End If



            ' CDbl throws on non-numeric text, which then goes to the Catch; a null cell stays
            ' empty.
            If CellFormat <> "" And cellString <> "" Then
                ' For example, with CellFormat "0.0" the text "3.14159" is drawn as "3.1".
                cellString = Strings.Format(CDbl(cellString), CellFormat)
            End If

            ForeBrush = System.Drawing.Brushes.Black

            Dim styl As FontStyle = FontStyle.Regular

            ' Row 0 gets WhiteSmoke, row 1 White, and so on, giving striped rows whenever no
            ' marker or highlight applies.
            If rowNum Mod 2 = 0 Then
                BackBrush = System.Drawing.Brushes.WhiteSmoke
                ForeBrush = System.Drawing.Brushes.Black
            Else
                BackBrush = System.Drawing.Brushes.White
                ForeBrush = System.Drawing.Brushes.Black
            End If

            ' The marker is read from TableRows by grid row number, so Table must be set and in
            ' the same row order as the view; a DBNull value reads as no marker.
            CellText = TableRows.Rows(rowNum).Item(val).ToString()

            ' A marker is "[$" followed by a three-letter code in any case; unknown codes keep the
            ' row shading. The drawn text is cellString, so this check never changes what is
            ' written in the cell.
            If Mid(CellText, 1, 2) = "[$" Then
                ' Takes characters 3 to 5, so "[$yel…" yields "YEL".
                Dim xxx As String = Mid(CellText, 3, 3).ToUpper
                If xxx = "RED" Then
                    BackBrush = System.Drawing.Brushes.Red
                    ForeBrush = System.Drawing.Brushes.Black
                ElseIf xxx = "YEL" Then
                    BackBrush = System.Drawing.Brushes.Yellow
                    ForeBrush = System.Drawing.Brushes.Black
                ElseIf xxx = "LAV" Then
                    BackBrush = System.Drawing.Brushes.Lavender
                    ForeBrush = System.Drawing.Brushes.Black
                ElseIf xxx = "LEM" Then
                    BackBrush = System.Drawing.Brushes.LemonChiffon
                    ForeBrush = System.Drawing.Brushes.Black
                ElseIf xxx = "DKB" Then
                    ' DKB and BLK are the dark backgrounds, so they switch to white bold text.
                    BackBrush = System.Drawing.Brushes.DarkBlue
                    ForeBrush = System.Drawing.Brushes.White
                    styl = FontStyle.Bold
                ElseIf xxx = "BLK" Then
                    BackBrush = System.Drawing.Brushes.Black
                    ForeBrush = System.Drawing.Brushes.White
                    styl = FontStyle.Bold
                ElseIf xxx = "PIN" Then
                    BackBrush = System.Drawing.Brushes.Pink
                    ForeBrush = System.Drawing.Brushes.Black
                ElseIf xxx = "GRE" Then
                    BackBrush = System.Drawing.Brushes.PaleGreen
                    ForeBrush = System.Drawing.Brushes.Black
                ElseIf xxx = "ORA" Then
                    BackBrush = System.Drawing.Brushes.Orange
                    ForeBrush = System.Drawing.Brushes.Black
                ElseIf xxx = "GRY" Then
                    BackBrush = System.Drawing.Brushes.Gainsboro
                    ForeBrush = System.Drawing.Brushes.Black
                ElseIf xxx = "TES" Then
                    BackBrush = System.Drawing.Brushes.Gainsboro
                    ForeBrush = System.Drawing.Brushes.Black
                End If

            End If


            ' Format here is the base column's own format string, separate from CellFormat.
            If InStr(Format, ".0") <> 0 Then
                Me.Alignment = HorizontalAlignment.Right
            End If

            ' Runs after the marker checks, so the highlight replaces any marker colour. Because
            ' And does not short-circuit, both casts of TextBox.Parent are evaluated even when
            ' HighlightCurrentRow is False.
            If HighlightCurrentRow = True And CType(TextBox.Parent, DataGrid).CurrentRowIndex = rowNum And (CType(TextBox.Parent, DataGrid).Text <> "UnSelect") Then
                BackBrush = System.Drawing.Brushes.LightSkyBlue
                ForeBrush = System.Drawing.Brushes.Black
            End If
            ' we make a new StringFormat object for some options
            ' don’t wrap text (we can’t add scrollbars to a cell).
            g.FillRectangle(BackBrush, Bounds.X, Bounds.Y, Bounds.Width, Bounds.Height)
            Dim format_obj As New StringFormat()

            ' Text placement follows the edit box's TextAlign; Right maps to Far so the string
            ' ends at its anchor point.
            Select Case Me.TextBox.TextAlign
                Case HorizontalAlignment.Left
                    format_obj.Alignment = StringAlignment.Near
                Case HorizontalAlignment.Center
                    format_obj.Alignment = StringAlignment.Center
                Case HorizontalAlignment.Right
                    format_obj.Alignment = StringAlignment.Far

            End Select

            format_obj.FormatFlags = StringFormatFlags.NoWrap

            ' The grid's own font, in bold for the DKB and BLK markers.
            Dim fnt As Font = New Font(CType(Me.DataGridTableStyle.DataGrid, Control).Font, styl)

            ' A second formatting pass with the base Format, applied only when the already
            ' formatted text is still numeric.
            If Not Format = "" And IsNumeric(cellString) Then
                cellString = Strings.Format(CDbl(cellString), Format)
            End If


            Select Case TextBox.TextAlign
                Case HorizontalAlignment.Right
                    ' Right-aligned text ends 4 pixels inside the right edge; all other text
                    ' starts 4 pixels from the left. Both are placed 2 pixels below the top.
                    g.DrawString(cellString, fnt, ForeBrush, Bounds.X + Bounds.Width - 4, Bounds.Y + 2, format_obj)
                Case Else
                    g.DrawString(cellString, fnt, ForeBrush, Bounds.X + 4, Bounds.Y + 2, format_obj)

            End Select
            ' The font and StringFormat are created on every paint, so both are disposed here once
            ' drawing is done.
            fnt.Dispose()
            format_obj.Dispose()


            ' Turns off AllowNew on the bound view after each paint, so the grid shows no new-row
            ' line. A bound list that is not a DataView fails the cast and goes to the Catch.
            Dim ｗw As System.Data.DataView
            ｗw = CType(source.List, DataView)
            ｗw.AllowNew = False


        Catch ex As Exception

            ' Errors are written to the Application event log instead of being raised to the
            ' grid's painting code.
            System.Diagnostics.EventLog.WriteEntry("FwClientUtil", ex.ToString, EventLogEntryType.Error)
        End Try
    End Sub 'Paint 

    ''' <summary>
    ''' Fills the cell with BackBrush and draws an empty string, so only the background shows.
    ''' Unlike Paint, it honours alignToRight by adding right-to-left direction.
    ''' </summary>
    Protected Sub PaintBlankCell(ByVal g As Graphics, ByVal Bounds As System.Drawing.Rectangle, ByVal [source] As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal BackBrush As System.Drawing.Brush, ByVal ForeBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)

        ' we make a new StringFormat object for some options
        ' don’t wrap text (we can’t add scrollbars to a cell).
        Dim format_obj As New StringFormat()
        Select Case Me.TextBox.TextAlign
            Case HorizontalAlignment.Left
                format_obj.Alignment = StringAlignment.Near
            Case HorizontalAlignment.Center
                format_obj.Alignment = StringAlignment.Center
            Case HorizontalAlignment.Right
                format_obj.Alignment = StringAlignment.Far

        End Select
        format_obj.FormatFlags = StringFormatFlags.NoWrap

        If alignToRight Then
            format_obj.FormatFlags = (format_obj.FormatFlags Or StringFormatFlags.DirectionRightToLeft)
        End If
        ' now draw it.
        g.FillRectangle(BackBrush, Bounds)
        Dim rectF1 As New RectangleF(CSng(Bounds.X), CSng(Bounds.Y), CSng(Bounds.Width), CSng(Bounds.Height))
        g.DrawString("", CType(Me.DataGridTableStyle.DataGrid, Control).Font, ForeBrush, rectF1, format_obj)


        ' clean up
        format_obj.Dispose()

    End Sub
End Class
