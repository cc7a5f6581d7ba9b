' Holds the sort choice for the credit report. The combo box text is copied into OrderBy at
' construction and on each selection change. Only real changes are announced through
' OnParameterChanged, and SelectedFilterDescription renders the choice as "Order By: <text>".
Imports MelriVio

Namespace Customer
Public Class CreditParameterUserControl
    Inherits ParameterUserControl

    Private _OrderBy As String

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        OrderByComboBox.SelectedIndex = 0
        ' Copies the first item's text into OrderBy directly instead of relying on the change
        ' event.
        UpdateOrderBy()
    End Sub

    Private Sub OrderByComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrderByComboBox.SelectedIndexChanged
        UpdateOrderBy()
    End Sub

    Public Overrides ReadOnly Property SelectedFilterDescription() As String
        Get
            Return String.Format("Order By: {0}", OrderBy)
        End Get
    End Property

    Private Sub UpdateOrderBy()
        OrderBy = OrderByComboBox.Text
    End Sub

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
End Class
End Namespace
