' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OleDb.4.0), whose System.Data.OleDb is not
' implemented on Mono. Only the classes and members the program calls, compiled into BrireLor
' (a type in the project's own sources wins over the framework's). The work is handed on to
' Mono.Data.Sqlite: the Data Source of the Jet connection string names an SQLite file, the
' password is ignored, ? parameters bind by position, "DELETE * FROM" becomes "DELETE FROM", and
' an ORDER BY on a BOOLEAN column sorts True first, as Jet's True (-1) does.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        Binary = 128
        BSTR = 8
    End Enum

    Public Class OleDbConnection
        Implements IDisposable

        Friend Inner As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim dataSource As String = ""
            For Each part As String In connectionString.Split(";"c)
                Dim kv() As String = part.Split(New Char() {"="c}, 2)
                If kv.Length = 2 AndAlso kv(0).Trim.Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then dataSource = kv(1).Trim.Replace("\", "/")
            Next
            DataFile = dataSource
            Inner = New SqliteConnection("Data Source=" & dataSource & ";FailIfMissing=True")
        End Sub

        Public ReadOnly Property State() As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Sub Open()
            Inner.Open()
            SyncLock Schemas
                If Schemas.TryGetValue(DataFile, BooleanColumns) Then Return
                BooleanColumns = New List(Of String)
                Dim tables As New List(Of String)
                Using cmd As New SqliteCommand("SELECT name FROM sqlite_master WHERE type='table'", Inner), r As SqliteDataReader = cmd.ExecuteReader
                    While r.Read : tables.Add(r.GetString(0)) : End While
                End Using
                For Each table As String In tables
                    Using cmd As New SqliteCommand("PRAGMA table_info(" & table & ")", Inner), r As SqliteDataReader = cmd.ExecuteReader
                        While r.Read
                            If r.GetString(2).ToUpper = "BOOLEAN" Then BooleanColumns.Add(r.GetString(1))
                        End While
                    End Using
                Next
                Schemas.Add(DataFile, BooleanColumns)
            End SyncLock
        End Sub

        ''' <summary>
        ''' The BOOLEAN columns of the database, read at the first Open of its file.
        ''' </summary>
        Friend BooleanColumns As List(Of String)
        Private Shared Schemas As New Dictionary(Of String, List(Of String))
        Private DataFile As String

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbParameter
        Public ParameterName As String
        Public Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        ''' <summary>
        ''' The OleDbType argument is dropped and Value stays Nothing, unlike the framework's
        ''' OleDbParameter, which records the type; Prepared then binds such a parameter as DBNull.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal type As OleDbType)
            ParameterName = name
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private Items As New List(Of OleDbParameter)

        Public Function Add(ByVal p As OleDbParameter) As OleDbParameter
            Items.Add(p)
            Return p
        End Function

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function

        Public Sub Clear()
            Items.Clear()
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return Items(index)
            End Get
        End Property

        Friend ReadOnly Property All() As List(Of OleDbParameter)
            Get
                Return Items
            End Get
        End Property
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public CommandText As String
        Public Connection As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            CommandText = sql
            Me.Connection = connection
        End Sub

        ''' <summary>
        ''' The SQLite command for the current text and parameter values, unnamed so that they
        ''' bind to the ? marks in order.
        ''' </summary>
        Friend Function Prepared() As SqliteCommand
            Dim sql As String = Regex.Replace(CommandText, "DELETE\s+\*\s+FROM", "DELETE FROM", RegexOptions.IgnoreCase)
            Dim orderBy As Match = Regex.Match(sql, "\bORDER\s+BY\b(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If orderBy.Success AndAlso Connection.BooleanColumns IsNot Nothing Then
                Dim terms As String = orderBy.Groups(1).Value
                For Each column As String In Connection.BooleanColumns
                    terms = Regex.Replace(terms, "(?<![\w.])" & column & "\b", "-" & column, RegexOptions.IgnoreCase)
                Next
                sql = sql.Substring(0, orderBy.Groups(1).Index) & terms
            End If
            Dim cmd As New SqliteCommand(sql, Connection.Inner)
            For Each p As OleDbParameter In Parameters.All
                cmd.Parameters.Add(New SqliteParameter With {.Value = If(p.Value, DBNull.Value)})
            Next
            Return cmd
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = Prepared()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = Prepared()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Prepared().ExecuteReader())
        End Function

        ''' <summary>
        ''' Dispose does nothing here, unlike the framework's OleDbCommand; ExecuteScalar and
        ''' ExecuteNonQuery dispose their own SQLite commands.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataReader
        Private Inner As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Inner = reader
        End Sub

        Public Function Read() As Boolean
            Return Inner.Read()
        End Function

        Public Function GetValue(ByVal i As Integer) As Object
            Return Inner.GetValue(i)
        End Function

        Public Function GetString(ByVal i As Integer) As String
            ' CStr converts whatever the column holds, where the framework's GetString throws
            ' InvalidCastException for a value that is not a string.
            Return CStr(Inner.GetValue(i))
        End Function

        Public Function GetBoolean(ByVal i As Integer) As Boolean
            ' CBool also converts numbers and strings, where the framework's GetBoolean throws for
            ' a column that is not Boolean.
            Return CBool(Inner.GetValue(i))
        End Function

        Public Function GetBytes(ByVal i As Integer, ByVal fieldOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return Inner.GetBytes(i, fieldOffset, buffer, bufferOffset, length)
        End Function

        Public Function IsDBNull(ByVal i As Integer) As Boolean
            Return Inner.IsDBNull(i)
        End Function

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class OleDbRowUpdatedEventArgs
        Inherits RowUpdatedEventArgs

        Public Sub New(ByVal row As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping)
            MyBase.New(row, command, statementType, tableMapping)
        End Sub
    End Class

    Public Delegate Sub OleDbRowUpdatedEventHandler(ByVal sender As Object, ByVal e As OleDbRowUpdatedEventArgs)

    Public Class OleDbDataAdapter
        Implements IDisposable

        Public SelectCommand As OleDbCommand
        Friend Inner As New SqliteDataAdapter
        Public Event RowUpdated As OleDbRowUpdatedEventHandler

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            SelectCommand = New OleDbCommand(sql, connection)
            AddHandler Inner.RowUpdated, AddressOf InnerRowUpdated
        End Sub

        Private Sub InnerRowUpdated(ByVal sender As Object, ByVal e As RowUpdatedEventArgs)
            RaiseEvent RowUpdated(Me, New OleDbRowUpdatedEventArgs(e.Row, e.Command, e.StatementType, e.TableMapping) With {.Errors = e.Errors})
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Inner.SelectCommand = SelectCommand.Prepared()
            Return Inner.Fill(dataSet)
        End Function

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Inner.SelectCommand = SelectCommand.Prepared()
            Return Inner.Fill(dataTable)
        End Function

        Public Function Update(ByVal dataTable As DataTable) As Integer
            Inner.SelectCommand = SelectCommand.Prepared()
            Return Inner.Update(dataTable)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Only the constructor exists here: it attaches an SQLite builder to the adapter's inner
    ''' adapter, and none of the framework's members such as QuotePrefix or GetUpdateCommand are
    ''' present.
    ''' </summary>
    Public Class OleDbCommandBuilder
        Private Inner As SqliteCommandBuilder

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            Inner = New SqliteCommandBuilder(adapter.Inner)
        End Sub
    End Class

End Namespace
