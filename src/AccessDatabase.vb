' Runs SQL text against an OLE DB database through one connection, command and data adapter per
' instance, which every query method reuses. Each method opens the connection, points the shared
' command at the SQL, runs it and closes the connection in Finally, so the connection stays open
' only for one call. An OleDbException is re-raised through Err.Raise with the provider's error
' code and the full exception text. Other exception types pass through unchanged.
Option Explicit On 

Imports System.Data.OleDb

'OLEDBアクセスラッパークラス

Public Class AccessDatabase

    Private _connection As OleDbConnection       'コネクションオブジェクト
    Private _command As OleDbCommand          'コマンドオブジェクト
    Private _adapter As OleDbDataAdapter      'データアダプター

    ''' <summary>
    ''' Only assigns the connection string and opens nothing, so a bad string or an unreachable
    ''' database first fails on the first query call.
    ''' </summary>
    Public Sub New( _
            ByVal connectionString As String) 'DSN(User PC)用

        _connection = New OleDbConnection()
        _command = New OleDbCommand()
        _adapter = New OleDbDataAdapter()
        Try
            _connection.ConnectionString = connectionString    '接続文字列
        Catch ex As OleDbException
            Err.Raise(ex.ErrorCode, ex.Source, ex.ToString())
        End Try

    End Sub

    Public Sub New( _
        ByVal filePath As String, _
        ByVal password As String)   'Access Pass付き(ファイルパス指定)用

        _connection = New OleDbConnection()
        _command = New OleDbCommand()
        _adapter = New OleDbDataAdapter()

        Try
            ' With filePath "data.mdb" and an empty password this builds "Data
            ' Source=data.mdb;Mode=ReadWrite;Provider=Microsoft.Jet.OLEDB.4.0;USER ID=Admin;".
            Dim connectionString As String
            connectionString = "Data Source=" + filePath + ";"
            connectionString += "Mode=ReadWrite;"
            connectionString += "Provider=Microsoft.Jet.OLEDB.4.0;"
            connectionString += "USER ID=Admin;"
            ' An empty password leaves the password part out of the connection string.
            If password <> "" Then
                connectionString += "Jet OLEDB:Database Password=" + password
            End If
            _connection.ConnectionString = connectionString    '接続文字列
            ' Opening once and closing again makes a wrong path or password fail here in the
            ' constructor rather than in a later query.
            _connection.Open()
            _command.Connection = _connection
            _connection.Close()
        Catch ex As OleDbException
            Err.Raise(ex.ErrorCode, ex.Source, ex.ToString())
        End Try

    End Sub

    Public Function QueryTable(ByVal sql As String) As DataTable
        'クエリ(戻り値あり)実行メソッド

        Dim ds As New DataSet()

        Try
            _connection.Open()
            _command.Connection = _connection  '生成したコネクションオブジェクトを利用する
            _command.CommandText = sql '実行するSQL文
            _command.CommandType = CommandType.Text '通常はCommandType.Text指定
            _adapter.SelectCommand = _command 'Selectコマンドを実行するコマンドオブジェクトをコマンドプロパティにセットし
            ' Fill puts the result set in table 0 of a fresh DataSet. If the SQL yields no result
            ' set, Tables(0) throws an exception that is not an OleDbException, so the Catch does
            ' not convert it.
            _adapter.Fill(ds) '実行結果をデータセットの取得結果テーブル(インデックス番号0)に流し込む
            Return (ds.Tables(0))
        Catch ex As OleDbException
            Err.Raise(ex.ErrorCode, ex.Source, ex.ToString())
        Finally
            _connection.Close()
        End Try
    End Function

    Public Function QueryRows(ByVal sql As String) As ArrayList
        'クエリ(戻り値あり)実行メソッド
        'Query結果を返す

        Dim ds As New DataSet()
        Dim result As New ArrayList()
        Dim row As Integer
        Dim col As Integer

        Try
            _connection.Open()
            _command.Connection = _connection  '生成したコネクションオブジェクトを利用する
            _command.CommandText = sql '実行するSQL文
            _command.CommandType = CommandType.Text '通常はCommandType.Text指定
            _adapter.SelectCommand = _command 'Selectコマンドを実行するコマンドオブジェクトをコマンドプロパティにセットし
            _adapter.Fill(ds) '実行結果をデータセットの取得結果テーブル(インデックス番号0)に流し込む
            ' Flattens the result row by row. Two rows of three columns give six items, with row
            ' 0's values first, so callers must know the column count to regroup them. An empty
            ' result gives an empty list.
            For row = 0 To ds.Tables(0).Rows.Count - 1
                For col = 0 To ds.Tables(0).Columns.Count - 1
                    result.Add(ds.Tables(0).Rows(row).Item(col))
                Next col
            Next row
            Return (result)
        Catch ex As OleDbException
            Err.Raise(ex.ErrorCode, ex.Source, ex.ToString())
        Finally
            _connection.Close()
        End Try
    End Function

    Public Function QueryScalar(ByVal sql As String) As Object
        'クエリ(結果は1行1列)

        Try
            _connection.Open()
            _command.Connection = _connection  '生成したコネクションオブジェクトを利用する
            _command.CommandText = sql '実行するSQL文
            _command.CommandType = CommandType.Text '通常はCommandType.Text指定
            ' ExecuteScalar returns only the first column of the first row. It returns Nothing
            ' when there are no rows and DBNull for a null value.
            Return _command.ExecuteScalar()   '実行結果を返す
        Catch ex As OleDbException
            Err.Raise(ex.ErrorCode, ex.Source, ex.ToString())
        Finally
            _connection.Close()
        End Try
    End Function

    Public Function ExecuteUpdate(ByVal sql As String) As Integer
        'クエリ(戻り値なし)実行メソッド

        Try
            _connection.Open()
            _command.Connection = _connection  '生成したコネクションオブジェクトを利用する
            _command.CommandText = sql '実行するSQL文
            _command.CommandType = CommandType.Text '通常はCommandType.Text指定
            ' Returns the number of rows the statement changed, or -1 for statements such as DDL.
            Return (_command.ExecuteNonQuery())  '実行結果を返す
        Catch ex As OleDbException
            Err.Raise(ex.ErrorCode, ex.Source, ex.ToString())
        Finally
            _connection.Close()
        End Try
    End Function

End Class
