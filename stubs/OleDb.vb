' Stand-in for the OLE DB provider (System.Data.OleDb) with the Access engine, which Mono leaves
' unimplemented and which does not exist off Windows. It is compiled into the program only off
' Windows and hands the work to SQLite through Mono.Data.Sqlite: the file named by "Data Source="
' in the connection string is a SQLite database. It holds only the members that src/ calls.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Procedures As New Guid("c8b52224-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Inner As SqliteConnection
        ' Mono.Data.Sqlite keeps the file open while a command made on it is not disposed, where
        ' OLE DB's Close releases it: Close disposes the commands first.
        Friend ReadOnly Commands As New List(Of SqliteCommand)

        Public Sub New(connectionString As String)
            Dim given As New Common.DbConnectionStringBuilder With {.ConnectionString = connectionString}
            ' As with the Access engine, a file that does not exist is not created.
            Dim sqlite As New SqliteConnectionStringBuilder With {.FailIfMissing = True}
            If given.ContainsKey("Data Source") Then sqlite.DataSource = CStr(given("Data Source"))
            Inner = New SqliteConnection(sqlite.ConnectionString)
        End Sub

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            For Each command As SqliteCommand In Commands
                command.Dispose()
            Next
            Commands.Clear()
            Inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
            Inner.Dispose()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Inner.BeginTransaction())
        End Function

        ''' <summary>
        ''' Tables: TABLE_NAME and TABLE_TYPE ("TABLE", "VIEW", or "SYSTEM TABLE" for SQLite's
        ''' own tables). Procedures: PROCEDURE_NAME and PROCEDURE_TYPE, always empty in SQLite.
        ''' The restrictions are not applied.
        ''' </summary>
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            Dim result As New DataTable
            If schema = OleDbSchemaGuid.Tables Then
                Using cmd As New SqliteCommand("SELECT name AS TABLE_NAME, CASE WHEN name LIKE 'sqlite\_%' ESCAPE '\' " &
                                               "THEN 'SYSTEM TABLE' ELSE upper(type) END AS TABLE_TYPE " &
                                               "FROM sqlite_master WHERE type IN ('table', 'view') ORDER BY name", Inner)
                    Call New SqliteDataAdapter(cmd).Fill(result)
                End Using
            Else
                result.Columns.Add("PROCEDURE_NAME", GetType(String))
                result.Columns.Add("PROCEDURE_TYPE", GetType(Short))
            End If
            Return result
        End Function

    End Class

    Public Class OleDbTransaction

        Friend ReadOnly Inner As SqliteTransaction

        Friend Sub New(inner As SqliteTransaction)
            Me.Inner = inner
        End Sub

        Public Sub Commit()
            Inner.Commit()
        End Sub

        Public Sub Rollback()
            Inner.Rollback()
        End Sub

    End Class

    Public Class OleDbCommand

        Friend ReadOnly Inner As New SqliteCommand
        Friend Owner As OleDbConnection
        Private _commandText As String = ""
        Private _commandType As CommandType = CommandType.Text

        Public WriteOnly Property Connection As OleDbConnection
            Set(value As OleDbConnection)
                Inner.Connection = value.Inner
                Owner = value
                value.Commands.Add(Inner)
            End Set
        End Property

        Public WriteOnly Property Transaction As OleDbTransaction
            Set(value As OleDbTransaction)
                Inner.Transaction = value.Inner
            End Set
        End Property

        Public Property CommandTimeout As Integer
            Get
                Return Inner.CommandTimeout
            End Get
            Set(value As Integer)
                Inner.CommandTimeout = value
            End Set
        End Property

        Public Property CommandType As CommandType
            Get
                Return _commandType
            End Get
            Set(value As CommandType)
                _commandType = value
                SetInnerText()
            End Set
        End Property

        Public Property CommandText As String
            Get
                Return _commandText
            End Get
            Set(value As String)
                _commandText = value
                SetInnerText()
            End Set
        End Property

        ''' <summary>
        ''' "?" markers are bound by position, whatever name AddWithValue gives.
        ''' </summary>
        Public ReadOnly Property Parameters As SqliteParameterCollection
            Get
                Return Inner.Parameters
            End Get
        End Property

        ' SQLite refuses TableDirect: the table that the text names is read whole instead.
        Private Sub SetInnerText()
            If _commandType = CommandType.TableDirect Then
                Inner.CommandText = "SELECT * FROM [" & If(_commandText, "").Replace("]", "]]") & "]"
            Else
                Inner.CommandText = _commandText
            End If
        End Sub

    End Class

    Public Class OleDbDataAdapter

        Friend ReadOnly Inner As SqliteDataAdapter

        Public Sub New(selectCommand As OleDbCommand)
            Inner = New SqliteDataAdapter(selectCommand.Inner)
            ' The command builder's INSERT, UPDATE and DELETE commands are released with the
            ' connection too.
            AddHandler Inner.RowUpdated, Sub(sender, e) selectCommand.Owner.Commands.Add(CType(e.Command, SqliteCommand))
        End Sub

        Public Function Fill(dataSet As DataSet) As Integer
            Return Inner.Fill(dataSet)
        End Function

        Public Function Update(dataTable As DataTable) As Integer
            Return Inner.Update(dataTable)
        End Function

    End Class

    Public Class OleDbCommandBuilder

        Private ReadOnly Inner As SqliteCommandBuilder

        Public Sub New(adapter As OleDbDataAdapter)
            Inner = New SqliteCommandBuilder(adapter.Inner)
        End Sub

        Public Property QuotePrefix As String
            Get
                Return Inner.QuotePrefix
            End Get
            Set(value As String)
                Inner.QuotePrefix = value
            End Set
        End Property

        Public Property QuoteSuffix As String
            Get
                Return Inner.QuoteSuffix
            End Get
            Set(value As String)
                Inner.QuoteSuffix = value
            End Set
        End Property

    End Class

End Namespace
