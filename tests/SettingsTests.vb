Public Class SettingsTests

    ''' <summary>Runs action and counts the message boxes that it opens, closing each one.</summary>
    Private Shared Function MessageBoxes(action As Action) As Integer
        Dim count As Integer = 0
        Using closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub()
                                        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If open.Modal Then
                                                count += 1
                                                open.Close()
                                            End If
                                        Next
                                    End Sub
            closer.Start()
            action()
        End Using
        Return count
    End Function

    <Fact>
    Public Sub ADatabasePathListsItsTablesSelectsTheSettingsTableAndEnablesOK()
        Global.QueueIncrement.My.Settings.Table = "TblCounters"
        Using frm As New frmSettings
            frm.Show()
            ' Set before the path, as frmMain_Load does, while the table list is still empty.
            frm.Table = Global.QueueIncrement.My.Settings.Table
            Dim database As String = TestDatabase.Create()
            ' The first characters of the path, typed one at a time, are no file yet.
            Assert.Equal(0, MessageBoxes(Sub()
                                             For length As Integer = 1 To 4
                                                 frm.TextBoxDatabase.Text = database.Substring(0, length)
                                             Next
                                         End Sub))
            frm.Database = database
            Assert.Contains("TblCounters", frm.ComboBoxTable.Items.Cast(Of String))
            Assert.Contains("TblCounterHistory", frm.ComboBoxTable.Items.Cast(Of String))
            Assert.Equal("TblCounters", frm.Table)
            Assert.Equal({"CounterName", "CounterValue", "Timestamp"}, frm.ComboBoxColumn.Items.Cast(Of String))
            Assert.True(frm.OK_Button.Enabled)
        End Using
    End Sub

End Class
