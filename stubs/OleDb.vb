' Stand-in for the Jet OLE DB provider (System.Data.OleDb), which Mono cannot reach.
' Compiled into the program, so these names win over System.Data's own. Only the members the
' program calls are here: the Data Source file of the connection string and the SQL are handed
' unchanged to Mono.Data.Sqlite. A results file here is an SQLite file with the results
' program's tables. Provider and the other keys are ignored.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Private _sqlite As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ' The SQLite connection for the current connection string; a missing file fails on Open,
        ' as with Jet.
        Friend ReadOnly Property Sqlite As SqliteConnection
            Get
                Dim strSource As String = ""
                For Each part As String In ConnectionString.Split(";"c)
                    Dim kv() As String = part.Split(New Char() {"="c}, 2)
                    If kv.Length = 2 AndAlso kv(0).Trim.Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                        strSource = kv(1).Trim
                    End If
                Next
                Dim strSqlite As String = "Data Source=" & strSource & ";FailIfMissing=True"
                If _sqlite Is Nothing OrElse _sqlite.ConnectionString <> strSqlite Then
                    If _sqlite IsNot Nothing Then _sqlite.Dispose()
                    _sqlite = New SqliteConnection(strSqlite)
                End If
                Return _sqlite
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If _sqlite IsNot Nothing Then _sqlite.Close()
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Friend Function ToSqlite() As SqliteCommand
            Return New SqliteCommand(CommandText, Connection.Sqlite)
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim cmd As SqliteCommand = ToSqlite()
            Return New OleDbDataReader(cmd.ExecuteReader(), cmd)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly _reader As SqliteDataReader
        Private ReadOnly _command As SqliteCommand

        Friend Sub New(ByVal reader As SqliteDataReader, ByVal command As SqliteCommand)
            _reader = reader
            _command = command
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return _reader.HasRows
            End Get
        End Property

        Public ReadOnly Property FieldCount As Integer
            Get
                Return _reader.FieldCount
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return _reader(name)
            End Get
        End Property

        Public Function Read() As Boolean
            Return _reader.Read()
        End Function

        ' The command goes with the reader, so that closing the connection releases the file.
        Public Sub Close()
            _reader.Close()
            _command.Dispose()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly _command As OleDbCommand
        Private _adapter As SqliteDataAdapter
        Friend HasBuilder As Boolean

        Public Sub New(ByVal selectCommand As OleDbCommand)
            _command = selectCommand
        End Sub

        ' The SQL is taken when the table is filled, as the callers may change it until then.
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            _adapter = New SqliteDataAdapter(_command.ToSqlite())
            If HasBuilder Then
                Dim builder As New SqliteCommandBuilder(_adapter)
            End If
            Fill = _adapter.Fill(dataTable)
            ' Update needs the command only with a builder; else it goes, so that closing the
            ' connection releases the file.
            If Not HasBuilder Then _adapter.SelectCommand.Dispose()
        End Function

        Public Function Update(ByVal dataTable As DataTable) As Integer
            Return _adapter.Update(dataTable)
        End Function
    End Class

    Public Class OleDbCommandBuilder
        Public Sub New(ByVal adapter As OleDbDataAdapter)
            adapter.HasBuilder = True
        End Sub
    End Class
End Namespace
