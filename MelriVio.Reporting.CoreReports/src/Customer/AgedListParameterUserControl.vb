' Supplies the as-at date and sort order used by the account statements report. Whatever date is
' picked is passed through LastDayOfMonth before being stored. Each setter raises the
' parameter-changed notification only when the value really changes. The sort text is taken
' verbatim from the combo box, and the report compares it against "Id".
Imports System.ComponentModel

Namespace Customer
Public Class AgedListParameterUserControl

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

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The picker starts on the current month's LastDayOfMonth value; UpdateAsAt then copies it
        ' into AsAt.
        AsAtDateTimePicker.Value = Date.Now.LastDayOfMonth
        UpdateAsAt()

        OrderByComboBox.SelectedIndex = 0
        UpdateOrderBy()
    End Sub

    Private Sub OrderByComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrderByComboBox.SelectedIndexChanged
        UpdateOrderBy()
    End Sub

    Private Sub AsAtDateTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsAtDateTimePicker.ValueChanged
        UpdateAsAt()
    End Sub

    ''' <summary>
    ''' The short date format follows the current culture.
    ''' </summary>
    Public Overrides ReadOnly Property SelectedFilterDescription() As String
        Get
            Return String.Format("As at: {0}, Order By: {1}", AsAt.ToShortDateString, OrderBy)
        End Get
    End Property

    Private Sub UpdateOrderBy()
        OrderBy = OrderByComboBox.Text
    End Sub

    Private Sub UpdateAsAt()
        ' Different days of the same month go through LastDayOfMonth before the AsAt setter
        ' compares them with the stored value.
        AsAt = AsAtDateTimePicker.Value.LastDayOfMonth()
    End Sub
End Class
End Namespace
