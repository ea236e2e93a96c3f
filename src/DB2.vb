Imports System.Data.SqlClient

''' <summary>
''' Wraps a single SqlConnection and a single SqlCommand that every method reuses. Each method
''' resets the three error fields, opens the connection, runs one statement, and closes the
''' connection in Finally. Because the connection is shared, a call made while another call still
''' has it open fails on Open. Parameters added by the procedure methods stay on the shared command;
''' only those two methods clear them, so later text commands still carry them.
''' </summary>
Public Class SqlDataAccess
    Private TempSQL As String
    Private conn As New SqlConnection
    Private comm As New SqlCommand

    ''' <summary>
    ''' The three error fields are cleared to 0 or "" at the start of every call. Errors themselves
    ''' reach the caller through Err.Raise.
    ''' </summary>
    Public ErrorNumber As Integer
    Public ErrorMessage As String
    Public ErrorSource As String

    ''' <summary>
    ''' Applies only to ExecuteTableRange. A value of 0 or below means no TOP clause; for example,
    ''' 50 limits the query to 50 rows.
    ''' </summary>
    Public TopRowCount As Integer = 0

    ''' <summary>
    ''' Must be called before any query method, because the connection begins with no connection
    ''' string. It uses Windows integrated authentication, so no user name or password is included.
    ''' </summary>
    Public Sub BuildConnectionString(ByVal ThemachineName As String, ByVal theDBName As String)
        TempSQL = "Data Source=" & ThemachineName & ";Initial Catalog=" & theDBName & ";Integrated Security=True;"
        conn.ConnectionString = TempSQL
    End Sub
    Public Function ExecuteTable(ByVal theSELECTSQL As String) As DataTable
        Dim ThisMethod As String = "SelectTable-1"
        Dim SQLAdp1 As New SqlDataAdapter
        Dim DS1 As New DataSet
        Try
            ErrorNumber = 0
            ErrorMessage = ""
            ErrorSource = ""
            conn.Open()
            comm.Connection = conn
            comm.CommandText = theSELECTSQL
            comm.CommandType = CommandType.Text
            SQLAdp1.SelectCommand = comm
            SQLAdp1.Fill(DS1)

            ' Fill puts the result set in Tables(0). When the SQL returns several result sets,
            ' only the first one is returned.
            Return DS1.Tables(0)
        Catch se As SqlException
            ' Raises the error again as a Visual Basic error, keeping the SQL Server error number,
            ' so the caller still gets an exception.
            Err.Raise(se.Number, se.Source, se.Message)
        Catch ex As Exception
            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
            TempSQL = ""
        End Try
    End Function
    ''' <summary>
    ''' Builds a query from a template table. The table's name is the source table, columns from
    ''' index 2 onward are the selected fields, and row 0 holds the filter values. LNO and TIMESTAMP
    ''' are always added in front of those fields.
    ''' </summary>
    Public Function ExecuteTableRange(ByVal theDataTable As DataTable, _
    ByVal LargeLno As Long, ByVal SmallLno As Long) As DataTable
        '函數取得資料時始終取得該欄位全部資料
        Dim ThisMethod As String = "SelectTable-2"
        Dim SQLAdp1 As New SqlDataAdapter
        Dim DS1 As New DataSet
        Dim I As Integer, J As Integer
        Dim OperateMode As String
        Dim NewTable As DataTable, OldTable As DataTable
        Dim SQL As String
        Dim totcols As String

        Dim CD As New SqlClauseBuilder
        Try
            ErrorNumber = 0
            ErrorMessage = ""
            ErrorSource = ""

            conn.Open()
            comm.Connection = conn

            ' Both builders skip columns 0 and 1, so those two are expected to be LNO and
            ' TIMESTAMP, which are added explicitly.
            totcols = CD.BuildColumnList(theDataTable)
            OperateMode = CD.BuildLikeFilter(theDataTable)
            If TopRowCount > 0 Then
                SQL = "SELECT TOP " & TopRowCount & " LNO,TIMESTAMP," & totcols & " FROM " & theDataTable.TableName
            Else
                SQL = "SELECT  LNO,TIMESTAMP," & totcols & " FROM " & theDataTable.TableName
            End If
            ' A positive LargeLno pages backward: rows below it, ordered from highest LNO down.
            ' Otherwise rows above SmallLno are read in ascending order, so that TOP keeps the
            ' ones closest to SmallLno.
            If LargeLno > 0 Then '代表查詢筆資料
                SQL = SQL & " WHERE LNO<" & LargeLno
            Else                              '查詢現有資料
                SQL = SQL & " WHERE LNO>" & SmallLno
            End If
            ' If BuildLikeFilter fails it returns Nothing. In Visual Basic, Nothing equals "", so
            ' no AND clause is added.
            If Not OperateMode = "" Then
                SQL = SQL & " AND " & OperateMode
            End If
            If LargeLno > 0 Then
                SQL = SQL & " ORDER BY LNO DESC"
            Else
                SQL = SQL & " ORDER BY LNO "
            End If
            comm.CommandText = SQL
            comm.CommandType = CommandType.Text
            SQLAdp1.SelectCommand = comm
            SQLAdp1.Fill(DS1)

            OldTable = DS1.Tables(0)
            OldTable.TableName = theDataTable.TableName

            ' The ascending result is reversed so this branch also returns rows in descending LNO
            ' order. For example, with TopRowCount 3 and SmallLno 10 over LNOs 11 to 20, the query
            ' fetches 11, 12, 13 and the method returns 13, 12, 11. A negative LargeLno skips this
            ' step and returns ascending order.
            If LargeLno = 0 Then
                NewTable = New DataTable
                NewTable = OldTable.Clone

                ' Clone copies only the schema, so each empty row is added first and then filled
                ' from the mirror position J - I. With zero rows the loop does not run.
                J = OldTable.Rows.Count - 1
                For I = 0 To J
                    NewTable.Rows.Add(NewTable.NewRow)
                    NewTable.Rows(I).ItemArray = OldTable.Rows(J - I).ItemArray
                Next
                Return NewTable
            End If

            Return OldTable

        Catch se As SqlException
            Err.Raise(se.Number, se.Source, se.Message)
        Catch ex As Exception
            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
            TempSQL = ""
        End Try
    End Function
    ''' <summary>
    ''' Flattens the result set row by row into one list. With 2 rows of 3 columns the list has 6
    ''' items, and row r, column c sits at index r * 3 + c. Column boundaries are lost, so the
    ''' caller must know the column count.
    ''' </summary>
    Public Function ExecuteArrayList(ByVal theSELECTSQL As String) As ArrayList
        Dim ThisMethod As String = "SelectArrayList"
        Dim Reader As SqlDataReader
        Dim list As New ArrayList
        Dim T As Integer
        Try
            ErrorNumber = 0
            ErrorMessage = ""
            ErrorSource = ""
            conn.Open()
            comm.Connection = conn
            comm.CommandText = theSELECTSQL
            comm.CommandType = CommandType.Text

            Reader = comm.ExecuteReader
            If Reader.HasRows Then
                While Reader.Read()
                    For T = 0 To Reader.FieldCount - 1
                        list.Add(Reader.Item(T))
                    Next
                End While
            End If
            Reader.Close()
            Return list
        Catch se As SqlException
            Err.Raise(se.Number, se.Source, se.Message)
        Catch ex As Exception
            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
            TempSQL = ""
        End Try
    End Function
    Public Function QueryScalar(ByVal theSELECTSQL As String) As Object
        Dim ThisMethod As String = "SelectScaler"
        Try
            ErrorNumber = 0
            ErrorMessage = ""
            ErrorSource = ""
            conn.Open()
            comm.Connection = conn
            comm.CommandText = theSELECTSQL
            comm.CommandType = CommandType.Text
            ' ExecuteScalar returns the first column of the first row. It returns Nothing when no
            ' row comes back, and DBNull when that value is NULL.
            Return comm.ExecuteScalar
        Catch se As SqlException
            Err.Raise(se.Number, se.Source, se.Message)
        Catch ex As Exception
            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
            TempSQL = ""
        End Try
    End Function
    Public Function ExecuteCommand(ByVal theExecSQL As String) As Integer
        Dim ThisMethod As String = "ExecSQL"
        Try
            ErrorNumber = 0
            ErrorMessage = ""
            ErrorSource = ""
            conn.Open()
            comm.Connection = conn
            comm.CommandText = theExecSQL
            comm.CommandType = CommandType.Text
            ' Assigning to the function name sets the return value. It is ExecuteNonQuery's count
            ' of affected rows, which is -1 for statements that do not report a count.
            ExecuteCommand = comm.ExecuteNonQuery
        Catch se As SqlException
            ExecuteCommand = -1
            Err.Raise(se.Number, se.Source, se.Message)
        Catch ex As Exception
            ExecuteCommand = -1
            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
            TempSQL = ""
        End Try
    End Function
    ''' <summary>
    ''' Runs a stored procedure and returns the first three columns of each row, flattened into one
    ''' list: row n occupies indexes 3n to 3n+2. The result set must have at least three columns. sp
    ''' is ByRef so output parameters can be read after the call.
    ''' </summary>
    Public Function ExecuteProcedureRows(ByVal theSPSQL As String, ByRef sp() As SqlParameter) As ArrayList
        '函數執行,參數型態為Array型態RETURN
        Dim ThisMethod As String = "SP_RESV"
        Dim list As New ArrayList
        Dim Reader As SqlDataReader
        Dim I As Integer
        Try
            ErrorNumber = 0
            ErrorMessage = ""
            ErrorSource = ""
            conn.Open()
            comm.Connection = conn
            comm.CommandText = theSPSQL
            comm.CommandType = CommandType.StoredProcedure

            With comm.Parameters
                ' The command is shared, so an earlier call's parameters are removed first.
                .Clear()
                ' Adds elements 0 through GetUpperBound(0) - 1 of sp to the command.
                For I = 0 To sp.GetUpperBound(0) - 1
                    .Add(sp(I))
                Next
            End With
            Reader = comm.ExecuteReader
            While Reader.Read
                list.Add(Reader.Item(0))
                list.Add(Reader.Item(1))
                list.Add(Reader.Item(2))
            End While
            ' Output parameter values are filled in only after the reader is closed, which happens
            ' here before returning.
            Reader.Close()
            Return list
        Catch se As SqlException
            list.Clear()
            list.Add(-9)
            ExecuteProcedureRows = list
            Err.Raise(se.Number, se.Source, se.Message)
        Catch ex As Exception
            list.Clear()
            list.Add(-9)
            ExecuteProcedureRows = list
            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
            TempSQL = ""
        End Try
    End Function
    ''' <summary>
    ''' theParaArray is a flat list of four-item groups: parameter name, SqlDbType,
    ''' ParameterDirection, value. Its Count must be a multiple of four.
    ''' </summary>
    Private Function ExecSPDataTable(ByVal theSPSQL As String, ByVal theParaArray As ArrayList) As DataTable
        '函數執行,參數型態為Array,Data Row Read Type為Datatable
        Dim ThisMethod As String = "ExecSpDataTable"
        Dim I As Integer, cnt As Integer
        Dim SPInfos() As SqlParameter
        Dim Reader As SqlDataReader
        Dim MyDataRow As DataRow
        Dim MyDataTable As New DataTable
        Try
            ErrorNumber = 0
            ErrorMessage = ""
            ErrorSource = ""
            conn.Open()
            comm.Connection = conn

            ' "/" divides as Double and the result is converted to Integer, so a Count of 8 gives
            ' 2 groups.
            cnt = theParaArray.Count / 4
            ReDim SPInfos(cnt) '重灌陣列
            comm.Parameters.Clear()
            For I = 0 To cnt - 1
                SPInfos(I) = New SqlParameter
                SPInfos(I).ParameterName = theParaArray.Item(I * 4) 'FIELD NAME
                SPInfos(I).SqlDbType = theParaArray.Item(I * 4 + 1)  'field type
                SPInfos(I).Direction = theParaArray.Item(I * 4 + 2)  'PARA TYPE
                SPInfos(I).Value = theParaArray.Item(I * 4 + 3)     'VALUE
                comm.Parameters.Add(SPInfos(I))
            Next
            comm.CommandText = theSPSQL
            comm.CommandType = CommandType.StoredProcedure
            ' Columns are created from the reader's schema, with the same names and .NET types, so
            ' the table matches whatever the procedure returns.
            Reader = comm.ExecuteReader(CommandBehavior.Default)
            For I = 0 To Reader.FieldCount - 1
                MyDataTable.Columns.Add(Reader.GetName(I), Reader.GetFieldType(I))
            Next
            While Reader.Read
                MyDataRow = MyDataTable.NewRow
                For I = 0 To Reader.FieldCount - 1
                    MyDataRow.Item(I) = Reader.Item(I) '對應于欄位一次將欄位命名直接放入
                Next
                MyDataTable.Rows.Add(MyDataRow) '資料列新增至新行
            End While
            Reader.Close()
            Return MyDataTable
        Catch sqlerr As SqlException
            Dim errText As String
            cnt = theParaArray.Count / 4
            For I = 0 To cnt - 1
                errText += theParaArray.Item(I * 4) & "=" & theParaArray.Item(I * 4 + 3) & "    "
            Next
            Err.Raise(sqlerr.Number, sqlerr.Source, sqlerr.Message)
        Catch ex As Exception
            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
            TempSQL = ""
        End Try
    End Function

End Class


Public Class SqlClauseBuilder

    ''' <summary>
    ''' Builds a WHERE fragment from row 0 of the template table, starting at column index 2. String
    ''' columns become LIKE tests, so a value containing % acts as a wildcard. Int32 and Int64
    ''' columns become equality tests. Values that are DBNull, blank strings, or of other types are
    ''' skipped. The table needs at least one row; otherwise the error is shown in a message box and
    ''' Nothing is returned.
    ''' </summary>
    Public Function BuildLikeFilter(ByVal theDataTable As DataTable) As String
        Dim I As Integer
        Dim Merger As String = ""
        Dim RT As String
        Try
            For I = 2 To theDataTable.Columns.Count - 1
                RT = theDataTable.Columns(I).DataType.ToString
                Select Case RT
                    Case "System.String"
                        If Not IsDBNull(theDataTable.Rows(0).Item(I)) Then
                            If Not Trim(theDataTable.Rows(0).Item(I)) = "" Then
                                If InStr(theDataTable.Rows(0).Item(I), "%") = 0 Then
                                    ' Single quotes are doubled so the value stays inside the SQL
                                    ' string literal; O'Neil becomes 'O''Neil'.
                                    Merger = Merger & theDataTable.Columns(I).ColumnName & " Like '" & Replace(theDataTable.Rows(0).Item(I), "'", "''") & "' AND "
                                Else
                                    Merger = Merger & theDataTable.Columns(I).ColumnName & " Like '" & Replace(theDataTable.Rows(0).Item(I), "'", "''") & "' AND "
                                End If
                            End If
                        End If
                    Case "System.Int32", "System.Int64"
                        If Not IsDBNull(theDataTable.Rows(0).Item(I)) Then
                            Merger += theDataTable.Columns(I).ColumnName & "=" & theDataTable.Rows(0).Item(I) & " AND "
                        End If
                End Select
            Next
            ' Removes "AND " but keeps the space before it. For example, "NAME Like 'A%' AND "
            ' becomes "NAME Like 'A%' ".
            If Not Merger = "" Then
                Merger = Left(Merger, Merger.Length - 4)
            End If

            Return Merger
        Catch theERR As Exception
            MsgBox(theERR.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Builds an UPDATE SET list from row t, starting at column index 2. A NULL string is written
    ''' as an empty string, a NULL integer column is left out, and other types are ignored. A row
    ''' with NAME "A" and QTY 5 gives "NAME='A', QTY=5 ".
    ''' </summary>
    Public Function BuildUpdateSetList(ByVal theDataTable As DataTable, ByVal t As Integer) As String
        Dim I As Integer
        Dim Merger As String = ""
        Dim RT As String
        For I = 2 To theDataTable.Columns.Count - 1
            RT = theDataTable.Columns(I).DataType.ToString
            Select Case RT
                Case "System.Int32", "System.Int64"
                    If Not IsDBNull(theDataTable.Rows(t).Item(I)) Then
                        Merger = Merger & theDataTable.Columns(I).ColumnName & "=" & Trim(theDataTable.Rows(t).Item(I)) & ", "
                    End If
                Case "System.String"
                    If Not IsDBNull(theDataTable.Rows(t).Item(I)) Then
                        Merger = Merger & theDataTable.Columns(I).ColumnName & "='" & Replace(Trim(theDataTable.Rows(t).Item(I)), "'", "''") & "', "
                    Else
                        Merger = Merger & theDataTable.Columns(I).ColumnName & "='', "
                    End If
            End Select
        Next
        If Not Merger = "" Then
            Merger = Left(Merger, Merger.Length - 2) & " "
        End If
        BuildUpdateSetList = Merger
    End Function

    ''' <summary>
    ''' Produces a VALUES list for row t, writing NULL as Null. Only Int32, Int64 and String columns
    ''' produce values, while BuildColumnList names every column from index 2. The two lists line up
    ''' only when all those columns are of these three types.
    ''' </summary>
    Public Function BuildInsertValues(ByVal theDataTable As DataTable, ByVal t As Integer) As String
        Dim I As Integer
        Dim Merger As String = ""
        Dim RT As String
        For I = 2 To theDataTable.Columns.Count - 1
            RT = theDataTable.Columns(I).DataType.ToString
            Select Case RT
                Case "System.Int32", "System.Int64"
                    If Not IsDBNull(theDataTable.Rows(t).Item(I)) Then
                        Merger = Merger & Trim(theDataTable.Rows(t).Item(I)) & ", "
                    Else
                        Merger = Merger & "Null, "
                    End If
                Case "System.String"
                    If Not IsDBNull(theDataTable.Rows(t).Item(I)) Then
                        Merger = Merger & "'" & Replace(Trim(theDataTable.Rows(t).Item(I)), "'", "''") & "', "
                    Else
                        Merger = Merger & "Null, "
                    End If
            End Select
        Next
        If Not Merger = "" Then
            Merger = Left(Merger, Merger.Length - 2) & " "
        End If
        BuildInsertValues = Merger
    End Function

    ''' <summary>
    ''' Joins column names from index 2 onward with ", " and swaps the final ", " for a single
    ''' space. Columns NAME and QTY give "NAME, QTY ".
    ''' </summary>
    Public Function BuildColumnList(ByVal theDataTable As DataTable) As String
        Dim I As Integer
        Dim Merger As String = ""
        For I = 2 To theDataTable.Columns.Count - 1
            Merger = Merger & Trim(theDataTable.Columns(I).ColumnName) & ", "
        Next
        If Not Merger = "" Then
            Merger = Left(Merger, Merger.Length - 2) & " "
        End If
        BuildColumnList = Merger
    End Function

    ''' <summary>
    ''' Always formats exactly the first eight bytes, so a shorter array raises an index error and
    ''' any bytes after the eighth are ignored.
    ''' </summary>
    Public Function ToHexString(ByVal theByteArray() As Byte) As String
        Dim BS As String = "0x"
        For I As Integer = 0 To 7
            ' Hex does not pad, so a "0" is prefixed and the last two characters kept; byte 10
            ' gives "A", then "0A".
            BS = BS & Right("0" & Hex(theByteArray(I)), 2)
        Next
        ToHexString = BS
    End Function
End Class
