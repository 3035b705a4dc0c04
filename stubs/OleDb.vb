' Stand-in: the Access database engine (System.Data.OleDb). There is no Jet/ACE OLE DB provider
' here, so the work is handed on to SQLite through Mono.Data.Sqlite; the file named by
' "Data Source" is an SQLite database.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly mSqlite As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim rBuilder As New Common.DbConnectionStringBuilder With {.ConnectionString = connectionString}
            ' Jet does not create a missing file, and neither does this.
            mSqlite = New SqliteConnection(New SqliteConnectionStringBuilder With {
                .DataSource = CStr(rBuilder("Data Source")), .FailIfMissing = True}.ConnectionString)
        End Sub

        Public Sub Open()
            mSqlite.Open()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly mValues As New Collections.Generic.List(Of Object)

        Public Sub Clear()
            mValues.Clear()
        End Sub

        ' As in OLE DB, the name is not used: the values fill the ? placeholders in order.
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            mValues.Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property Connection As OleDbConnection
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Private Function mCreateCommand() As SqliteCommand
            Dim rCmd As SqliteCommand = Connection.mSqlite.CreateCommand()
            rCmd.CommandText = CommandText
            ' Unnamed parameters are bound to the ? placeholders by position.
            For Each rValue As Object In Parameters.mValues
                rCmd.Parameters.Add(New SqliteParameter With {.Value = rValue})
            Next
            Return rCmd
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(mCreateCommand().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using rCmd As SqliteCommand = mCreateCommand()
                Return rCmd.ExecuteNonQuery()
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly mReader As SqliteDataReader

        Friend Sub New(ByVal rReader As SqliteDataReader)
            mReader = rReader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return mReader.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return mReader(name)
            End Get
        End Property

        Public Function Read() As Boolean
            Return mReader.Read()
        End Function

        Public Sub Close()
            mReader.Close()
        End Sub
    End Class

End Namespace
