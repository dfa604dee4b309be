' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which can't be had here: a small
' replacement that hands the work to SQLite through Mono.Data.Sqlite. The program's SQL stays as
' written; column types that SQLite would read otherwise are turned into its own before a statement
' runs, and "?" markers bind by position.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeEngine
        Implements IDisposable

        Private ReadOnly path As String

        Public Sub New(ByVal connectionString As String)
            path = SqlCeConnection.PathOf(connectionString)
        End Sub

        Public Sub CreateDatabase()
            If IO.File.Exists(path) Then Throw New SqlCeException("The database file already exists. [ " & path & " ]", 25114)
            SqliteConnection.CreateFile(path)
        End Sub

        ''' <summary>
        ''' Writes a compacted copy of the database to the destination, which must not exist yet.
        ''' </summary>
        Public Sub Compact(ByVal destinationConnectionString As String)
            ' SQL Server Compact compacts the source in place when the destination string is null
            ' or empty; this stub has no such case and always treats the destination as the path
            ' of a new file.
            Dim connection As New SqlCeConnection("DataSource=" & path)
            Dim command As SqlCeCommand = connection.CreateCommand()
            command.CommandText = "VACUUM INTO ?"
            command.Parameters.Add(New SqlCeParameter("destination", SqlDbType.NVarChar))
            command.Parameters("destination").Value = SqlCeConnection.PathOf(destinationConnectionString)
            connection.Open()
            Try
                command.ExecuteNonQuery()
            Finally
                connection.Close()
            End Try
        End Sub

        ''' <summary>
        ''' Empty, since this engine holds only a path and no connection to release.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeConnection

        Friend ReadOnly Inner As SqliteConnection
        Private ReadOnly path As String
        Private ReadOnly readers As New List(Of SqliteDataReader)

        Public Sub New(ByVal connectionString As String)
            path = PathOf(connectionString)
            Inner = New SqliteConnection("Data Source=" & path)
        End Sub

        Friend Shared Function PathOf(ByVal connectionString As String) As String
            Return Regex.Match(connectionString, "^\s*Data\s*Source\s*=\s*(.*?)\s*;?\s*$", RegexOptions.IgnoreCase).Groups(1).Value
        End Function

        Public Sub Open()
            ' SQLite would make a missing file; SQL Server Compact refuses it.
            If Not IO.File.Exists(path) Then Throw New SqlCeException("The database file cannot be found. [ " & path & " ]", 25046)
            Inner.Open()
        End Sub

        Public Sub Close()
            For Each reader As SqliteDataReader In readers
                reader.Close()
            Next
            readers.Clear()
            Inner.Close()
        End Sub

        Public Function CreateCommand() As SqlCeCommand
            Return New SqlCeCommand(Nothing, Me)
        End Function

        Friend Sub Track(ByVal reader As SqliteDataReader)
            readers.Add(reader)
        End Sub
    End Class

    Public Class SqlCeCommand

        Public Property CommandText As String
        Public Property Connection As SqlCeConnection
        Public ReadOnly Property Parameters As New SqlCeParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        ''' <summary>
        ''' SQLite prepares each statement when it runs.
        ''' </summary>
        Public Sub Prepare()
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return Run(Function(command) command.ExecuteNonQuery())
        End Function

        Public Function ExecuteScalar() As Object
            Return Run(Function(command) command.ExecuteScalar())
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Dim reader As SqliteDataReader = Run(Function(command) command.ExecuteReader())
            Connection.Track(reader)
            Return New SqlCeDataReader(reader)
        End Function

        Private Function Run(Of T)(ByVal work As Func(Of SqliteCommand, T)) As T
            Dim command As SqliteCommand = Connection.Inner.CreateCommand()
            command.CommandText = ToSqlite(CommandText)
            For Each parameter As SqlCeParameter In Parameters
                ' Unnamed, so each binds to the next "?".
                command.Parameters.Add(New SqliteParameter() With {.Value = If(parameter.Value, DBNull.Value)})
            Next
            ' NativeError then carries SQLite's result code, or 0 for SQLITE_ERROR, rather than
            ' SQL Server Compact's own error numbers.
            Try
                Return work(command)
            Catch ex As SqliteException
                ' SQLITE_ERROR is a statement that does not compile, a missing table among them.
                Throw New SqlCeException(ex.Message, If(ex.ErrorCode = SQLiteErrorCode.Error, 0, CInt(ex.ErrorCode)))
            End Try
        End Function

        ''' <summary>
        ''' SQL Server Compact's identity column becomes SQLite's own, which never reuses an id, and
        ''' text compares without case, as SQL Server Compact's default collation does.
        ''' </summary>
        Friend Shared Function ToSqlite(ByVal sql As String) As String
            sql = Regex.Replace(sql, "\bint\s+Identity\s*\(\s*1\s*,\s*1\s*\)\s+Primary\s+Key", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
            Return Regex.Replace(sql, "\bnvarchar\s*\(\s*\d+\s*\)", "$0 COLLATE NOCASE", RegexOptions.IgnoreCase)
        End Function
    End Class

    Public Class SqlCeParameter

        Public Property ParameterName As String
        Public Property Value As Object

        ''' <summary>
        ''' The type, and the size in the other constructor, are ignored, so values bind untyped to
        ''' SQLite; SQL Server Compact's SqlCeParameter keeps them as SqlDbType and Size.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal type As SqlDbType)
            ParameterName = name
        End Sub

        Public Sub New(ByVal name As String, ByVal type As SqlDbType, ByVal size As Integer)
            ParameterName = name
        End Sub
    End Class

    Public Class SqlCeParameterCollection
        Inherits ObjectModel.Collection(Of SqlCeParameter)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As SqlCeParameter
            Get
                For Each parameter As SqlCeParameter In Me
                    If String.Equals(parameter.ParameterName, name, StringComparison.OrdinalIgnoreCase) Then Return parameter
                Next
                Throw New IndexOutOfRangeException("No parameter named " & name & ".")
            End Get
        End Property
    End Class

    Public Class SqlCeDataReader

        Friend ReadOnly Inner As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Inner = reader
        End Sub

        Public Function Read() As Boolean
            Return Inner.Read()
        End Function

        Public Function GetString(ByVal ordinal As Integer) As String
            Return Inner.GetString(ordinal)
        End Function

        Public Function GetValue(ByVal ordinal As Integer) As Object
            Return Inner.GetValue(ordinal)
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Inner(name)
            End Get
        End Property
    End Class

    Public Class SqlCeDataAdapter

        Public Property SelectCommand As SqlCeCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal connection As SqlCeConnection)
            SelectCommand = New SqlCeCommand(selectCommandText, connection)
        End Sub

        ''' <summary>
        ''' Adds the selected rows to the named table, making it and any missing column. Opens and
        ''' closes the connection itself when it is closed.
        ''' </summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim connection As SqlCeConnection = SelectCommand.Connection
            Dim wasClosed As Boolean = connection.Inner.State <> ConnectionState.Open
            If wasClosed Then connection.Open()
            Try
                Dim table As DataTable = If(dataSet.Tables(srcTable), dataSet.Tables.Add(srcTable))
                Dim reader As SqliteDataReader = SelectCommand.ExecuteReader().Inner
                Dim count As Integer = 0
                While reader.Read()
                    Dim row As DataRow = table.NewRow()
                    For ordinal As Integer = 0 To reader.FieldCount - 1
                        Dim name As String = reader.GetName(ordinal)
                        If Not table.Columns.Contains(name) Then table.Columns.Add(name, reader.GetFieldType(ordinal))
                        row(name) = reader.GetValue(ordinal)
                    Next
                    table.Rows.Add(row)
                    row.AcceptChanges()
                    count += 1
                End While
                reader.Close()
                Return count
            Finally
                If wasClosed Then connection.Close()
            End Try
        End Function
    End Class

    Public Class SqlCeException
        Inherits SystemException

        Public ReadOnly Property NativeError As Integer

        Public Sub New(ByVal message As String, ByVal nativeError As Integer)
            MyBase.New(message)
            Me.NativeError = nativeError
        End Sub
    End Class

End Namespace
