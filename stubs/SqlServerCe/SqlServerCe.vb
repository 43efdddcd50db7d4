' Stand-in for SQL Server Compact's ADO.NET provider (System.Data.SqlServerCe), which runs on
' Windows only. Same namespace and the members the program calls; the work is handed to SQLite
' through Mono.Data.Sqlite. The program's SQL runs as written: a "+" joining a string literal
' becomes "||" and an IDENTITY column becomes SQLite's autoincrement key.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Enum CommitMode
        Deferred = 0
        Immediate = 1
    End Enum

    <Flags()> Public Enum ResultSetOptions
        None = 0
        Updatable = 1
        Scrollable = 2
        Sensitive = 4
        Insensitive = 8
    End Enum

    Public Class SqlCeConnection
        Implements IDisposable

        Friend ReadOnly Conexion As SqliteConnection
        Public ReadOnly Property ConnectionString As String
        Public ReadOnly Property DataSource As String

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
            ' Only Data Source is read from the string, so other keywords such as a password are
            ' dropped here, where SQL Server Compact applies them.
            DataSource = Regex.Match(connectionString, "Data Source\s*=\s*([^;]+)", RegexOptions.IgnoreCase).Groups(1).Value.Trim()
            Conexion = New SqliteConnection("Data Source=" & DataSource)
        End Sub

        ''' <summary>A data source that does not exist fails to open, as SQL Server Compact does.</summary>
        Public Sub Open()
            If Not File.Exists(DataSource) Then
                Throw New FileNotFoundException("The database file cannot be found. Check the path to the database. [ Data Source = " & DataSource & " ]", DataSource)
            End If
            Conexion.Open()
        End Sub

        Public Sub Close()
            Conexion.Close()
        End Sub

        Public Function BeginTransaction() As SqlCeTransaction
            Return New SqlCeTransaction(Conexion.BeginTransaction())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Conexion.Dispose()
        End Sub
    End Class

    Public Class SqlCeEngine
        Private ReadOnly Conexion As SqlCeConnection

        Public Sub New(ByVal connectionString As String)
            Conexion = New SqlCeConnection(connectionString)
        End Sub

        Public Sub CreateDatabase()
            SqliteConnection.CreateFile(Conexion.DataSource)
        End Sub
    End Class

    Public Class SqlCeTransaction
        Implements IDisposable
        Friend ReadOnly Transaccion As SqliteTransaction

        Friend Sub New(ByVal transaccion As SqliteTransaction)
            Me.Transaccion = transaccion
        End Sub

        ''' <summary>
        ''' The mode is ignored here and SQLite commits the same way for both, while SQL Server
        ''' Compact's Deferred mode can delay the flush to disk.
        ''' </summary>
        Public Sub Commit(Optional ByVal mode As CommitMode = CommitMode.Deferred)
            Transaccion.Commit()
        End Sub

        Public Sub Rollback()
            Transaccion.Rollback()
        End Sub

        ''' <summary>A transaction neither committed nor rolled back is rolled back.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Transaccion.Dispose()
        End Sub
    End Class

    Public Class SqlCeCommand
        Implements IDisposable

        Private ReadOnly Comando As SqliteCommand
        Private _transaction As SqlCeTransaction

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            Comando = New SqliteCommand(Traducir(commandText), connection.Conexion)
        End Sub

        ''' <summary>SQL Server Compact's dialect where SQLite's differs.</summary>
        Friend Shared Function Traducir(ByVal sql As String) As String
            sql = Regex.Replace(sql, "\+(?=\s*')|(?<='\s*)\+", "||")
            Return Regex.Replace(sql, "\b\w+\s+IDENTITY\s*(\(\s*\d+\s*,\s*\d+\s*\))?(\s+NOT\s+NULL)?(\s+PRIMARY\s+KEY)?", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
        End Function

        Public Property CommandText As String
            Get
                ' This gives back the translated SQL, not the text that was set, unlike SQL Server
                ' Compact.
                Return Comando.CommandText
            End Get
            Set(ByVal value As String)
                Comando.CommandText = Traducir(value)
            End Set
        End Property

        Public ReadOnly Property Parameters As SqlCeParameterCollection
            Get
                Return New SqlCeParameterCollection(Comando.Parameters)
            End Get
        End Property

        Public Property Transaction As SqlCeTransaction
            Get
                Return _transaction
            End Get
            Set(ByVal value As SqlCeTransaction)
                _transaction = value
                ' Setting Nothing throws here, where SQL Server Compact accepts it.
                Comando.Transaction = value.Transaccion
            End Set
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return Comando.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Return New SqlCeDataReader(Comando.ExecuteReader())
        End Function

        ''' <summary>The rows are read at once; the view binds a ComboBox or a DataGridView by the query's column names.</summary>
        Public Function ExecuteResultSet(ByVal options As ResultSetOptions) As SqlCeResultSet
            ' The options are ignored. The rows are copied into a table, so the result is a
            ' snapshot and edits to it are never written back, whatever Updatable asks.
            Dim tabla As New DataTable()
            Using lector As SqliteDataReader = Comando.ExecuteReader()
                For i As Integer = 0 To lector.FieldCount - 1
                    tabla.Columns.Add(lector.GetName(i), GetType(Object))
                Next
                Dim valores(lector.FieldCount - 1) As Object
                While lector.Read()
                    lector.GetValues(valores)
                    tabla.Rows.Add(valores)
                End While
            End Using
            Return New SqlCeResultSet(tabla)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Comando.Dispose()
        End Sub
    End Class

    Public Class SqlCeParameterCollection
        Private ReadOnly Parametros As SqliteParameterCollection

        Friend Sub New(ByVal parametros As SqliteParameterCollection)
            Me.Parametros = parametros
        End Sub

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As Common.DbParameter
            Return Parametros.AddWithValue(parameterName, value)
        End Function
    End Class

    Public Class SqlCeDataReader
        Implements IDisposable

        Private ReadOnly Lector As SqliteDataReader

        Friend Sub New(ByVal lector As SqliteDataReader)
            Me.Lector = lector
        End Sub

        Public Function Read() As Boolean
            Return Lector.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Lector(name)
            End Get
        End Property

        Public Sub Close()
            Lector.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Lector.Dispose()
        End Sub
    End Class

    Public Class SqlCeResultSet
        Private ReadOnly Tabla As DataTable

        Friend Sub New(ByVal tabla As DataTable)
            Me.Tabla = tabla
        End Sub

        Public ReadOnly Property ResultSetView As DataView
            Get
                Return Tabla.DefaultView
            End Get
        End Property
    End Class

End Namespace
