<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxDatabase = New System.Windows.Forms.TextBox()
        Me.ButtonBrowseDatabase = New System.Windows.Forms.Button()
        Me.ComboBoxTable = New System.Windows.Forms.ComboBox()
        Me.ComboBoxColumn = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NumericUpDownMinimum = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownMaximum = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TextBoxCounterName = New System.Windows.Forms.TextBox()
        Me.LabelName = New System.Windows.Forms.Label()
        CType(Me.NumericUpDownMinimum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownMaximum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Database:"
        '
        'TextBoxDatabase
        '
        Me.TextBoxDatabase.Location = New System.Drawing.Point(122, 13)
        Me.TextBoxDatabase.Name = "TextBoxDatabase"
        Me.TextBoxDatabase.Size = New System.Drawing.Size(561, 20)
        Me.TextBoxDatabase.TabIndex = 0
        '
        'ButtonBrowseDatabase
        '
        Me.ButtonBrowseDatabase.Location = New System.Drawing.Point(689, 11)
        Me.ButtonBrowseDatabase.Name = "ButtonBrowseDatabase"
        Me.ButtonBrowseDatabase.Size = New System.Drawing.Size(75, 23)
        Me.ButtonBrowseDatabase.TabIndex = 1
        Me.ButtonBrowseDatabase.Text = "Browse"
        Me.ButtonBrowseDatabase.UseVisualStyleBackColor = True
        '
        'ComboBoxTable
        '
        Me.ComboBoxTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTable.FormattingEnabled = True
        Me.ComboBoxTable.Location = New System.Drawing.Point(122, 40)
        Me.ComboBoxTable.Name = "ComboBoxTable"
        Me.ComboBoxTable.Size = New System.Drawing.Size(642, 21)
        Me.ComboBoxTable.TabIndex = 2
        Me.ComboBoxTable.Visible = False
        '
        'ComboBoxColumn
        '
        Me.ComboBoxColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxColumn.FormattingEnabled = True
        Me.ComboBoxColumn.Location = New System.Drawing.Point(122, 67)
        Me.ComboBoxColumn.Name = "ComboBoxColumn"
        Me.ComboBoxColumn.Size = New System.Drawing.Size(642, 21)
        Me.ComboBoxColumn.TabIndex = 3
        Me.ComboBoxColumn.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Table:"
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Column:"
        Me.Label3.Visible = False
        '
        'NumericUpDownMinimum
        '
        Me.NumericUpDownMinimum.Location = New System.Drawing.Point(122, 39)
        Me.NumericUpDownMinimum.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.NumericUpDownMinimum.Name = "NumericUpDownMinimum"
        Me.NumericUpDownMinimum.Size = New System.Drawing.Size(120, 20)
        Me.NumericUpDownMinimum.TabIndex = 4
        Me.NumericUpDownMinimum.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDownMaximum
        '
        Me.NumericUpDownMaximum.Location = New System.Drawing.Point(122, 65)
        Me.NumericUpDownMaximum.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.NumericUpDownMaximum.Name = "NumericUpDownMaximum"
        Me.NumericUpDownMaximum.Size = New System.Drawing.Size(120, 20)
        Me.NumericUpDownMaximum.TabIndex = 5
        Me.NumericUpDownMaximum.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Minimum:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Maximum:"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(618, 86)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Enabled = False
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "Microsoft Access databases|*.mdb;*.mde;*.accdb|All Files|*.*"
        Me.OpenFileDialog1.Title = "Select a Microsoft Access database"
        '
        'TextBoxCounterName
        '
        Me.TextBoxCounterName.Location = New System.Drawing.Point(122, 91)
        Me.TextBoxCounterName.Name = "TextBoxCounterName"
        Me.TextBoxCounterName.Size = New System.Drawing.Size(477, 20)
        Me.TextBoxCounterName.TabIndex = 6
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.Location = New System.Drawing.Point(12, 94)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(76, 13)
        Me.LabelName.TabIndex = 12
        Me.LabelName.Text = "Counter name:"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(776, 127)
        Me.Controls.Add(Me.TextBoxCounterName)
        Me.Controls.Add(Me.LabelName)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NumericUpDownMaximum)
        Me.Controls.Add(Me.NumericUpDownMinimum)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBoxColumn)
        Me.Controls.Add(Me.ComboBoxTable)
        Me.Controls.Add(Me.ButtonBrowseDatabase)
        Me.Controls.Add(Me.TextBoxDatabase)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSettings"
        Me.Text = "Settings"
        CType(Me.NumericUpDownMinimum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownMaximum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDatabase As System.Windows.Forms.TextBox
    Friend WithEvents ButtonBrowseDatabase As System.Windows.Forms.Button
    Friend WithEvents ComboBoxTable As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxColumn As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownMinimum As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownMaximum As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TextBoxCounterName As TextBox
    Friend WithEvents LabelName As Label
End Class
