' Provides the Windows Forms parameter panel for the price book report, turning four combo boxes
' into the ActiveFilter, OrderBy, SalesCategoryId and StockCategoryId properties. Each combo's
' SelectedIndexChanged handler pushes its selection into a property, and each property setter
' raises OnParameterChanged only when the value really changes. The constructor sets default
' selections and syncs every property, then Load binds the category combos to the SalesCategories
' and StockCategories lists. Category names are kept beside the ids so SelectedFilterDescription
' can describe the current filter.
Imports System.ComponentModel
Imports MelriVio.Data

Namespace Stock
Public Class PriceBookParameterUserControl
    Inherits ParameterUserControl

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ActiveFilterComboBox.SelectedIndex = 1
        OrderByComboBox.SelectedIndex = 0

        ' Calling the update methods directly syncs the properties even when a SelectedIndex
        ' assignment fired no change event.
        UpdateActiveFilter()
        UpdateOrderBy()
        ' The category combos have no data source before Load, so both ids start at 0 and both
        ' names start as "All".
        UpdateSalesCategory()
        UpdateStockCategory()
    End Sub

    Private _ActiveFilter As ActiveFilter
    Public Property ActiveFilter() As ActiveFilter
        Get
            Return _ActiveFilter
        End Get
        Set(ByVal value As ActiveFilter)
            ' The equality check stops repeated assignments of the same value from raising
            ' ParameterChanged again.
            If Not _ActiveFilter = value Then
                _ActiveFilter = value
                OnParameterChanged(New EventArgs())
            End If
        End Set
    End Property

    Private _OrderBy As String
    Public Property OrderBy() As String
        Get
            Return _OrderBy
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and "" as equal, so switching between them
            ' raises no change event.
            If Not _OrderBy = value Then
                _OrderBy = value
                OnParameterChanged(New EventArgs())
            End If
        End Set
    End Property

    Private _SalesCategoryId As Integer
    Public Property SalesCategoryId() As Integer
        Get
            Return _SalesCategoryId
        End Get
        Set(ByVal value As Integer)
            If Not _SalesCategoryId = value Then
                _SalesCategoryId = value
                OnParameterChanged(New EventArgs())
            End If
        End Set
    End Property

    Private _SalesCategoryName As String
    ''' <summary>
    ''' Only UpdateSalesCategory sets this name. It changes after SalesCategoryId, so a
    ''' ParameterChanged handler still reads the previous name.
    ''' </summary>
    Public ReadOnly Property SalesCategoryName() As String
        Get
            Return _SalesCategoryName
        End Get
    End Property

    Private Sub ActiveFilterComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActiveFilterComboBox.SelectedIndexChanged
        UpdateActiveFilter()
    End Sub

    Private Sub OrderByComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrderByComboBox.SelectedIndexChanged
        ' The combo's Text is used as the value, so the OrderBy string is whatever the selected
        ' item displays.
        OrderBy = OrderByComboBox.Text
    End Sub

    Private Sub UpdateActiveFilter()
        ' An index outside 0 to 2, such as -1 when nothing is selected, leaves ActiveFilter as it
        ' was.
        Select Case ActiveFilterComboBox.SelectedIndex
            Case 0
                Me.ActiveFilter = ActiveFilter.All
            Case 1
                Me.ActiveFilter = ActiveFilter.Active
            Case 2
                Me.ActiveFilter = ActiveFilter.Inactive
        End Select
    End Sub

    Private Sub UpdateOrderBy()
        OrderBy = OrderByComboBox.Text
    End Sub

    Private Sub UpdateSalesCategory()
        ' No selection is stored as id 0 with the name "All".
        If SalesCategoryComboBox.SelectedItem Is Nothing Then
            SalesCategoryId = 0

            _SalesCategoryName = "All"
        Else
            ' CType throws InvalidCastException if the selected item is not a SalesCategory.
            Dim category As SalesCategory = CType(SalesCategoryComboBox.SelectedItem, SalesCategory)
            SalesCategoryId = category.Id

            _SalesCategoryName = category.DisplayName
        End If
    End Sub


    Private Sub salesCategoryComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesCategoryComboBox.SelectedIndexChanged
        UpdateSalesCategory()
    End Sub

    Private Sub UpdateStockCategory()
        If StockCategoryComboBox.SelectedItem Is Nothing Then
            StockCategoryId = 0

            _StockCategoryName = "All"
        Else
            Dim category As StockCategory = CType(StockCategoryComboBox.SelectedItem, StockCategory)
            StockCategoryId = category.Id

            _StockCategoryName = category.DisplayName
        End If
    End Sub

    Private Sub PriceBookParameterUserControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binding a non-empty list usually selects its first item, which fires the handler and
        ' replaces the 0 and "All" defaults.
        SalesCategoryComboBox.DataSource = SalesCategories
        SalesCategoryComboBox.DisplayMember = "DisplayName"
        SalesCategoryComboBox.ValueMember = "Id"

        StockCategoryComboBox.DataSource = StockCategories
        StockCategoryComboBox.DisplayMember = "DisplayName"
        StockCategoryComboBox.ValueMember = "Id"
    End Sub

    Public Overrides ReadOnly Property SelectedFilterDescription() As String
        Get
            ' With the constructor defaults and no categories bound, this gives "Active: Active,
            ' Sales Category: All, Stock Category: All".
            Return String.Format("Active: {0}, Sales Category: {1}, Stock Category: {2}", ActiveFilter.ToString, SalesCategoryName, StockCategoryName)
        End Get
    End Property

    Private _StockCategoryId As Integer
    Public Property StockCategoryId() As Integer
        Get
            Return _StockCategoryId
        End Get
        Set(ByVal value As Integer)
            If Not _StockCategoryId = value Then
                _StockCategoryId = value
                OnParameterChanged(New EventArgs())
            End If
        End Set
    End Property

    Private _StockCategoryName As String
    ''' <summary>
    ''' UpdateStockCategory assigns the name after StockCategoryId, so change handlers see the old
    ''' name.
    ''' </summary>
    Public ReadOnly Property StockCategoryName() As String
        Get
            Return _StockCategoryName
        End Get
    End Property

    Private Sub StockCategoryComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockCategoryComboBox.SelectedIndexChanged
        UpdateStockCategory()
    End Sub
End Class
End Namespace
