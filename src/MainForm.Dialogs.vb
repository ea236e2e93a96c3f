' Part of the main window: each menu or button handler opens a modal dialog or the HTML manual,
' and a decoding helper reverses a per-position character shift. Every handler and the helper
' route exceptions to ShowError, so failures appear as a message box instead of escaping the
' event. Two DataGrid column styles follow. Both paint rows in alternating colours and highlight
' the current row. The combo box column edits a cell by laying a ComboBox over it and writes the
' chosen value back only after a committed selection.
Imports System
Imports System.Text.Encoding
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data.OleDb

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    '********************************************************
    '復号（テキスト隠し）
    '********************************************************
    Public Function DecodeHeaderText(ByVal encoded As String) As String
        ' Reverses a position-dependent shift: the character at 1-based position p is lowered by p
        ' Mod 4. For example, position 5 loses 1, position 4 is unchanged and position 7 loses 3.
        Dim ch As Char, code As Integer
        Try
            ' Together the three loops touch each position exactly once, in the order 1,4,7…, then
            ' 2,5,8…, then 3,6,9…. Mid assignment rewrites the string in place.
            For pos As Integer = 1 To encoded.Length Step 3
                ch = CType(Mid(encoded, pos, 1), Char)
                code = Asc(ch) - (pos Mod 4)
                Mid(encoded, pos, 1) = CType(Chr(code), String)
            Next
            For pos As Integer = 2 To encoded.Length Step 3
                ch = CType(Mid(encoded, pos, 1), Char)
                code = Asc(ch) - (pos Mod 4)
                Mid(encoded, pos, 1) = CType(Chr(code), String)
            Next
            For pos As Integer = 3 To encoded.Length Step 3
                ch = CType(Mid(encoded, pos, 1), Char)
                code = Asc(ch) - (pos Mod 4)
                Mid(encoded, pos, 1) = CType(Chr(code), String)
            Next
            '頭の6文字を除く
            DecodeHeaderText = Mid(encoded, 7)
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Function

    Private Sub OpenEntryDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegistrationMenuItem.Click
        Try

            ' Each dialog is shown modally with this form as owner and is disposed once it closes.
            ' The other dialog handlers below follow the same pattern.
            Dim f = New RegistrationForm
            f.ShowDialog(Me)
            f.Dispose()

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub OpenDetailDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScoreSheetButton.Click
        Try

            Dim f = New DetailDialog
            f.ShowDialog(Me)
            f.Dispose()

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub OpenAboutDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        Try

            Dim f = New AboutForm
            f.ShowDialog(Me)
            f.Dispose()

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub OpenManual(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManualMenuItem.Click
        Try

            ' Builds the manual path by replacing the executable's file name in its full path.
            ' This depends on the running file having exactly that name, since Replace compares
            ' case-sensitively by default.
            Dim pth As String = Replace(Application.ExecutablePath(), "Gets6.exe", "\man\menu.htm")
            ' Process.Start hands the .htm path to the shell, which opens it with the default
            ' browser.
            Process.Start(pth)

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub OpenHelpDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles SeedMenuItem.Click
        Try

            Dim f = New HelpDialog
            f.ShowDialog(Me)
            f.Dispose()

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub ShowError(ByVal ex As Exception)
        ' When the application setting is on, the full exception text including the stack trace is
        ' shown. Otherwise a generic message asks the user to try again.
        If AppSettings.ShowErrorDetails Then
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
            Exit Sub
        End If

        MsgBox("エラーが発生しました。" & vbCrLf & "お手数ですがやり直してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
    End Sub

End Class

    ''' <summary>
    ''' コンボボックス実装用データグリッドテキストボックスカラムクラス
    ''' </summary>
    Public Class ComboBoxColumn
        Inherits DataGridTextBoxColumn

#Region " メンバー変数定義 "

        ''' <summary>
        ''' The ComboBox that is laid over the cell being edited. It stays hidden outside editing.
        ''' </summary>
        Public EditComboBox As ComboBox
        Private editSource As CurrencyManager = Nothing
        ''' <summary>
        ''' Edit records the source and row so that the Leave handler, which receives no row, can
        ''' commit to the right cell.
        ''' </summary>
        Private editRow As Integer
        ''' <summary>
        ''' Set only by a committed combo selection. It gates Commit's write-back and is cleared by
        ''' Commit and Abort.
        ''' </summary>
        Private valueChanged As Boolean = False

#End Region

#Region " コンストラクタ "

        Public Sub New()
            MyBase.New()
            EditComboBox = New ComboBox
            EditComboBox.Visible = False

            'イベントハンドラ追加
            AddHandler EditComboBox.Leave, AddressOf Me.EditComboBox_Leave
            AddHandler EditComboBox.SelectionChangeCommitted, AddressOf Me.EditComboBox_SelectionChangeCommitted
        End Sub

#End Region

#Region " プロパティ "

        Public ReadOnly Property Editor() As System.Windows.Forms.ComboBox
            Get
                Return EditComboBox
            End Get
        End Property

#End Region

#Region " デリゲート登録 "

        ''' <summary>
        ''' 最低の高さ
        ''' </summary>
        Protected Overrides Function GetMinimumHeight() As Integer
            ' Rows are sized to the combo box's preferred height so the overlay fits the cell
            ' exactly.
            Return EditComboBox.PreferredHeight
        End Function

        ''' <summary>
        ''' 推奨の高さ
        ''' </summary>
        Protected Overrides Function GetPreferredHeight(ByVal g As Graphics, ByVal value As Object) As Integer
            Return EditComboBox.PreferredHeight
        End Function

        ''' <summary>
        ''' ParentプロパティにDataGridを代入
        ''' </summary>
        Protected Overrides Sub SetDataGridInColumn(ByVal grid As System.Windows.Forms.DataGrid)
            MyBase.SetDataGridInColumn(grid)
            ' The combo box is parented to the grid so the cell bounds passed to Edit, which are
            ' grid coordinates, place it correctly.
            If EditComboBox.Parent Is Nothing Or Not EditComboBox.Parent Is grid Then
                EditComboBox.Parent = grid
            End If
        End Sub

        ''' <summary>
        ''' フォーカス移動
        ''' </summary>
        Protected Overrides Sub ConcedeFocus()
            MyBase.ConcedeFocus()
            ' Hides the overlay whenever the column gives up focus, including from Commit.
            EditComboBox.Visible = False
        End Sub

        Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
            ' Even rows get WhiteSmoke and odd rows White, so row 4 is WhiteSmoke and row 3 is
            ' White. The current row overrides both with DarkBlue and white text.
            If rowNum Mod 2 = 0 Then
                backBrush = Brushes.WhiteSmoke
                foreBrush = Brushes.Black
            Else
                backBrush = Brushes.White
                foreBrush = Brushes.Black
            End If
            ' Finds the grid through the base column's TextBox parent, so this needs the column to
            ' be attached to a grid.
            If DirectCast(Me.TextBox.Parent, System.Windows.Forms.DataGrid).CurrentRowIndex = rowNum Then
                backBrush = Brushes.DarkBlue
                foreBrush = Brushes.White
            End If
            ' The background is filled first, and the base class then draws the text with the
            ' chosen brushes.
            g.FillRectangle(backBrush, bounds.X, bounds.Y, bounds.Width, bounds.Height)
            MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
        End Sub

        ''' <summary>
        ''' 編集時の処理
        ''' </summary>
        Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal isReadOnly As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
            MyBase.Edit(source, rowNum, bounds, isReadOnly, displayText, cellIsVisible)
            ' The base edit TextBox is hidden and the combo box is shown, brought to the front and
            ' sized to the cell instead.
            Me.TextBox.Visible = False
            editRow = rowNum
            editSource = source
            EditComboBox.Visible = True
            EditComboBox.BringToFront()
            EditComboBox.Focus()
            EditComboBox.Bounds = bounds

            'オブジェクトのインデックスの取得
            EditComboBox.SelectedIndex = EditComboBox.FindStringExact(Me.TextBox.Text)
        End Sub

        ''' <summary>
        ''' コンボボックスの値をデータグリッドテキストボックスへコピー
        ''' </summary>
        Protected Overrides Function Commit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer) As Boolean
            If EditComboBox.Focused Then
                ' Focus moves to the grid first so that hiding a focused combo box does not strand
                ' the input focus.
                DirectCast(Me.DataGridTableStyle.DataGrid, System.Windows.Forms.Control).Focus()
            End If
            ConcedeFocus()
            If valueChanged Then

                'コミット処理
                valueChanged = False
                ' Writes SelectedValue, which depends on the combo box's ValueMember. The text
                ' shown in the cell came from SelectedItem.
                MyBase.SetColumnValueAtRow(source, rowNum, EditComboBox.SelectedValue)
                Me.Invalidate()
            End If
            Return True
        End Function

        ''' <summary>
        ''' データグリッドテキストボックスに入力された文字列キャンセル
        ''' </summary>
        Protected Overrides Sub Abort(ByVal rowNum As Integer)
            MyBase.Abort(rowNum)
            valueChanged = False
        End Sub

        ''' <summary>
        ''' 値をコピー
        ''' </summary>
        ''' <param name="value">値</param>
        Protected Overrides Sub SetColumnValueAtRow(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal value As Object)
            MyBase.SetColumnValueAtRow(source, rowNum, value)
        End Sub

#End Region

#Region " イベントハンドラ "

        Private Sub EditComboBox_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs)
            valueChanged = True
            ' Shows the chosen item's text in the base TextBox and swaps it back in for the
            ' overlay. ColumnStartedEditing then tells the grid that this row now has a pending
            ' edit.
            Me.TextBox.Text = CType(EditComboBox.SelectedItem, String)
            Me.TextBox.Visible = True
            EditComboBox.Visible = False
            MyBase.ColumnStartedEditing(CType(sender, Control))
        End Sub

        Private Sub EditComboBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Commits with the source and row that Edit last recorded.
            Commit(editSource, editRow)
        End Sub

        Private Sub HideEditor(ByVal sender As Object, ByVal e As System.EventArgs)
            If EditComboBox.Visible Then
                EditComboBox.Visible = False
            End If
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' チェックボックス実装用データグリッドテキストボックスカラムクラス
    ''' </summary>
    Public Class CheckBoxColumn
        Inherits DataGridBoolColumn

#Region " メンバー変数定義 "

        ''' <summary>
        ''' Never shown; its Parent gives Paint a reference to the owning grid for the current-row
        ''' check.
        ''' </summary>
        Private hiddenCheckBox As CheckBox

#End Region

#Region " コンストラクタ "

        Public Sub New()
            MyBase.New()
            hiddenCheckBox = New CheckBox
            hiddenCheckBox.Visible = False
        End Sub

#End Region

#Region " デリゲート登録 "

        Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
            foreBrush = Brushes.Black
            ' Same colour scheme as the combo box column: alternating WhiteSmoke and White, with
            ' DarkBlue and white text for the current row.
            If rowNum Mod 2 = 0 Then
                backBrush = Brushes.WhiteSmoke
                foreBrush = Brushes.Black
            Else
                backBrush = Brushes.White
                foreBrush = Brushes.Black
            End If
            If DirectCast(Me.hiddenCheckBox.Parent, System.Windows.Forms.DataGrid).CurrentRowIndex = rowNum Then
                backBrush = Brushes.DarkBlue
                foreBrush = Brushes.White
            End If
            g.FillRectangle(backBrush, bounds.X, bounds.Y, bounds.Width, bounds.Height)
            MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
        End Sub

        ''' <summary>
        ''' 編集時の処理
        ''' </summary>
        Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal isReadOnly As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
            ' Passes False for isReadOnly, so the base class always treats the cell as editable.
            MyBase.Edit(source, rowNum, bounds, False, displayText, cellIsVisible)
        End Sub

        ''' <summary>
        ''' ParentプロパティにDataGridを代入
        ''' </summary>
        Protected Overrides Sub SetDataGridInColumn(ByVal grid As System.Windows.Forms.DataGrid)
            MyBase.SetDataGridInColumn(grid)
            ' The parent is set only on first attachment, so a later grid passed here does not
            ' replace it.
            If hiddenCheckBox.Parent Is Nothing Then
                hiddenCheckBox.Parent = grid
            End If
        End Sub

#End Region

    End Class
