' Keeps a start and an end date for the Void List report in step with two date pickers, defaulting
' to the last 30 days. ParameterChanged is raised only on real changes. Each picker's change
' handler copies its value and, if the pair would be out of order, moves the other picker to
' match.
Imports MelriVio.Core
Imports MelriVio.Data

Namespace Management
Public Class VoidsParameterUserControl

    Public Sub New()

        InitializeComponent()
        Me.StartDateTimePicker.Value = Now.AddDays(-30)
        Me.EndDateTimePicker.Value = Now
        Me.UpdateStartDate()
        Me.UpdateEndDate()

    End Sub

    Private Sub StartDateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartDateTimePicker.ValueChanged
        Me.UpdateStartDate()
    End Sub
    Private Sub EndDateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndDateTimePicker.ValueChanged
        Me.UpdateEndDate()
    End Sub

    Public Overrides ReadOnly Property SelectedFilterDescription As String
        Get
            Return String.Format("Start: {0}, End: {1}", Me.StartDate.ToShortDateString, Me.EndDate.ToShortDateString)
        End Get
    End Property

    Private _StartDate As DateTime
    Public Property StartDate() As DateTime
        Get
            Return Me._StartDate
        End Get
        Set(ByVal value As DateTime)
            If Me._StartDate <> value Then
                Me._StartDate = value
                Me.OnParameterChanged(New EventArgs)
            End If
        End Set
    End Property

    Private _EndDate As DateTime
    Public Property EndDate() As DateTime
        Get
            Return Me._EndDate
        End Get
        Set(ByVal value As DateTime)
            If Me._EndDate <> value Then
                Me._EndDate = value
                Me.OnParameterChanged(New EventArgs)
            End If
        End Set
    End Property

    Private Sub UpdateStartDate()

        Me.StartDate = Me.StartDateTimePicker.Value
        ' The comparison uses the full date and time. For example, a start of the 10th at 15:00
        ' against an end of the 10th at 09:00 pulls the end picker to 15:00. Setting that picker
        ' raises its ValueChanged, and UpdateEndDate then finds the end is not before the start,
        ' so the clamp does not loop.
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
