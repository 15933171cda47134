Public Class SettingsTests

    <Fact>
    Public Sub ADatabasePathListsItsTablesSelectsTheSettingsTableAndEnablesOK()
        Global.QueueIncrement.My.Settings.Table = "TblCounters"
        Using frm As New frmSettings
            frm.Show()
            ' Set before the path, as frmMain_Load does, while the table list is still empty.
            frm.Table = Global.QueueIncrement.My.Settings.Table
            frm.Database = TestDatabase.Create()
            Assert.Contains("TblCounters", frm.ComboBoxTable.Items.Cast(Of String))
            Assert.Contains("TblCounterHistory", frm.ComboBoxTable.Items.Cast(Of String))
            Assert.Equal("TblCounters", frm.Table)
            Assert.Equal({"CounterName", "CounterValue", "Timestamp"}, frm.ComboBoxColumn.Items.Cast(Of String))
            Assert.True(frm.OK_Button.Enabled)
        End Using
    End Sub

End Class
