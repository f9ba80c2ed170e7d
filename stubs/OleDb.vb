' Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb), which Mono does not implement.
' Compiled into the program only where the OS is not Windows. The file that the connection
' string's Data Source names is opened as a SQLite database through Mono.Data.Sqlite (a missing
' file is an error, as with Jet), and the forms' SQL runs unchanged, the ? parameters bound in the
' order they are added.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private ReadOnly connection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim builder As New Common.DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            connection = New SqliteConnection(New SqliteConnectionStringBuilder() With {.DataSource = builder("Data Source"), .FailIfMissing = True}.ToString())
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(connection.CreateCommand())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            connection.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Friend ReadOnly command As SqliteCommand
        Public ReadOnly Parameters As OleDbParameterCollection

        Friend Sub New(ByVal command As SqliteCommand)
            Me.command = command
            Parameters = New OleDbParameterCollection(command)
        End Sub

        Public Property CommandText As String
            Get
                Return command.CommandText
            End Get
            Set(ByVal value As String)
                command.CommandText = value
            End Set
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            command.Dispose()
        End Sub
    End Class

    Public Class OleDbParameterCollection

        Private ReadOnly command As SqliteCommand

        Friend Sub New(ByVal command As SqliteCommand)
            Me.command = command
        End Sub

        ' The name is ignored: like OLE DB, each value fills the next ? in the SQL.
        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqliteParameter
            Dim parameter As New SqliteParameter()
            parameter.Value = value
            command.Parameters.Add(parameter)
            Return parameter
        End Function
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Private ReadOnly adapter As SqliteDataAdapter

        Public Sub New(ByVal selectCommand As OleDbCommand)
            adapter = New SqliteDataAdapter(selectCommand.command)
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return adapter.Fill(dataTable)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            adapter.Dispose()
        End Sub
    End Class
End Namespace
