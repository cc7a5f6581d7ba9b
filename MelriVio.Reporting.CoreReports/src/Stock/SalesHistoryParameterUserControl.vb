Imports MelriVio.Data

Namespace Stock
''' <summary>
''' Parameter panel for the stock sales history report. Each setter raises ParameterChanged only
''' when the value actually changes, so assigning the same value again raises nothing.
''' </summary>
Public Class SalesHistoryParameterUserControl


#Region " Public Properties "

    Private _ActiveFilter As ActiveFilter
    ''' <summary>
    ''' Gets or sets the active filter setting to report on
    ''' </summary>
    Public Property ActiveFilter() As ActiveFilter
        Get
            Return _ActiveFilter
        End Get
        Set(ByVal value As ActiveFilter)
            If (Me._ActiveFilter <> value) Then
                Me._ActiveFilter = value
                MyBase.OnParameterChanged(New EventArgs)
            End If
        End Set
    End Property

    Private _OrderBy As String
    ''' <summary>
    ''' Gets or sets the order by criteria
    ''' </summary>
    Public Property OrderBy() As String
        Get
            Return _OrderBy
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and an empty string as equal, so a change
            ' between them raises no ParameterChanged.
            If (Me._OrderBy <> value) Then
                Me._OrderBy = value
                MyBase.OnParameterChanged(New EventArgs)
            End If
        End Set
    End Property

    Private _SalesCategoryId As Integer
    ''' <summary>
    ''' Sales Category Id to Filter by
    ''' </summary>
    Public Property SalesCategoryId() As Integer
        Get
            Return _SalesCategoryId
        End Get
        Set(ByVal value As Integer)
            If (Me._SalesCategoryId <> value) Then
                Me._SalesCategoryId = value
                MyBase.OnParameterChanged(New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' There is no setter. UpdateSalesCategory alone sets this, and it stays in step with
    ''' SalesCategoryId, using "All" with Id 0.
    ''' </summary>
    Private _SalesCategoryName As String
    ''' <summary>
    ''' Returns the Name of the Selected Sales Category from the Sales Category Combo Box
    ''' </summary>
    ''' <value>String containing the Selected Sales Category Name</value>
    ''' <returns>String containing the Selected Sales Category Name</returns>
    Public ReadOnly Property SalesCategoryName() As String
        Get
            Return _SalesCategoryName
        End Get
    End Property
    Private _StockCategoryId As Integer
    ''' <summary>
    ''' Stock Category Id to Filter by
    ''' </summary>
    Public Property StockCategoryId() As Integer
        Get
            Return _StockCategoryId
        End Get
        Set(ByVal value As Integer)
            If (Me._StockCategoryId <> value) Then
                Me._StockCategoryId = value
                MyBase.OnParameterChanged(New EventArgs)
            End If
        End Set
    End Property

    Private _StockCategoryName As String
    ''' <summary>
    ''' Returns the Name of the Selected Stock Category from the Stock Category Combo Box
    ''' </summary>
    ''' <value>String containing the Selected Stock Category Name</value>
    ''' <returns>String containing the Selected Stock Category Name</returns>
    Public ReadOnly Property StockCategoryName() As String
        Get
            Return _StockCategoryName
        End Get
    End Property

    Private _Years As Integer
    ''' <summary>
    ''' Gets or sets the Years to Report on
    ''' </summary>
    ''' <value>Integer containing the number of Years to Report On</value>
    ''' <returns>Integer containing the number of Years to Report On</returns>
    Public Property Years() As Integer
        Get
            Return _Years
        End Get
        Set(ByVal value As Integer)
            If (Me._Years <> value) Then
                Me._Years = value
                MyBase.OnParameterChanged(New EventArgs)
            End If
        End Set
    End Property

#End Region

#Region " Constructor "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.ActiveFilterComboBox.SelectedIndex = 1
        ' Setting SelectedIndex here already runs the SelectedIndexChanged handlers. The explicit
        ' Update calls below also fill the fields when the index was already at that value.
        ' Defaults are Active, the first order option and "(all)" years.
        Me.OrderByComboBox.SelectedIndex = 0
        Me.YearsComboBox.SelectedIndex = 0
        ' The category combos have no DataSource until Load, so both category updates give Id 0
        ' and "All" at this point.
        Me.UpdateActiveFilter()
        Me.UpdateOrderBy()
        Me.UpdateSalesCategory()
        Me.UpdateStockCategory()

    End Sub

#End Region

#Region " Private Event Handlers "

    Private Sub ActiveFilterComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActiveFilterComboBox.SelectedIndexChanged

        Me.UpdateActiveFilter()

    End Sub

    Private Sub OrderByComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrderByComboBox.SelectedIndexChanged

        Me.OrderBy = Me.OrderByComboBox.Text

    End Sub

#End Region

#Region " Private Methods "

    Private Sub UpdateActiveFilter()
        ' The indexes follow the designer item order All, Active, Inactive. Any other index, such
        ' as -1, leaves ActiveFilter unchanged.
        Select Case Me.ActiveFilterComboBox.SelectedIndex
            Case 0
                Me.ActiveFilter = MelriVio.ActiveFilter.All
            Case 1
                Me.ActiveFilter = MelriVio.ActiveFilter.Active
            Case 2
                Me.ActiveFilter = MelriVio.ActiveFilter.Inactive
        End Select
    End Sub

    Private Sub UpdateOrderBy()
        ' OrderBy holds the displayed text, "Code" or "Description", not a column name.
        Me.OrderBy = Me.OrderByComboBox.Text
    End Sub

    Private Sub UpdateSalesCategory()

        ' With nothing selected, which includes before the DataSource is bound, the values are Id
        ' 0 and the name "All".
        If (Me.SalesCategoryComboBox.SelectedItem Is Nothing) Then
            Me._SalesCategoryName = "All"
            Me.SalesCategoryId = 0
            Exit Sub
        End If

        ' The cast needs every item to be a SalesCategory. The DataSource set in Load supplies
        ' them.
        Dim filter As SalesCategory = CType(Me.SalesCategoryComboBox.SelectedItem, SalesCategory)
        Me._SalesCategoryName = filter.DisplayName
        Me.SalesCategoryId = filter.Id

    End Sub

    Private Sub UpdateStockCategory()

        If (Me.StockCategoryComboBox.SelectedItem Is Nothing) Then
            Me._StockCategoryName = "All"
            Me.StockCategoryId = 0
            Exit Sub
        End If

        Dim filter As StockCategory = CType(Me.StockCategoryComboBox.SelectedItem, StockCategory)
        Me._StockCategoryName = filter.DisplayName
        Me.StockCategoryId = filter.Id

    End Sub


    Private Sub salesCategoryComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesCategoryComboBox.SelectedIndexChanged

        Me.UpdateSalesCategory()

    End Sub

    Private Sub PriceBookParameterUserControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Binding a DataSource changes the selection and raises SelectedIndexChanged, so the Id
        ' and name properties update here as well.
        Me.SalesCategoryComboBox.DataSource = SalesCategories
        Me.SalesCategoryComboBox.DisplayMember = "DisplayName"
        Me.SalesCategoryComboBox.ValueMember = "Id"

        Me.StockCategoryComboBox.DataSource = StockCategories
        Me.StockCategoryComboBox.DisplayMember = "DisplayName"
        Me.StockCategoryComboBox.ValueMember = "Id"
    End Sub

    Public Overrides ReadOnly Property SelectedFilterDescription() As String
        Get
            ' Only the active filter and the category names appear in this description. Order and
            ' years are left out.
            Return String.Format("Active: {0}, Sales Category: {1}, Stock Category: {2}", Me.ActiveFilter.ToString(), Me.SalesCategoryName, Me.StockCategoryName)
        End Get
    End Property

    Private Sub YearsComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YearsComboBox.SelectedIndexChanged
        Me.UpdateYears()
    End Sub

    Private Sub UpdateYears()
        ' The index is used as the year count. For example, "Last two years" is index 2, so Years
        ' is 2, and "(all)" is 0. Reordering the designer items changes these meanings.
        Me.Years = Me.YearsComboBox.SelectedIndex
    End Sub

    Private Sub StockCategoryComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockCategoryComboBox.SelectedIndexChanged
        Me.UpdateStockCategory()
    End Sub

#End Region

End Class
End Namespace
