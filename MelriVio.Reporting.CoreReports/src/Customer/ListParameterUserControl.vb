' Holds the customer list options: ActiveFilter, mapped from the active-filter combo box index,
' and OrderBy, copied from the order-by combo box text. The constructor picks default selections
' and then syncs both properties, and later selection changes update them through the event
' handlers. Each setter raises OnParameterChanged only when the value actually differs.
Imports MelriVio

Namespace Customer
Public Class ListParameterUserControl
    Inherits ParameterUserControl

    Private _ActiveFilter As ActiveFilter
    Private _OrderBy As String

    Public Property OrderBy() As String
        Get
            Return _OrderBy
        End Get
        Set(ByVal value As String)
            If Not _OrderBy = value Then
                _OrderBy = value
                OnParameterChanged(New EventArgs)
            End If
        End Set
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ActiveFilterComboBox.SelectedIndex = 1
        OrderByComboBox.SelectedIndex = 0
        ' Index 1 chosen above maps to ActiveFilter.Active, so the list starts with active
        ' customers only.
        UpdateActiveFilter()
        UpdateOrderBy()
    End Sub

    Private Sub ActiveFilterComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActiveFilterComboBox.SelectedIndexChanged
        UpdateActiveFilter()
    End Sub

    Private Sub OrderByComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrderByComboBox.SelectedIndexChanged
        OrderBy = OrderByComboBox.Text
    End Sub

    Public Property ActiveFilter() As ActiveFilter
        Get
            Return _ActiveFilter
        End Get
        Set(ByVal value As ActiveFilter)
            If Not _ActiveFilter = value Then
                _ActiveFilter = value
                OnParameterChanged(New EventArgs)
            End If
        End Set
    End Property

    Private Sub UpdateActiveFilter()
        ' Index 0 is All, 1 Active and 2 Inactive; any other index, such as -1 with nothing
        ' selected, leaves ActiveFilter unchanged.
        Select Case ActiveFilterComboBox.SelectedIndex
            Case 0
                ActiveFilter = MelriVio.ActiveFilter.All
            Case 1
                ActiveFilter = MelriVio.ActiveFilter.Active
            Case 2
                ActiveFilter = MelriVio.ActiveFilter.Inactive
        End Select
    End Sub

    Private Sub UpdateOrderBy()
        OrderBy = OrderByComboBox.Text
    End Sub
End Class
End Namespace
