' A Windows Forms control that holds the date range for the account history report. Two date
' pickers feed StartDate and EndDate through UpdateStartDate and UpdateEndDate, which store the
' start of day and end of day. When a pick would put start after end, each one moves the other
' picker. The property setters raise OnParameterChanged only when the stored value actually
' changes. New controls default to the last 30 days.
Imports MelriVio.ExtensionMethods

Namespace Customer
    Public Class AccountHistoryParameterUserControl

#Region " Declarations "

        Private _StartDate As Date
        Private _EndDate As Date

#End Region

#Region " Constructors "

        Public Sub New()

            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Setting a picker's Value may or may not raise ValueChanged. The explicit Update
            ' calls that follow make sure both properties are filled either way.
            Me.StartDateTimePicker.Value = DateTime.Now.AddDays(-30)
            Me.EndDateTimePicker.Value = DateTime.Now

            Me.UpdateStartDate()
            Me.UpdateEndDate()
        End Sub

#End Region

#Region " Properites "
        Public Property StartDate() As Date
            Get
                Return _StartDate
            End Get
            Set(ByVal value As Date)
                ' Picking a different time on the same day gives the same start of day, so no
                ' change event is raised.
                If Me._StartDate <> value Then
                    Me._StartDate = value
                    OnParameterChanged(New EventArgs)
                End If
            End Set
        End Property

        Public Property EndDate() As Date
            Get
                Return _EndDate
            End Get
            Set(ByVal value As Date)
                If Me._EndDate <> value Then
                    Me._EndDate = value
                    OnParameterChanged(New EventArgs)
                End If
            End Set
        End Property


#End Region

#Region " Event Handlers "

        Private Sub StartDateTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartDateTimePicker.ValueChanged
            Me.UpdateStartDate()
        End Sub

        Private Sub EndDateTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndDateTimePicker.ValueChanged
            Me.UpdateEndDate()
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Produces text such as "Start: &lt;short date&gt;, End: &lt;short date&gt;", which
        ''' AccountHistory places on the report.
        ''' </summary>
        Public Overrides ReadOnly Property SelectedFilterDescription() As String
            Get
                Return String.Format("Start: {0}, End: {1}", Me.StartDate.ToShortDateString, Me.EndDate.ToShortDateString)
            End Get
        End Property

        Private Sub UpdateStartDate()
            Me.StartDate = Me.StartDateTimePicker.Value.StartOfDay
            ' If end is day 10 and start is set to day 12, the end picker moves to day 12. Its
            ' ValueChanged handler then sets EndDate to the end of day 12.
            If Me.StartDate > Me.EndDate Then

                Me.EndDateTimePicker.Value = Me.StartDate

            End If
        End Sub

        Private Sub UpdateEndDate()
            Me.EndDate = Me.EndDateTimePicker.Value.EndOfDay
            ' Mirror of UpdateStartDate. The start picker receives the end-of-day value, and
            ' UpdateStartDate brings it back to the start of that day.
            If Me.EndDate < Me.StartDate Then

                Me.StartDateTimePicker.Value = Me.EndDate

            End If
        End Sub

#End Region

    End Class
End Namespace
