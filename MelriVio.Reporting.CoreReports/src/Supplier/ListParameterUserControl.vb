' Holds the supplier list's active-filter and sort choices by copying two combo boxes into
' properties. Each property setter raises the base class's parameter-changed notification only
' when the value really changes. The constructor picks default selections and then syncs both
' properties. After that, the combo boxes' selection-changed handlers keep the properties in step.
Namespace Supplier
Public Class ListParameterUserControl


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
            ' Comparing before assigning means picking the same value again raises no
            ' notification.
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
            If (Me._OrderBy <> value) Then
                Me._OrderBy = value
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
        ' Index 1 maps to Active in UpdateActiveFilter, so active suppliers are the default. The
        ' Update calls below set the properties even if no change event has fired, and the
        ' setters' equality checks stop a repeated value from notifying twice.
        Me.OrderByComboBox.SelectedIndex = 0
        Me.UpdateActiveFilter()
        Me.UpdateOrderBy()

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
        ' An index outside 0 to 2, including -1 when nothing is selected, matches no case and
        ' leaves ActiveFilter unchanged.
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
        ' OrderBy takes the shown text, not the index. List.GenerateData compares that text with
        ' "Id" ignoring case.
        Me.OrderBy = Me.OrderByComboBox.Text
    End Sub

#End Region

End Class
End Namespace
