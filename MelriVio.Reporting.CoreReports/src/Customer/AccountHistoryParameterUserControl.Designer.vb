Namespace Customer
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class AccountHistoryParameterUserControl
        Inherits MelriVio.Reporting.ParameterUserControl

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
            Me.Label1 = New System.Windows.Forms.Label
            Me.StartDateTimePicker = New System.Windows.Forms.DateTimePicker
            Me.EndDateTimePicker = New System.Windows.Forms.DateTimePicker
            Me.Label2 = New System.Windows.Forms.Label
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
            Me.StartDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
            Me.StartDateTimePicker.Location = New System.Drawing.Point(45, 3)
            Me.StartDateTimePicker.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
            Me.StartDateTimePicker.Name = "StartDateTimePicker"
            Me.StartDateTimePicker.Size = New System.Drawing.Size(122, 22)
            Me.StartDateTimePicker.TabIndex = 5
            '
            'EndDateTimePicker
            '
            Me.EndDateTimePicker.CustomFormat = ""
            Me.EndDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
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
            'AccountHistoryParameterUserControl
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.EndDateTimePicker)
            Me.Controls.Add(Me.Label2)
            Me.Controls.Add(Me.StartDateTimePicker)
            Me.Controls.Add(Me.Label1)
            Me.Name = "AccountHistoryParameterUserControl"
            Me.Size = New System.Drawing.Size(457, 34)
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents StartDateTimePicker As System.Windows.Forms.DateTimePicker
        Friend WithEvents EndDateTimePicker As System.Windows.Forms.DateTimePicker
        Friend WithEvents Label2 As System.Windows.Forms.Label

    End Class
End Namespace
