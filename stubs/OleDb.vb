' Stand-in for OLE DB and the Jet engine, which Mono does not have. It holds only the members that
' the program calls, and hands the SQL, as written, on to SQLite through Mono.Data.Sqlite. The data
' source is the file that the connection string names; where it does not exist yet, it is made
' from the schema file of the same name with the ending .sql beside the program.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Inherits ComponentModel.Component

        Private _Connection As Global.Mono.Data.Sqlite.SqliteConnection

        Public Property ConnectionString As String

        Public ReadOnly Property State As ConnectionState
            Get
                If _Connection Is Nothing Then Return ConnectionState.Closed
                Return _Connection.State
            End Get
        End Property

        Friend ReadOnly Property Connection As Global.Mono.Data.Sqlite.SqliteConnection
            Get
                Return _Connection
            End Get
        End Property

        Public Sub Open()
            Dim builder As New Common.DbConnectionStringBuilder()
            builder.ConnectionString = ConnectionString
            Dim dataSource As String = builder("Data Source")
            Dim isNew As Boolean = Not IO.File.Exists(dataSource)
            _Connection = New Global.Mono.Data.Sqlite.SqliteConnection("Data Source=" & dataSource)
            _Connection.Open()
            If isNew Then
                Dim schema As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, IO.Path.ChangeExtension(IO.Path.GetFileName(dataSource), ".sql"))
                Using cmd As New Global.Mono.Data.Sqlite.SqliteCommand(IO.File.ReadAllText(schema), _Connection)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        End Sub

        Public Sub Close()
            If _Connection IsNot Nothing Then
                _Connection.Close()
                _Connection = Nothing
            End If
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly _Values As New List(Of Object)

        ' OLE DB binds the ? markers in the order the values are added; the name is not used.
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            _Values.Add(value)
        End Sub

        Friend Sub BindTo(ByVal cmd As Global.Mono.Data.Sqlite.SqliteCommand)
            For Each value As Object In _Values
                cmd.Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter() With {.Value = value})
            Next
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly _Sql As String
        Private ReadOnly _Connection As OleDbConnection
        Private _Command As Global.Mono.Data.Sqlite.SqliteCommand
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            _Sql = cmdText
            _Connection = connection
        End Sub

        Private Function Prepared() As Global.Mono.Data.Sqlite.SqliteCommand
            _Command = New Global.Mono.Data.Sqlite.SqliteCommand(_Sql, _Connection.Connection)
            Parameters.BindTo(_Command)
            Return _Command
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Prepared().ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return Prepared().ExecuteScalar()
        End Function

        Public Function ExecuteReader() As Global.Mono.Data.Sqlite.SqliteDataReader
            Return Prepared().ExecuteReader()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If _Command IsNot Nothing Then _Command.Dispose()
        End Sub
    End Class
End Namespace
