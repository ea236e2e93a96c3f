''' <summary>
''' Summarises the KAT table per player when the dialog loads and shows the result in ResultsGrid:
''' player codes become display names, the table is bound, and the shared GridFormatter then styles
''' it with headers, alignments and widths in column order.
''' </summary>
Public Class DetailDialog

    Private _gridBinder As New GridFormatter

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Owner must be the MainForm whose database holds KAT.
        Dim W As MainForm = DirectCast(Me.Owner, MainForm)
        Dim table As DataTable
        Dim str As String

        ' One row a player: the player ('P') first, then 勝男くん ('K').
        str = "SELECT PLAYER,COUNT(*) AS ROUNDS,SUM(COIN) AS COINS,AVG(COIN) AS AVGCOIN,AVG(GNO) AS AVGGNO FROM KAT GROUP BY PLAYER ORDER BY PLAYER DESC"
        table = W.Database.QueryTable(str)
        For Each row As DataRow In table.Rows
            ' Any code other than P, not only K, is shown as 勝男くん.
            If row("PLAYER") = "P" Then
                row("PLAYER") = "Player"
            Else
                row("PLAYER") = "勝男くん"
            End If
        Next
        _gridBinder.ResetTable(table)
        ResultsGrid.DataSource = table
        ' These three arrays each hold one entry per SELECT column, in order, so a new column
        ' needs all three extended.
        Dim headers As String() = New String() {"", "回数", "総メダル", "平均メダル", "平均Ｇ数"}
        Dim aligns As String() = New String() {"L", "R", "R", "R1", "R1"}
        Dim widths As Integer() = New Integer() {70, 60, 80, 80, 80}
        _gridBinder._isEditable = False
        _gridBinder.ApplyTableStyle(ResultsGrid, "GOMI1", headers, aligns, widths)

    End Sub

End Class
