' Keeps an as-at date and a sort-order text in step with a date picker and a combo box. Each
' property setter raises the parameter-changed notification only when the new value differs from
' the stored one. The date is stored exactly as picked, time of day included, with no month-end
' adjustment.
Namespace Customer
Public Class AccountStatementsParameterUserControl

    Private _AsAt As Date
    Private _OrderBy As String

    Public Property AsAt() As Date
        Get
            Return _AsAt
        End Get
        Set(ByVal value As Date)
            If _AsAt <> value Then
                _AsAt = value
                OnParameterChanged(New System.EventArgs())
            End If
        End Set
    End Property

    Public Property OrderBy() As String
        Get
            Return _OrderBy
        End Get
        Set(ByVal value As String)
            If _OrderBy <> value Then
                _OrderBy = value
                OnParameterChanged(New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Update calls copy the initial control values into the properties explicitly; any repeat
    ''' caused by change events is absorbed by the setters' equality checks.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        AsAtDateTimePicker.Value = DateTime.Now

        ' This requires the combo box to already hold at least one item from the designer.
        OrderByComboBox.SelectedIndex = 0

        UpdateAsAt()
        UpdateOrderBy()
    End Sub

    Private Sub OrderByComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrderByComboBox.SelectedIndexChanged
        UpdateOrderBy()
    End Sub

    Private Sub AsAtDateTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsAtDateTimePicker.ValueChanged
        UpdateAsAt()
    End Sub

    Public Overrides ReadOnly Property SelectedFilterDescription() As String
        Get
            Return String.Format("As at: {0}, Order By: {1}", AsAt.ToShortDateString, OrderBy)
        End Get
    End Property

    Private Sub UpdateOrderBy()
        OrderBy = OrderByComboBox.Text
    End Sub

    Private Sub UpdateAsAt()
        AsAt = AsAtDateTimePicker.Value
    End Sub
End Class
End Namespace
