Public Class SettingsTests

    <Fact>
    Public Sub ADatabasePathListsItsTablesAndEnablesOK()
        Using frm As New frmSettings
            frm.Show()
            frm.Database = TestDatabase.Create()
            Assert.Contains("TblCounters", frm.ComboBoxTable.Items.Cast(Of String))
            Assert.Contains("TblCounterHistory", frm.ComboBoxTable.Items.Cast(Of String))
            Assert.True(frm.OK_Button.Enabled)
        End Using
    End Sub

End Class
