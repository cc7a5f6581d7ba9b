Namespace Management
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReconciliationParameterUserControl
    Inherits ParameterUserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StartDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.EndDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TodayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.YesterdayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ThisWeekToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastWeekToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ThisMonthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastMonthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Start:"
        '
        'StartDateTimePicker
        '
        Me.StartDateTimePicker.CustomFormat = ""
        Me.StartDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.StartDateTimePicker.Location = New System.Drawing.Point(45, 3)
        Me.StartDateTimePicker.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.StartDateTimePicker.Name = "StartDateTimePicker"
        Me.StartDateTimePicker.Size = New System.Drawing.Size(122, 22)
        Me.StartDateTimePicker.TabIndex = 5
        '
        'EndDateTimePicker
        '
        Me.EndDateTimePicker.CustomFormat = ""
        Me.EndDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.EndDateTimePicker.Location = New System.Drawing.Point(209, 3)
        Me.EndDateTimePicker.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.EndDateTimePicker.Name = "EndDateTimePicker"
        Me.EndDateTimePicker.Size = New System.Drawing.Size(122, 22)
        Me.EndDateTimePicker.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(173, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "End:"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(334, 3)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(63, 25)
        Me.ToolStrip1.TabIndex = 8
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TodayToolStripMenuItem, Me.YesterdayToolStripMenuItem, Me.ToolStripSeparator1, Me.ThisWeekToolStripMenuItem, Me.LastWeekToolStripMenuItem, Me.ToolStripSeparator2, Me.ThisMonthToolStripMenuItem, Me.LastMonthToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = Global.MelriVio.Reporting.CoreReports.My.Resources.Resources.Calendar_scheduleHS
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDropDownButton1.Text = "ToolStripDropDownButton1"
        '
        'TodayToolStripMenuItem
        '
        Me.TodayToolStripMenuItem.Name = "TodayToolStripMenuItem"
        Me.TodayToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.TodayToolStripMenuItem.Text = "Today"
        '
        'YesterdayToolStripMenuItem
        '
        Me.YesterdayToolStripMenuItem.Name = "YesterdayToolStripMenuItem"
        Me.YesterdayToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.YesterdayToolStripMenuItem.Text = "Yesterday"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'ThisWeekToolStripMenuItem
        '
        Me.ThisWeekToolStripMenuItem.Name = "ThisWeekToolStripMenuItem"
        Me.ThisWeekToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ThisWeekToolStripMenuItem.Text = "This Week"
        '
        'LastWeekToolStripMenuItem
        '
        Me.LastWeekToolStripMenuItem.Name = "LastWeekToolStripMenuItem"
        Me.LastWeekToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.LastWeekToolStripMenuItem.Text = "Last Week"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(149, 6)
        '
        'ThisMonthToolStripMenuItem
        '
        Me.ThisMonthToolStripMenuItem.Name = "ThisMonthToolStripMenuItem"
        Me.ThisMonthToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ThisMonthToolStripMenuItem.Text = "This Month"
        '
        'LastMonthToolStripMenuItem
        '
        Me.LastMonthToolStripMenuItem.Name = "LastMonthToolStripMenuItem"
        Me.LastMonthToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.LastMonthToolStripMenuItem.Text = "Last Month"
        '
        'ReconciliationParameterUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.EndDateTimePicker)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.StartDateTimePicker)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ReconciliationParameterUserControl"
        Me.Size = New System.Drawing.Size(515, 34)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StartDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TodayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents YesterdayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ThisWeekToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastWeekToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ThisMonthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastMonthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
