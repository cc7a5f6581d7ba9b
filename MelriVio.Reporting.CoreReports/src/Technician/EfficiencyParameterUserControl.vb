' Holds the start and end dates for the efficiency report by mirroring two date pickers into
' properties. Those properties raise the parameter-changed notification only when a date really
' changes. Whenever one picker crosses the other, the other picker is moved so the start never
' falls after the end.
Namespace Technician

Public Class EfficiencyParameterUserControl

    Private _StartDate As Date
    Public Property StartDate() As Date
        Get
            Return _StartDate
        End Get
        Set(ByVal value As Date)
            ' The inequality check suppresses notifications when a picker is set to the date it
            ' already holds.
            If _StartDate <> value Then
                _StartDate = value
                Me.OnParameterChanged(New EventArgs)
            End If
        End Set
    End Property

    Private _EndDate As Date
    Public Property EndDate() As Date
        Get
            Return _EndDate
        End Get
        Set(ByVal value As Date)
            If _EndDate <> value Then
                _EndDate = value
                Me.OnParameterChanged(New EventArgs)
            End If
        End Set
    End Property


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Defaults to the last thirty days. The explicit updates that follow make sure both
        ' properties match the pickers even if assigning a Value raises no change event.
        Me.StartDateTimePicker.Value = DateTime.Now.AddDays(-30)
        Me.EndDateTimePicker.Value = DateTime.Now
        Call UpdateStartDate()
        Call UpdateEndDate()
    End Sub

    Private Sub StartDateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartDateTimePicker.ValueChanged
        UpdateStartDate()
    End Sub

    Private Sub EndDateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndDateTimePicker.ValueChanged
        UpdateEndDate()
    End Sub

    Public Overrides ReadOnly Property SelectedFilterDescription() As String
        Get
            Return String.Format("Start: {0}, End: {1}", Me.StartDate.ToShortDateString, Me.EndDate.ToShortDateString)
        End Get
    End Property

    Private Sub UpdateStartDate()
        Me.StartDate = Me.StartDateTimePicker.Value
        ' Setting the end picker raises its ValueChanged, which runs UpdateEndDate. For example,
        ' picking a start five days past the current end leaves both dates on that start.
        If Me.StartDate > Me.EndDate Then
            Me.EndDateTimePicker.Value = Me.StartDate
        End If
    End Sub

    Private Sub UpdateEndDate()
        Me.EndDate = Me.EndDateTimePicker.Value
        If Me.EndDate < Me.StartDate Then
            Me.StartDateTimePicker.Value = Me.EndDate
        End If
    End Sub

End Class

End Namespace
