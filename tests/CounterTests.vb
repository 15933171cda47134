''' <summary>
''' Checks frmMain's counter buttons and refresh timer against a fresh database from
''' TestDatabase.Create, opened through OpenMain with a minimum and maximum. After each action the
''' tests read the stored row back through Query, which opens its own connection, and compare it
''' with the label. Pump lets the window's timer tick, and OpenHandles counts the process's
''' descriptors still open on a file.
''' </summary>
Public Class CounterTests

    Private Shared Function Stored(database As String) As Double
        ' Rows(0) throws if the counter row for "Desk 1" has not been created yet.
        Return CDbl(Query(database, "SELECT CounterValue FROM TblCounters WHERE CounterName = ?", "Desk 1").Rows(0)(0))
    End Function

    <Fact>
    Public Sub PlusCreatesTheCounterAtTheMinimumThenStepsAndWrapsAtTheMaximum()
        Dim database As String = TestDatabase.Create()
        Using frm As frmMain = OpenMain(database, 1, 3)
            ' Minimum 1 and maximum 3: the first click creates the row at 1, then 2 and 3, and the
            ' fourth wraps back to 1.
            For Each expected As Double In {1, 2, 3, 1}
                frm.ButtonIncrement.PerformClick()
                Assert.Equal(expected, Stored(database))
                Assert.Equal(CStr(expected), frm.LabelCounter.Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub MinusAtTheMinimumWrapsToTheMaximum()
        Dim database As String = TestDatabase.Create()
        Using frm As frmMain = OpenMain(database, 1, 3)
            ' Here the first click only creates the counter at the minimum; the second wraps from
            ' 1 to 3.
            frm.ButtonDecrement.PerformClick()
            Assert.Equal(1.0, Stored(database))
            frm.ButtonDecrement.PerformClick()
            Assert.Equal(3.0, Stored(database))
            Assert.Equal("3", frm.LabelCounter.Text)
        End Using
    End Sub

    <Fact>
    Public Sub EachChangeIsLoggedAndHistoryAboveTheMaximumIsTrimmed()
        Dim database As String = TestDatabase.Create()
        Dim history As String = "SELECT CounterValue FROM TblCounterHistory WHERE CounterName = ? ORDER BY ID DESC"
        Using frm As frmMain = OpenMain(database, 1, 3)
            For count As Integer = 1 To 4
                frm.ButtonIncrement.PerformClick()
                ' The count reaches 4, one above the maximum of 3, before any trim is seen.
                Assert.Equal(count, Query(database, history, "Desk 1").Rows.Count)
            Next
            ' 4 rows are above the cap of 3: the 2 newest stay and the new row makes 3.
            frm.ButtonIncrement.PerformClick()
            Dim rows As DataRowCollection = Query(database, history, "Desk 1").Rows
            ' Clicks stored 1, 2, 3, 1, 2; newest first that is 2, 1, 3.
            Assert.Equal({2.0, 1.0, 3.0}, {CDbl(rows(0)(0)), CDbl(rows(1)(0)), CDbl(rows(2)(0))})
            Assert.Equal(3, rows.Count)
        End Using
    End Sub

    ''' <summary>Runs the window's timer until done or the time is up.</summary>
    Private Shared Sub Pump(seconds As Double, done As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(seconds)
        ' The loop stops without failing when time runs out, so the caller's assert reports the
        ' result.
        While Not done() AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>How many of this process's file handles are open on path.</summary>
    Private Shared Function OpenHandles(path As String) As Integer
        ' Reads /proc/self/fd, which exists on Linux; the link must equal path exactly.
        Return IO.Directory.GetFiles("/proc/self/fd").Count(Function(fd) Mono.Unix.UnixPath.TryReadLink(fd) = path)
    End Function

    <Fact>
    Public Sub TheTimerShowsTheStoredValueAndAMissingDatabaseIsNotCreated()
        Dim database As String = TestDatabase.Create()
        Query(database, "INSERT INTO TblCounters (CounterName, CounterValue) VALUES (?, ?)", "Desk 1", 42)
        ' Refresh becomes the timer's Interval, as StartTests checks, so it ticks often within the
        ' pump.
        Global.QueueIncrement.My.Settings.Refresh = 20
        Using frm As frmMain = OpenMain(database, 1, 99)
            Pump(5, Function() frm.LabelCounter.Text = "42")
            Assert.Equal("42", frm.LabelCounter.Text)
        End Using

        Dim missing As String = database & ".missing"
        Using frm As frmMain = OpenMain(missing, 1, 99)
            Pump(1.5, Function() False)
            ' "?" is what the label shows when the database cannot be read.
            Assert.Equal("?", frm.LabelCounter.Text)
        End Using
        Assert.False(IO.File.Exists(missing))

        ' A database without the counters table: each failed read closes its connection again.
        Dim other As String = database & ".other"
        Query(other, "CREATE TABLE Other (Name TEXT)")
        Using frm As frmMain = OpenMain(other, 1, 99)
            Pump(1.5, Function() False)
            ' After many failed reads, no handle stays open on the file.
            Assert.Equal(0, OpenHandles(other))
        End Using
    End Sub

End Class
