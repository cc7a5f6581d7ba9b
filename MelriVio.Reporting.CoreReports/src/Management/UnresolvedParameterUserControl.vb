' Holds the start date for the Unresolved Items report and mirrors a date picker that defaults to
' 30 days before now. ParameterChanged is raised only when the value actually changes.
Imports MelriVio.ExtensionMethods

Namespace Management
Public Class UnresolvedParameterUserControl

    Public Sub New()

        InitializeComponent()
        Me.StartDateTimePicker.Value = Now.AddDays(-30)
        ' The explicit copy makes StartDate valid even if setting the picker raised no event. The
        ' setter's equality check stops a repeat from raising the change twice.
        Me.UpdateStartDate()

    End Sub

    Private Sub StartDateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartDateTimePicker.ValueChanged
        Me.UpdateStartDate()
    End Sub

    Public Overrides ReadOnly Property SelectedFilterDescription As String
        Get
            Return String.Format("Start: {0}", Me.StartDate.ToShortDateString)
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

    Private Sub UpdateStartDate()

        Me.StartDate = Me.StartDateTimePicker.Value

    End Sub

End Class
End Namespace
