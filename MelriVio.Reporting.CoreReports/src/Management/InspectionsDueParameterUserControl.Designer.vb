Namespace Management
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InspectionsDueParameterUserControl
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
        Me.DueDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.includeCheckBox = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Due:"
        '
        'DueDateTimePicker
        '
        Me.DueDateTimePicker.CustomFormat = ""
        Me.DueDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DueDateTimePicker.Location = New System.Drawing.Point(45, 3)
        Me.DueDateTimePicker.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DueDateTimePicker.Name = "DueDateTimePicker"
        Me.DueDateTimePicker.Size = New System.Drawing.Size(122, 22)
        Me.DueDateTimePicker.TabIndex = 5
        '
        'includeCheckBox
        '
        Me.includeCheckBox.AutoSize = True
        Me.includeCheckBox.Location = New System.Drawing.Point(174, 6)
        Me.includeCheckBox.Name = "includeCheckBox"
        Me.includeCheckBox.Size = New System.Drawing.Size(221, 17)
        Me.includeCheckBox.TabIndex = 6
        Me.includeCheckBox.Text = "Include serviced since last service date"
        Me.includeCheckBox.UseVisualStyleBackColor = True
        '
        'InspectionsDueParameterUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.includeCheckBox)
        Me.Controls.Add(Me.DueDateTimePicker)
        Me.Controls.Add(Me.Label1)
        Me.Name = "InspectionsDueParameterUserControl"
        Me.Size = New System.Drawing.Size(457, 34)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DueDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents includeCheckBox As System.Windows.Forms.CheckBox

End Class
End Namespace
