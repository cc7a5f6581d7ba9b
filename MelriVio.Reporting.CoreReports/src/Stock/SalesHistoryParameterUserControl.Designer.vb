Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SalesHistoryParameterUserControl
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
        Me.ActiveFilterComboBox = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.OrderByComboBox = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.SalesCategoryComboBox = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.YearsComboBox = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.StockCategoryComboBox = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'ActiveFilterComboBox
        '
        Me.ActiveFilterComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActiveFilterComboBox.FormattingEnabled = True
        Me.ActiveFilterComboBox.Items.AddRange(New Object() {"All", "Active", "Inactive"})
        Me.ActiveFilterComboBox.Location = New System.Drawing.Point(46, 3)
        Me.ActiveFilterComboBox.Name = "ActiveFilterComboBox"
        Me.ActiveFilterComboBox.Size = New System.Drawing.Size(121, 21)
        Me.ActiveFilterComboBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Show:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(173, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Order by:"
        '
        'OrderByComboBox
        '
        Me.OrderByComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OrderByComboBox.FormattingEnabled = True
        Me.OrderByComboBox.Items.AddRange(New Object() {"Code", "Description"})
        Me.OrderByComboBox.Location = New System.Drawing.Point(229, 3)
        Me.OrderByComboBox.Name = "OrderByComboBox"
        Me.OrderByComboBox.Size = New System.Drawing.Size(121, 21)
        Me.OrderByComboBox.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(575, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Sales Category:"
        '
        'SalesCategoryComboBox
        '
        Me.SalesCategoryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SalesCategoryComboBox.FormattingEnabled = True
        Me.SalesCategoryComboBox.Location = New System.Drawing.Point(666, 3)
        Me.SalesCategoryComboBox.Name = "SalesCategoryComboBox"
        Me.SalesCategoryComboBox.Size = New System.Drawing.Size(151, 21)
        Me.SalesCategoryComboBox.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(823, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Years:"
        '
        'YearsComboBox
        '
        Me.YearsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.YearsComboBox.FormattingEnabled = True
        Me.YearsComboBox.Items.AddRange(New Object() {"(all)", "This year", "Last two years", "Last three years"})
        Me.YearsComboBox.Location = New System.Drawing.Point(865, 3)
        Me.YearsComboBox.Name = "YearsComboBox"
        Me.YearsComboBox.Size = New System.Drawing.Size(121, 21)
        Me.YearsComboBox.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(356, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Category:"
        '
        'StockCategoryComboBox
        '
        Me.StockCategoryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StockCategoryComboBox.FormattingEnabled = True
        Me.StockCategoryComboBox.Location = New System.Drawing.Point(418, 3)
        Me.StockCategoryComboBox.Name = "StockCategoryComboBox"
        Me.StockCategoryComboBox.Size = New System.Drawing.Size(151, 21)
        Me.StockCategoryComboBox.TabIndex = 5
        '
        'SalesHistoryParameterUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.StockCategoryComboBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.YearsComboBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.SalesCategoryComboBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.OrderByComboBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ActiveFilterComboBox)
        Me.Name = "SalesHistoryParameterUserControl"
        Me.Size = New System.Drawing.Size(1185, 34)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ActiveFilterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OrderByComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SalesCategoryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents YearsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents StockCategoryComboBox As System.Windows.Forms.ComboBox
End Class
End Namespace
