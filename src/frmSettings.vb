''' <summary>
''' This form is defined in the Windows Form Designer
''' </summary>
Public Class frmSettings

    ''' <summary>
    ''' Database reads and writes the path text box directly, so it always matches what was typed or
    ''' browsed; setting it also re-checks whether OK may be pressed.
    ''' </summary>
    Public Property Database() As String
        Get
            Return TextBoxDatabase.Text
        End Get
        Set(value As String)
            TextBoxDatabase.Text = value
            IsValid()
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


    Private Sub ButtonBrowseDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBrowseDatabase.Click
        ' Seeding FileName opens the dialog on the current path. On OK the new path goes into the
        ' text box, which raises TextChanged and reloads the table list; a cancelled dialog leaves
        ' the path unchanged.
        OpenFileDialog1.FileName = TextBoxDatabase.Text
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBoxDatabase.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' OK is enabled only when the path text names an existing file. Table and column choices do
    ''' not affect the result, even though their handlers call this. For example, a path to a file
    ''' not on disk keeps OK disabled.
    ''' </summary>
    Private Sub IsValid()
        Dim bIsValid As Boolean = False
        ' AndAlso short-circuits, so File.Exists is reached only for non-empty text.
        If TextBoxDatabase.Text.Length > 0 AndAlso System.IO.File.Exists(TextBoxDatabase.Text) Then
            bIsValid = True
        End If

        OK_Button.Enabled = bIsValid
    End Sub


#Region "Retrieve class objects"

    ''' <summary>
    ''' Get a connectionstring for an Access database
    ''' </summary>
    ''' <returns>String with connectionstring</returns>
    ''' <remarks>Because it is Access, the connectionstring does not use user credentials</remarks>
    Public Function ConnectionString() As String
        ' The string is rebuilt from the text box on every call, so queries always use the path
        ' shown at that moment. The ACE OLE DB 12.0 provider must be available on the machine.
        Return "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & TextBoxDatabase.Text & ";"
    End Function

    ''' <summary>
    ''' Geef opgevraagde of aanwezige data objects van database
    ''' </summary>
    ''' <returns>List of datastructures (table, view, proc, function)</returns>
    Public Function DataObjects() As List(Of String)
        Try
            Dim datas As New List(Of String)
            Dim schemaTable As New DataTable
            Dim connection As System.Data.OleDb.OleDbConnection = Nothing

            connection = New System.Data.OleDb.OleDbConnection(ConnectionString)
            Using connection
                connection.Open()
                ' Four empty restrictions (catalog, schema, table name, table type) return every
                ' table row, so filtering by type is done in the loop below.
                schemaTable = connection.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object(3) {})
                For Each row As DataRow In schemaTable.Rows
                    ' Types are upper-cased before comparing, so case does not matter. Rows of any
                    ' type other than these four, such as system tables, are left out.
                    If row("table_type").ToString().ToUpper = "TABLE" _
                        Or row("table_type").ToString().ToUpper = "PASS-THROUGH" _
                        Or row("table_type").ToString().ToUpper = "VIEW" _
                        Or row("table_type").ToString().ToUpper = "LINK" Then
                        datas.Add(row("Table_Name").ToString)
                    End If
                Next
                ' Procedure names are appended after the table names, so the list holds tables
                ' first and then procedures, each in schema order.
                schemaTable = connection.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Procedures, New Object(0) {})
                For Each row As DataRow In schemaTable.Rows
                    If row("Procedure_type") = 2 Then  ' Geen functies
                        datas.Add(row("Procedure_Name").ToString)
                    End If
                Next
                connection.Close()
            End Using

            Return datas
        Catch ex As Exception
            ' Only the message is carried over, so callers see a plain Exception without the
            ' original type or stack trace.
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Get columns of table
    ''' </summary>
    ''' <param name="TableName">Name of table</param>
    ''' <returns>List of columns</returns>
    Public Function Columns(TableName As String) As List(Of String)
        Try
            Dim datas As New List(Of String)
            ' With TableDirect the name is sent as is, and the whole table is read only to learn
            ' its columns. If OpenData returns Nothing, reading Columns throws, and that error is
            ' rewrapped below.
            Dim resultTable As DataTable = OpenData(ConnectionString, TableName, True)

            For Each col As DataColumn In resultTable.Columns
                datas.Add(col.ColumnName)
            Next
            ' Columns are sorted alphabetically rather than kept in table order.
            datas.Sort()

            Return datas
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

#End Region

#Region "Open, Save, Update and Delete data"

    ''' <summary>
    ''' Retrieve data from a database instance for specific tables, procedures or functions
    ''' </summary>
    ''' <param name="connString">String with connectionstring parameters</param>
    ''' <param name="sql">Sql statement if TableDirect is false, or tablename if TableDirect is true</param>
    ''' <param name="TableDirect">If TableDirect is true, retrieve data directly form the defined table</param>
    ''' <returns>DataTable containg the retrieved records</returns>
    Private Function OpenData(connString As String, sql As String, TableDirect As Boolean) As DataTable
        Try
            Dim resultSet As New DataSet
            Dim connection As System.Data.OleDb.OleDbConnection = Nothing

            ' If(x, "") treats Nothing like an empty string. When either the connection string or
            ' the SQL is missing, the function returns Nothing instead of throwing.
            If If(connString, "") <> "" Then
                If If(sql, "") <> "" Then
                    connection = New System.Data.OleDb.OleDbConnection(connString)
                    Using connection
                        connection.Open()
                        Dim cmd As New System.Data.OleDb.OleDbCommand
                        cmd.Connection = connection
                        ' A command taking longer than 60 seconds fails with a timeout exception,
                        ' which is rewrapped below.
                        cmd.CommandTimeout = 60
                        If TableDirect = False Then
                            cmd.CommandType = CommandType.Text
                        Else
                            ' TableDirect makes CommandText a table name rather than a SQL
                            ' statement.
                            cmd.CommandType = CommandType.TableDirect
                        End If
                        cmd.CommandText = sql

                        Dim adapter As New System.Data.OleDb.OleDbDataAdapter(cmd)
                        ' Fill adds its results as new tables in the DataSet, and only the first
                        ' table is returned.
                        adapter.Fill(resultSet)
                        connection.Close()
                    End Using

                    If resultSet.Tables.Count > 0 Then
                        Return resultSet.Tables(0)
                    End If
                End If
            End If

            Return Nothing
        Catch ThreadAbortException As System.Threading.ThreadAbortException
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function


#End Region

    Private Sub TextBoxDatabase_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDatabase.TextChanged
        Try
            ' Writing the same text back through Database runs IsValid.
            Database = TextBoxDatabase.Text
            IsValid()

            ' Both lists are cleared first, so tables and columns from an earlier file never
            ' remain.
            ComboBoxTable.Items.Clear()
            ComboBoxColumn.Items.Clear()
            ' A path that is not yet a file, such as one still being typed, lists no tables.
            If Not System.IO.File.Exists(TextBoxDatabase.Text) Then Exit Sub

            ' Opening the database here can fail on a damaged or locked file. The catch shows that
            ' as a message box instead of letting it propagate out of the event.
            Dim tabellen As List(Of String) = DataObjects()
            For Each tabel As String In tabellen
                ComboBoxTable.Items.Add(tabel)
            Next
            ' The hidden list cannot be picked from: select the settings' table again.
            Table = My.Settings.Table
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, My.Application.Info.CompanyName)
        End Try
    End Sub

    Private Sub ComboBoxTable_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxTable.SelectedIndexChanged
        Try
            ' The Table setter selects the item that is already selected, and then IsValid
            ' refreshes the OK button.
            Table = ComboBoxTable.SelectedItem
            IsValid()

            ComboBoxColumn.Items.Clear()

            ' The column list is rebuilt for the newly chosen table, which drops any earlier
            ' column selection.
            Dim columnNames As List(Of String) = Columns(ComboBoxTable.SelectedItem.ToString())
            For Each columnName As String In columnNames
                ComboBoxColumn.Items.Add(columnName)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, My.Application.Info.CompanyName)
        End Try
    End Sub

    Private Sub ComboBoxColumn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxColumn.SelectedIndexChanged
        Try
            ' CType passes Nothing through unchanged, and the Column setter then looks for that
            ' value among the items.
            Column = CType(ComboBoxColumn.SelectedValue, String)
            IsValid()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, My.Application.Info.CompanyName)
        End Try
    End Sub

    Public Property Table() As String
        Get
            ' An index of -1 means nothing is selected, and that is reported as Nothing rather
            ' than an empty string.
            If ComboBoxTable.SelectedIndex = -1 Then
                Return Nothing
            Else
                Return ComboBoxTable.SelectedItem.ToString
            End If
        End Get
        Set(value As String)
            Dim index As Integer = 0
            While index <= ComboBoxTable.Items.Count - 1
                ' The loop does not stop at a match, so with duplicates the last equal item wins.
                ' For example, with items A, B, A and value A, index 2 is selected. A value not in
                ' the list leaves the current selection unchanged.
                If ComboBoxTable.Items(index) = value Then
                    ComboBoxTable.SelectedIndex = index
                End If
                index = index + 1
            End While
            IsValid()
        End Set
    End Property

    Public Property Column() As String
        Get
            If ComboBoxColumn.SelectedIndex = -1 Then
                Return Nothing
            Else
                Return ComboBoxColumn.SelectedItem.ToString
            End If
        End Get
        Set(value As String)
            Dim index As Integer = 0
            While index <= ComboBoxColumn.Items.Count - 1
                ' Same matching rule as Table: the last equal item is selected, and a value not in
                ' the list changes nothing.
                If ComboBoxColumn.Items(index) = value Then
                    ComboBoxColumn.SelectedIndex = index
                End If
                index = index + 1
            End While
            IsValid()
        End Set
    End Property

    Public Property MinimumValue() As Integer
        Get
            ' NumericUpDown.Value is a Decimal, so a fractional value is rounded to an Integer on
            ' read.
            Return NumericUpDownMinimum.Value
        End Get

        Set(value As Integer)
            ' Values outside the control's Minimum..Maximum are ignored rather than clamped,
            ' because Value throws ArgumentOutOfRangeException outside that range. With a range of
            ' 0 to 100, setting 150 keeps the old value.
            If NumericUpDownMinimum.Minimum <= value And value <= NumericUpDownMinimum.Maximum Then
                NumericUpDownMinimum.Value = value
            End If
        End Set
    End Property

    Public Property MaximumValue As Integer
        Get
            Return NumericUpDownMaximum.Value
        End Get

        Set(value As Integer)
            ' Only this control's own range is checked. Nothing compares it with MinimumValue, so
            ' the minimum can end up above the maximum.
            If NumericUpDownMaximum.Minimum <= value And value <= NumericUpDownMaximum.Maximum Then
                NumericUpDownMaximum.Value = value
            End If
        End Set
    End Property

    Public Property CounterName As String
        Get
            Return TextBoxCounterName.Text
        End Get

        Set(value As String)
            TextBoxCounterName.Text = value
        End Set
    End Property


    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Hiding instead of closing keeps the form and its controls alive, so the caller can still
        ' read Database, Table and the other properties after the dialog returns.
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub
End Class
