' Parameter panel for the Inspections Due report, exposing the due date and an include flag.
' Control events copy the date picker and checkbox values into the DueDate and Include properties.
' Each property setter raises OnParameterChanged only when the value actually differs. The
' constructor presets the picker to 30 days ago and syncs DueDate. Include starts False and
' changes only through the checkbox event.
Imports MelriVio.ExtensionMethods

Namespace Management
Public Class InspectionsDueParameterUserControl

    Private _DueDate As Date
    Private _Include As Boolean

    Public Property DueDate() As Date
        Get
            Return _DueDate
        End Get
        Set(ByVal value As Date)
            ' Comparing first means reassigning the same date raises no ParameterChanged event.
            If _DueDate <> value Then
                _DueDate = value
                OnParameterChanged(New EventArgs())
            End If
        End Set
    End Property

    Public Property Include() As Boolean
        Get
            Return _Include
        End Get
        Set(ByVal value As Boolean)
            If _Include <> value Then
                _Include = value
                OnParameterChanged(New EventArgs())
            End If
        End Set
    End Property
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()


        ' Changing Value can fire ValueChanged, which already updates DueDate.
        Me.DueDateTimePicker.Value = Date.Now.AddDays(-30)


        ' Calling UpdateDueDate directly guarantees DueDate matches the picker even if no event
        ' fired. The setter's equality check prevents a second notification.
        UpdateDueDate()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub StartDateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DueDateTimePicker.ValueChanged
        UpdateDueDate()
    End Sub

    Public Overrides ReadOnly Property SelectedFilterDescription() As String
        Get
            ' The flag text is read from the checkbox itself rather than from Include; both match
            ' once CheckedChanged has run.
            Return String.Format("Start: {0}, Include: {1}", DueDate.ToShortDateString, includeCheckBox.Checked.ToYesNo)
        End Get
    End Property
    Private Sub UpdateDueDate()
        Me.DueDate = DueDateTimePicker.Value
    End Sub

    Private Sub UpdateInclude()
        Me.Include = Me.includeCheckBox.Checked
    End Sub
    Private Sub includeCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles includeCheckBox.CheckedChanged
        UpdateInclude()
    End Sub
End Class
End Namespace
