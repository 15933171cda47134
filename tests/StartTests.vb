Public Class StartTests

    <Fact>
    Public Sub FilledSettingsOpenTheMainWindowWithTheirValues()
        Global.QueueIncrement.My.Settings.AskInfo = False
        Global.QueueIncrement.My.Settings.Database = "/tmp/counters.db"
        Global.QueueIncrement.My.Settings.CounterName = "Desk 1"
        Global.QueueIncrement.My.Settings.Refresh = 2500

        Using frm As New frmMain
            frm.Show()
            Assert.Equal("Desk 1", frm.LabelCounterName.Text)
            Assert.Equal(2500, frm.TimerRefresh.Interval)
        End Using
    End Sub

End Class
