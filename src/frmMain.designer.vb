<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ButtonIncrement = New System.Windows.Forms.Button()
        Me.ButtonDecrement = New System.Windows.Forms.Button()
        Me.LabelCounter = New System.Windows.Forms.Label()
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.LabelCounterName = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ButtonIncrement
        '
        Me.ButtonIncrement.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonIncrement.Location = New System.Drawing.Point(12, 12)
        Me.ButtonIncrement.Name = "ButtonIncrement"
        Me.ButtonIncrement.Size = New System.Drawing.Size(60, 60)
        Me.ButtonIncrement.TabIndex = 0
        Me.ButtonIncrement.Text = "+"
        Me.ButtonIncrement.UseVisualStyleBackColor = True
        '
        'ButtonDecrement
        '
        Me.ButtonDecrement.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonDecrement.Location = New System.Drawing.Point(12, 78)
        Me.ButtonDecrement.Name = "ButtonDecrement"
        Me.ButtonDecrement.Size = New System.Drawing.Size(60, 60)
        Me.ButtonDecrement.TabIndex = 1
        Me.ButtonDecrement.Text = "-"
        Me.ButtonDecrement.UseVisualStyleBackColor = True
        '
        'LabelCounter
        '
        Me.LabelCounter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCounter.Location = New System.Drawing.Point(84, 13)
        Me.LabelCounter.Name = "LabelCounter"
        Me.LabelCounter.Size = New System.Drawing.Size(253, 109)
        Me.LabelCounter.TabIndex = 2
        Me.LabelCounter.Text = "?"
        Me.LabelCounter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Enabled = True
        '
        'LabelCounterName
        '
        Me.LabelCounterName.Location = New System.Drawing.Point(78, 122)
        Me.LabelCounterName.Name = "LabelCounterName"
        Me.LabelCounterName.Size = New System.Drawing.Size(259, 17)
        Me.LabelCounterName.TabIndex = 3
        Me.LabelCounterName.Text = "CounterName"
        Me.LabelCounterName.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(349, 148)
        Me.Controls.Add(Me.LabelCounter)
        Me.Controls.Add(Me.ButtonDecrement)
        Me.Controls.Add(Me.ButtonIncrement)
        Me.Controls.Add(Me.LabelCounterName)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "Queue Increment"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ButtonIncrement As Button
    Friend WithEvents ButtonDecrement As Button
    Friend WithEvents LabelCounter As Label
    Friend WithEvents TimerRefresh As Timer
    Friend WithEvents LabelCounterName As Label
End Class
