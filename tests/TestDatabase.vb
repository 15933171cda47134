Imports Mono.Data.Sqlite

' The forms share My.Settings and open windows: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module TestDatabase

    ''' <summary>A new database file made from src/schema.sql.</summary>
    Function Create() As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".db")
        Query(path, IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")))
        Return path
    End Function

    Function Query(path As String, sql As String, ParamArray values As Object()) As DataTable
        Dim result As New DataTable
        Using connection As New SqliteConnection("Data Source=" & path), command As New SqliteCommand(sql, connection)
            For Each value As Object In values
                command.Parameters.AddWithValue(Nothing, value)
            Next
            Call New SqliteDataAdapter(command).Fill(result)
        End Using
        Return result
    End Function

    ''' <summary>Opens frmMain as the program does, with its settings filled in.</summary>
    Function OpenMain(database As String, minimum As Double, maximum As Double) As frmMain
        Global.QueueIncrement.My.Settings.AskInfo = False
        Global.QueueIncrement.My.Settings.Database = database
        Global.QueueIncrement.My.Settings.Table = "TblCounters"
        Global.QueueIncrement.My.Settings.CounterName = "Desk 1"
        Global.QueueIncrement.My.Settings.MinimumValue = minimum
        Global.QueueIncrement.My.Settings.MaximumValue = maximum
        Dim frm As New frmMain
        frm.Show()
        Return frm
    End Function

End Module
