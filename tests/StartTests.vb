''' <summary>
''' Checks that filled settings reach frmMain: the counter name label and the refresh timer's
''' interval.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub FilledSettingsOpenTheMainWindowWithTheirValues()
        Global.QueueIncrement.My.Settings.Refresh = 2500
        Using frm As frmMain = OpenMain("/tmp/counters.db", 1, 99)
            Assert.Equal("Desk 1", frm.LabelCounterName.Text)
            Assert.Equal(2500, frm.TimerRefresh.Interval)
        End Using
    End Sub

End Class
