' Keeps a named counter in an Access database file, opened through the ACE OLE DB provider, and
' shows its value on this form. On load, the connection details and counter limits come from user
' settings, and a settings dialog asks for them when they are missing; a timer then re-reads the
' value periodically. The increment and decrement buttons each change the stored value inside one
' transaction, then call UpdateHistory to append a history row in that same transaction, commit,
' and call RefreshCounter to show the new value. Database work is retried up to ccMaxRetry times,
' with a 50 ms pause between attempts.
Imports System.Data.OleDb
Imports System.Threading

Public Class frmMain

    ''' <summary>
    ''' Number of attempts for each database operation. Loops run Attempt from 1 to this value, so
    ''' 10 gives ten tries, and the last try is recognised by Attempt equalling it.
    ''' </summary>
    Private ccMaxRetry As Double = 10

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' The dialog appears when AskInfo is set or when the database path or counter name is
            ' empty. Cancelling it ends the application; OK saves the values and clears AskInfo so
            ' later starts skip the dialog.
            If My.Settings.AskInfo Or (My.Settings.Database = "" Or My.Settings.CounterName = "") Then
                Dim frm As New frmSettings
                frm.Database = My.Settings.Database
                frm.Table = My.Settings.Table
                frm.Column = My.Settings.Column
                frm.MinimumValue = CInt(My.Settings.MinimumValue)
                frm.MaximumValue = CInt(My.Settings.MaximumValue)
                frm.CounterName = My.Settings.CounterName
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    My.Settings.Database = frm.Database
                    My.Settings.Table = frm.Table
                    My.Settings.Column = frm.Column
                    My.Settings.MinimumValue = frm.MinimumValue
                    My.Settings.MaximumValue = frm.MaximumValue
                    My.Settings.CounterName = frm.CounterName
                    My.Settings.AskInfo = False
                    My.Settings.Save()
                Else
                    End
                End If
            End If

            LabelCounterName.Text = My.Settings.CounterName
            ' The interval changes only for a numeric Refresh above zero; otherwise the timer
            ' keeps the interval it already has.
            If IsNumeric(My.Settings.Refresh) Then
                If My.Settings.Refresh > 0 Then TimerRefresh.Interval = CInt(My.Settings.Refresh)
            End If
        Catch ex As Exception
            ' Any failure here, including saving settings, is shown as a message and the form
            ' still opens.
            MsgBox(ex.Message, MsgBoxStyle.Information, My.Application.Info.CompanyName)
        End Try

    End Sub

    ''' <summary>
    ''' RefreshCounter throws only after all its retries fail. Swallowing that here keeps the timer
    ''' ticking, and the label keeps its previous value.
    ''' </summary>
    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick

        Try
            RefreshCounter(My.Settings.Database, My.Settings.Table, My.Settings.Column, My.Settings.CounterName)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads CounterValue for CounterName and writes it to LabelCounter. Each failed attempt waits
    ''' 50 ms and retries; the last failure is rethrown as a plain Exception carrying only the
    ''' message. Column is not used, and Table only has to be non-empty, since the query always
    ''' reads TblCounters.
    ''' </summary>
    Private Sub RefreshCounter(ByVal Database As String, ByVal Table As String, ByVal Column As String, ByVal CounterName As String)

        For Attempt As Double = 1 To Me.ccMaxRetry
            Try
                Dim ds As New DataSet
                Dim cmd As OleDbCommand
                Dim dadapter As OleDbDataAdapter

                Dim dbcon As OleDbConnection = Nothing
                Dim ConnectionString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Database & ";"

                If If(ConnectionString, "") <> "" Then
                    If If(Table, "") <> "" Then

                        dbcon = New OleDbConnection(ConnectionString)
                        Using dbcon
                            dbcon.Open()

                            cmd = New OleDbCommand
                            cmd.Connection = dbcon
                            cmd.CommandTimeout = 60
                            cmd.CommandType = CommandType.Text
                            cmd.CommandText = "SELECT CounterValue FROM TblCounters WHERE CounterName = ?"
                            cmd.Parameters.AddWithValue("@CounterName", If(CounterName, ""))
                            dadapter = New OleDbDataAdapter(cmd)
                            dadapter.Fill(ds)

                            dbcon.Close()
                        End Using

                        ' A missing row or a non-numeric value leaves the label unchanged. A
                        ' numeric value is shown through Double, so a stored 7 appears as 7.
                        If Not ds.Tables.Count = 0 Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                Dim CurrentValue As Object = ds.Tables(0).Rows(0).Item("CounterValue")
                                If IsNumeric(CurrentValue) Then
                                    LabelCounter.Text = CType(CType(CurrentValue, Double), String)
                                End If
                            End If
                        End If

                    End If
                End If
            Catch ex As Exception
                If Attempt = Me.ccMaxRetry Then Throw New Exception(ex.Message)
                Thread.Sleep(50) : Continue For
            End Try
            ' Reached only after a successful attempt, so no further tries are made.
            Exit For
        Next

    End Sub

    Private Sub ButtonIncrement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonIncrement.Click

        Dim Database As String = My.Settings.Database
        Dim Table As String = My.Settings.Table
        Dim Column As String = My.Settings.Column
        Dim MinimumValue As Double = My.Settings.MinimumValue
        Dim MaximumValue As Double = My.Settings.MaximumValue
        Dim CounterName As String = My.Settings.CounterName
        Dim atrans As OleDbTransaction = Nothing
        Dim atrans_open As Boolean
        Dim atrans_committed As Boolean

        ' Each failed attempt rolls back, waits 50 ms and tries again. Only the last failure is
        ' shown to the user, or at once a failed refresh after the commit, which is not stepped
        ' again.
        For Attempt As Double = 1 To ccMaxRetry
            Try
                Dim ConnectionString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Database & ";"

                Using dbcon As OleDbConnection = New OleDbConnection(ConnectionString)
                    dbcon.Open()

                    ' The read, the counter update and the history insert all share this
                    ' transaction, so a rollback undoes them together.
                    atrans = dbcon.BeginTransaction
                    atrans_open = True

                    Dim ds As New DataSet
                    Dim cmd As New OleDbCommand
                    cmd.Connection = dbcon
                    cmd.CommandTimeout = 60
                    cmd.Transaction = atrans
                    cmd.CommandType = CommandType.Text
                    cmd.CommandText = "SELECT * FROM TblCounters WHERE CounterName = ?"
                    cmd.Parameters.AddWithValue("@CounterName", If(CounterName, ""))
                    Dim dadapter As New OleDbDataAdapter(cmd)
                    ' For dadapter.Update, the builder derives INSERT and UPDATE commands from the
                    ' SELECT * result. The brackets quote generated column names such as
                    ' Timestamp.
                    Dim builder As OleDbCommandBuilder = New OleDbCommandBuilder(dadapter)
                    builder.QuotePrefix = "["
                    builder.QuoteSuffix = "]"
                    dadapter.Fill(ds)

                    Dim CounterRow As DataRow

                    ' When no row exists yet for this name, the counter starts at MinimumValue
                    ' instead of being incremented.
                    If ds.Tables(0).Rows.Count = 0 Then
                        CounterRow = ds.Tables(0).NewRow
                        CounterRow.Item("CounterName") = CounterName
                        CounterRow.Item("CounterValue") = MinimumValue
                        CounterRow.Item("Timestamp") = Now
                        ds.Tables(0).Rows.Add(CounterRow)
                    Else
                        CounterRow = ds.Tables(0).Rows(0)
                        Dim CurrentValue As Double = CType(CounterRow.Item("CounterValue"), Double)
                        CurrentValue += 1
                        ' The counter wraps around: with minimum 1 and maximum 5, a stored 5
                        ' becomes 6, which exceeds 5, so 1 is written.
                        If CurrentValue > MaximumValue Then CurrentValue = MinimumValue
                        CounterRow.Item("CounterValue") = CurrentValue
                        CounterRow.Item("Timestamp") = Now
                    End If

                    dadapter.Update(ds.Tables(0))

                    ' MaximumValue also serves as the history row limit, passed as text, and the
                    ' new counter value is narrowed to Single for the history row.
                    UpdateHistory(dbcon, atrans, CounterName, CType(CounterRow.Item("CounterValue"), Single), CStr(MaximumValue))

                    atrans.Commit()
                    atrans_open = False
                    atrans_committed = True

                End Using

                RefreshCounter(Database, Table, Column, CounterName)

            Catch ex As Exception
                Try
                    ' Errors from the rollback are swallowed so that ex, the original failure, is
                    ' the one that gets reported.
                    If atrans Is Nothing = False Then
                        If atrans_open Then atrans.Rollback()
                    End If
                Catch exRoll As Exception
                End Try
                If Attempt = Me.ccMaxRetry Or atrans_committed Then
                    MsgBox(ex.Message, MsgBoxStyle.Information, My.Application.Info.CompanyName)
                Else
                    Thread.Sleep(50) : Continue For
                End If
            End Try
            Exit For
        Next

    End Sub

    ''' <summary>
    ''' Mirrors the increment handler but steps the counter down by one. Unlike that handler, it
    ''' writes no Timestamp to a new or changed counter row.
    ''' </summary>
    Private Sub ButtonDecrement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDecrement.Click

        Dim Database As String = My.Settings.Database
        Dim Table As String = My.Settings.Table
        Dim Column As String = My.Settings.Column
        Dim MinimumValue As Double = My.Settings.MinimumValue
        Dim MaximumValue As Double = My.Settings.MaximumValue
        Dim CounterName As String = My.Settings.CounterName
        Dim atrans As OleDbTransaction = Nothing
        Dim atrans_open As Boolean
        Dim atrans_committed As Boolean

        For Attempt As Double = 1 To ccMaxRetry
            Try

                Dim ConnectionString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Database & ";"

                Using dbcon As OleDbConnection = New OleDbConnection(ConnectionString)
                    dbcon.Open()

                    ' atrans_open is cleared only after Commit, so the catch block never tries to
                    ' roll back a committed transaction.
                    atrans = dbcon.BeginTransaction
                    atrans_open = True

                    Dim ds As New DataSet
                    Dim cmd As New OleDbCommand
                    cmd.Connection = dbcon
                    cmd.CommandTimeout = 60
                    cmd.Transaction = atrans
                    cmd.CommandType = CommandType.Text
                    cmd.CommandText = "SELECT * FROM TblCounters WHERE CounterName = ?"
                    cmd.Parameters.AddWithValue("@CounterName", If(CounterName, ""))
                    Dim dadapter As New OleDbDataAdapter(cmd)
                    Dim builder As OleDbCommandBuilder = New OleDbCommandBuilder(dadapter)
                    builder.QuotePrefix = "["
                    builder.QuoteSuffix = "]"
                    dadapter.Fill(ds)

                    Dim CounterRow As DataRow

                    ' On first use the row is created at MinimumValue, as the increment does.
                    If ds.Tables(0).Rows.Count = 0 Then
                        CounterRow = ds.Tables(0).NewRow
                        CounterRow.Item("CounterName") = CounterName
                        CounterRow.Item("CounterValue") = MinimumValue
                        ds.Tables(0).Rows.Add(CounterRow)
                    Else
                        CounterRow = ds.Tables(0).Rows(0)
                        Dim CurrentValue As Double = CType(CounterRow.Item("CounterValue"), Double)
                        CurrentValue -= 1
                        ' With minimum 1 and maximum 5, a stored 1 becomes 0, which is below 1, so
                        ' 5 is written.
                        If CurrentValue < MinimumValue Then CurrentValue = MaximumValue
                        CounterRow.Item("CounterValue") = CurrentValue
                    End If

                    dadapter.Update(ds.Tables(0))

                    UpdateHistory(dbcon, atrans, CounterName, CType(CounterRow.Item("CounterValue"), Single), CStr(MaximumValue))

                    atrans.Commit()
                    atrans_open = False
                    atrans_committed = True

                End Using

                ' This refresh runs after the commit. If it fails, atrans_committed makes the
                ' catch show the error at once rather than apply the change a second time.
                RefreshCounter(Database, Table, Column, CounterName)

            Catch ex As Exception
                ' Errors from the rollback are swallowed so the reported message is always the
                ' original failure.
                Try
                    If atrans Is Nothing = False Then
                        If atrans_open Then atrans.Rollback()
                    End If
                Catch exRoll As Exception
                End Try
                If Attempt = Me.ccMaxRetry Or atrans_committed Then
                    MsgBox(ex.Message, MsgBoxStyle.Information, My.Application.Info.CompanyName)
                Else
                    Thread.Sleep(50) : Continue For
                End If
            End Try
            Exit For
        Next

    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Appends a history row for CounterName on the caller's connection and transaction, first
    ''' trimming older rows so that each counter keeps about MaxValue rows. It neither commits nor
    ''' catches errors; the calling button's retry loop and rollback handle any failure, including
    ''' undoing the counter change.
    ''' </summary>
    Private Sub UpdateHistory(ByVal dbcon As System.Data.OleDb.OleDbConnection, ByVal tra As OleDbTransaction,
                              ByVal CounterName As String, ByVal CounterValue As Single, ByVal MaxValue As String)

        Dim ds As DataSet
        Dim cmd As OleDbCommand
        Dim dadapter As OleDbDataAdapter

        ds = New DataSet
        cmd = New OleDbCommand
        cmd.Connection = dbcon
        cmd.CommandTimeout = 60
        cmd.Transaction = tra
        cmd.CommandType = CommandType.Text
        ' Ordering newest first puts the oldest rows at the highest indices, which are the ones
        ' the trimming removes.
        cmd.CommandText = "SELECT * FROM TblCounterHistory WHERE CounterName = ? ORDER BY Timestamp DESC "
        cmd.Parameters.AddWithValue("@CounterName", If(CounterName, ""))
        dadapter = New OleDbDataAdapter(cmd)

        Dim builder As OleDbCommandBuilder = New OleDbCommandBuilder(dadapter)
        builder.QuotePrefix = "["
        builder.QuoteSuffix = "]"

        dadapter.Fill(ds)


        Dim HistoryRow As DataRow
        ' Trimming runs only when the count exceeds MaxValue. With MaxValue 5 and 8 rows, IRow
        ' runs 8, 7, 6, 5 and deletes indices 7 down to 4, leaving the 4 newest, and the new row
        ' makes 5. With exactly 5 rows nothing is deleted, so the count becomes 6 and the next
        ' call trims it back.
        If ds.Tables(0).Rows.Count > CDbl(MaxValue) Then
            Dim LastRow As Double = ds.Tables(0).Rows.Count
            For IRow As Double = LastRow To CDbl(MaxValue) Step -1
                ' Delete only marks the row. The adapter's update later sends a DELETE for it,
                ' through the command the builder generated.
                ds.Tables(0).Rows(CInt(IRow - 1)).Delete()
            Next
        End If

        HistoryRow = ds.Tables(0).NewRow
        HistoryRow.Item("CounterName") = CounterName
        HistoryRow.Item("CounterValue") = CounterValue
        ' The timestamp is what the descending sort uses, so this row counts as the newest on the
        ' next call.
        HistoryRow.Item("Timestamp") = Now
        ds.Tables(0).Rows.Add(HistoryRow)

        ' One Update sends both the marked deletions and the new row within the caller's
        ' transaction.
        dadapter.Update(ds.Tables(0))

    End Sub

End Class
