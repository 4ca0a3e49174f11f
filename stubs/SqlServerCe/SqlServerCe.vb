' Stand-in (stubs/) for System.Data.SqlServerCe, the device's local database engine, which is
' Windows-only. Each class hands on to SQLite through Mono.Data.Sqlite; the SQL is rewritten by
' TSql, and every database error comes out as SqlCeException.
Public Class SqlCeConnection
    Implements IDisposable

    Friend ReadOnly Inner As SqliteConnection
    Friend ReadOnly FilePath As String

    Public Sub New(ByVal connectionString As String)
        FilePath = DataSourcePath(connectionString)
        ' FailIfMissing: only SqlCeEngine.CreateDatabase creates a database file.
        Inner = New SqliteConnection("Data Source=" & FilePath & ";FailIfMissing=True;Default Timeout=10")
    End Sub

    Public Sub Open()
        Try
            Inner.Open()
        Catch ex As Exception
            ' Any failure to open, whatever its cause, is reported here as a missing file, whereas
            ' the real engine's message names the actual cause.
            Throw New SqlCeException("The database file cannot be found. Check the path to the database. [ File name = " & FilePath & " ]", ex)
        End Try
    End Sub

    Public Sub Close()
        Inner.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Inner.Dispose()
    End Sub

    ''' <summary>The file that "Data Source" names, its backslashes read as MONO_IOMAP=all reads them.</summary>
    Friend Shared Function DataSourcePath(ByVal connectionString As String) As String
        For Each pair As String In connectionString.Split(";"c)
            Dim kv As String() = pair.Split(New Char() {"="c}, 2)
            If kv.Length = 2 AndAlso kv(0).Trim.Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then Return kv(1).Trim.Replace("\"c, "/"c)
        Next
        Return ""
    End Function
End Class

Public Class SqlCeEngine
    Implements IDisposable

    Private ReadOnly FilePath As String

    Public Sub New(ByVal connectionString As String)
        FilePath = SqlCeConnection.DataSourcePath(connectionString)
    End Sub

    Public Sub CreateDatabase()
        If IO.File.Exists(FilePath) Then Throw New SqlCeException("The database file already exists. [ File name = " & FilePath & " ]", Nothing)
        Try
            SqliteConnection.CreateFile(FilePath)
        Catch ex As Exception
            Throw New SqlCeException(ex.Message, ex)
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class SqlCeCommand
    Public Property CommandText As String
    Public Property Connection As SqlCeConnection
    Public ReadOnly Property Parameters As New SqlCeParameterCollection

    Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
        Me.CommandText = commandText
        Me.Connection = connection
    End Sub

    ''' <summary>The command in SQLite's form, with the parameters that its SQL uses.</summary>
    Friend Function ToSqlite() As SqliteCommand
        Dim sql As String = TSql.ToSqlite(CommandText)
        Dim cmd As New SqliteCommand(sql, Connection.Inner)
        For Each name As String In TSql.ParameterNames(sql)
            Dim p As SqlCeParameter = Parameters.Find(Function(x) String.Equals(x.ParameterName, name, StringComparison.OrdinalIgnoreCase))
            If p IsNot Nothing Then cmd.Parameters.Add(New SqliteParameter(name, If(p.Value, DBNull.Value)))
        Next
        Return cmd
    End Function

    Public Function ExecuteNonQuery() As Integer
        Try
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Throw New SqlCeException(ex.Message, ex)
        End Try
    End Function

    Public Function ExecuteReader() As SqlCeDataReader
        Try
            Dim cmd As SqliteCommand = ToSqlite()
            Return New SqlCeDataReader(cmd.ExecuteReader(), cmd)
        Catch ex As Exception
            Throw New SqlCeException(ex.Message, ex)
        End Try
    End Function
End Class

Public Class SqlCeParameter
    Public Property ParameterName As String
    Public Property SqlDbType As SqlDbType
    Public Property Value As Object
End Class

Public Class SqlCeParameterCollection
    Inherits List(Of SqlCeParameter)

    Public Overloads Function Add(ByVal parameterName As String, ByVal type As SqlDbType) As SqlCeParameter
        Dim p As New SqlCeParameter With {.ParameterName = parameterName, .SqlDbType = type}
        Add(p)
        Return p
    End Function

    Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqlCeParameter
        Dim p As New SqlCeParameter With {.ParameterName = parameterName, .Value = value}
        Add(p)
        Return p
    End Function
End Class

Public Class SqlCeDataReader
    Private ReadOnly Inner As SqliteDataReader
    Private ReadOnly Command As SqliteCommand

    ''' <summary>Closing the reader disposes its command too, so that closing the connection closes the file, as the engine does.</summary>
    Friend Sub New(ByVal reader As SqliteDataReader, ByVal command As SqliteCommand)
        Inner = reader
        Me.Command = command
    End Sub

    Public Function Read() As Boolean
        Try
            Return Inner.Read()
        Catch ex As Exception
            Throw New SqlCeException(ex.Message, ex)
        End Try
    End Function

    Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
        Get
            Return Inner.GetValue(ordinal)
        End Get
    End Property

    Public Sub Close()
        Inner.Close()
        Command.Dispose()
    End Sub
End Class

Public Class SqlCeDataAdapter
    Public Property SelectCommand As SqlCeCommand

    Public Sub New(ByVal selectCommand As SqlCeCommand)
        Me.SelectCommand = selectCommand
    End Sub

    Public Sub New(ByVal selectCommandText As String, ByVal connection As SqlCeConnection)
        SelectCommand = New SqlCeCommand(selectCommandText, connection)
    End Sub

    Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
        Try
            Using cmd As SqliteCommand = SelectCommand.ToSqlite()
                Return New SqliteDataAdapter(cmd).Fill(dataSet, srcTable)
            End Using
        Catch ex As Exception
            Throw New SqlCeException(ex.Message, ex)
        End Try
    End Function
End Class

Public Class SqlCeException
    Inherits Common.DbException

    Public ReadOnly Property Errors As New SqlCeErrorCollection

    ''' <summary>The cause is kept as the one SqlCeError, as the engine reports it.</summary>
    Friend Sub New(ByVal message As String, ByVal cause As Exception)
        MyBase.New(message)
        Dim native As Integer = If(TypeOf cause Is SqliteException, CInt(CType(cause, SqliteException).ErrorCode), 0)
        Errors.Add(New SqlCeError(message, native))
    End Sub
End Class

Public Class SqlCeErrorCollection
    Inherits ObjectModel.Collection(Of SqlCeError)
End Class

Public Class SqlCeError
    ''' <summary>
    ''' Every error here carries this one HResult and a NativeError taken from SQLite's error code
    ''' (0 when the cause is not a SqliteException), whereas the real engine sets both from its own
    ''' numbered errors, so code that tests them against the engine's numbers will not match here.
    ''' </summary>
    Public ReadOnly Property HResult As Integer = &H80004005
    Public ReadOnly Property Message As String
    Public ReadOnly Property NativeError As Integer
    Public ReadOnly Property Source As String = "SQL Server Compact ADO.NET Data Provider"
    Public ReadOnly Property NumericErrorParameters As Integer() = {0, 0, 0}
    Public ReadOnly Property ErrorParameters As String() = {"", "", ""}

    Friend Sub New(ByVal message As String, ByVal nativeError As Integer)
        Me.Message = message
        Me.NativeError = nativeError
    End Sub
End Class
