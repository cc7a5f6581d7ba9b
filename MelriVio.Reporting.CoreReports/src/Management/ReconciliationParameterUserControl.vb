' Keeps a reconciliation date range in step with two date pickers and reports each change through
' OnParameterChanged. Picker events feed the update methods, which copy the picker value into
' StartDate or EndDate. If the new value crosses the other bound, they move the other picker,
' whose own event then updates the other property. As a result, start never stays after end. The
' menu handlers only set picker values and rely on this same path.
Imports System.ComponentModel

Namespace Management
Public Class ReconciliationParameterUserControl
    Inherits ParameterUserControl

    ' Properties
    Private _StartDate As DateTime
    Public Property StartDate() As DateTime
        Get
            Return _StartDate
        End Get
        Set(ByVal value As DateTime)
            ' Only a real change raises ParameterChanged, so the same date assigned again raises
            ' nothing.
            If _StartDate <> value Then
                _StartDate = value
                OnParameterChanged(New EventArgs())
            End If
        End Set
    End Property

    Private _EndDate As DateTime
    Public Property EndDate() As DateTime
        Get
            Return _EndDate
        End Get
        Set(ByVal value As DateTime)
            If _EndDate <> value Then
                _EndDate = value
                OnParameterChanged(New EventArgs())
            End If
        End Set
    End Property


    Public Sub New()
        InitializeComponent()
        StartDateTimePicker.Value = DateTime.Now
        EndDateTimePicker.Value = DateTime.Now

        ' EndDate still holds DateTime's default here, so UpdateStartDate finds start after end
        ' and sets the end picker to the start value. UpdateEndDate then reads the end picker back
        ' into EndDate.
        UpdateStartDate()
        UpdateEndDate()
    End Sub

    Private Sub StartDateTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartDateTimePicker.ValueChanged
        UpdateStartDate()
    End Sub

    Private Sub EndDateTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndDateTimePicker.ValueChanged
        UpdateEndDate()
    End Sub


    ' PROPERTIES
    Public Overrides ReadOnly Property SelectedFilterDescription() As String
        Get
            ' The dates use the current culture's short date format and leave out the time of day.
            Return String.Format("Start: {0}, End: {1}", StartDate.ToShortDateString, EndDate.ToShortDateString)
        End Get
    End Property

    ' PRIVATE CONTROL METHODS
    Private Overloads Sub UpdateStartDate()
        StartDate = StartDateTimePicker.Value
        ' Moving the end picker raises its ValueChanged event. UpdateEndDate then sets EndDate to
        ' match, so start and end become equal rather than crossed.
        If StartDate > EndDate Then
            EndDateTimePicker.Value = StartDate
        End If
    End Sub

    Private Overloads Sub UpdateEndDate()
        EndDate = EndDateTimePicker.Value
        If EndDate < StartDate Then
            StartDateTimePicker.Value = EndDate
        End If
    End Sub

    Private Sub TodayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TodayToolStripMenuItem.Click
        ' Start is set before end. If the new start passes the old end, the end picker is pushed
        ' forward first and then gets its real value, so both bounds come out right in either
        ' direction.
        StartDateTimePicker.Value = DateTime.Now
        EndDateTimePicker.Value = DateTime.Now
    End Sub

    Private Sub YesterdayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YesterdayToolStripMenuItem.Click
        StartDateTimePicker.Value = DateTime.Now.AddDays(-1)
        EndDateTimePicker.Value = DateTime.Now.AddDays(-1)
    End Sub

    Private Sub ThisWeekToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThisWeekToolStripMenuItem.Click
        StartDateTimePicker.Value = DateTime.Now.StartOfWeek(DayOfWeek.Monday)
        EndDateTimePicker.Value = DateTime.Now.EndOfWeek(DayOfWeek.Monday)
    End Sub


    Private Sub LastWeekToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LastWeekToolStripMenuItem.Click
        StartDateTimePicker.Value = DateTime.Now.AddDays(-7).StartOfWeek(DayOfWeek.Monday)
        EndDateTimePicker.Value = DateTime.Now.AddDays(-7).EndOfWeek(DayOfWeek.Monday)
    End Sub

    Private Sub ThisMonthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThisMonthToolStripMenuItem.Click
        StartDateTimePicker.Value = DateTime.Now.FirstDayOfMonth()
        EndDateTimePicker.Value = DateTime.Now.LastDayOfMonth()
    End Sub

    Private Sub LastMonthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LastMonthToolStripMenuItem.Click
        StartDateTimePicker.Value = DateTime.Now.AddMonths(-1).FirstDayOfMonth()
        EndDateTimePicker.Value = DateTime.Now.AddMonths(-1).LastDayOfMonth()
    End Sub
End Class
End Namespace
