' Stand-in for Microsoft's Jet (Access) OLE DB provider, which Mono's System.Data.OleDb does not
' implement (it throws NotImplementedException). Only the members that AccessDatabase calls are
' here, and each hands its SQL to SQLite through Mono.Data.Sqlite. The database file is the
' connection string's Data Source; the rest is held only to the key=value form that the real
' provider parses. App.vbproj compiles this file into the program, where its types win over
' System.Data's.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend Inner As New SqliteConnection
        Private _connectionString As String

        Public Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
            Set(ByVal value As String)
                _connectionString = value
                For Each part As String In value.Split(";"c)
                    If part.Trim() <> "" AndAlso part.IndexOf("="c) < 0 Then Throw New ArgumentException("Format of the initialization string does not conform to specification: " & part)
                    If part.Trim().StartsWith("Data Source=", StringComparison.OrdinalIgnoreCase) Then
                        Inner.ConnectionString = "Data Source=" & part.Substring(part.IndexOf("="c) + 1).Trim().Replace("\"c, IO.Path.DirectorySeparatorChar) & ";FailIfMissing=True"
                    End If
                Next
            End Set
        End Property

        Public Sub Open()
            Try
                Inner.Open()
            Catch ex As SqliteException
                Throw New OleDbException(ex)
            End Try
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Public Connection As OleDbConnection
        Public CommandText As String
        Public CommandType As CommandType

        Public Function ExecuteScalar() As Object
            Return Run(Function() Make().ExecuteScalar())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Run(Function() Make().ExecuteNonQuery())
        End Function

        Friend Function Make() As SqliteCommand
            Return New SqliteCommand(CommandText, Connection.Inner)
        End Function

        ' SQLite's failures reach AccessDatabase as the OleDbException it catches.
        Friend Shared Function Run(Of T)(ByVal work As Func(Of T)) As T
            Try
                Return work()
            Catch ex As SqliteException
                Throw New OleDbException(ex)
            End Try
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public SelectCommand As OleDbCommand

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return OleDbCommand.Run(Function() New SqliteDataAdapter(SelectCommand.Make()).Fill(dataSet))
        End Function
    End Class

    Public Class OleDbException
        Inherits Runtime.InteropServices.ExternalException

        ' E_FAIL, the code the Jet provider gives its errors.
        Public Sub New(ByVal inner As Exception)
            MyBase.New(inner.Message, &H80004005)
        End Sub
    End Class

End Namespace
