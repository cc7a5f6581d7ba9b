' Builds the supplier list report. The Report and ParameterControl properties each create their
' object the first time they are read and return the same one after that. GenerateData reads the
' control's active filter and sort choice, builds a query over Suppliers limited to the current
' site, fills Data and only then hands off to the base class. SetCustomReportFields fills two text
' objects from resources before the base class sets its own fields.
Imports System.Data.SqlClient

Namespace Supplier
Public Class List
    Inherits CompanyHeaderReportBase

#Region " private member variables "

    Private _Report As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Private _ParameterControl As Reporting.ParameterUserControl

#End Region

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " IReport "

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Supplier List"
        End Get
    End Property

    Public Overrides Property Report() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Get
            If (Me._Report Is Nothing) Then

                ' Create Report

                Me._Report = New SupplierListReport

            End If
            Return Me._Report
        End Get
        Set(ByVal value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
            Me._Report = value
        End Set
    End Property

    Public Overrides ReadOnly Property ParameterControl() As Reporting.ParameterUserControl
        Get
            If Me._ParameterControl Is Nothing Then

                ' create parameter user control
                Me._ParameterControl = New ListParameterUserControl

            End If
            Return Me._ParameterControl
        End Get
    End Property

    Protected Overrides Sub GenerateData()

        ' The SQL Statement that will fill the DataTable.

        Dim sql As String = String.Empty
        ' The cast works because ParameterControl is read-only and only ever creates a
        ' ListParameterUserControl.
        Dim parameters As ListParameterUserControl = CType(Me.ParameterControl, ListParameterUserControl)
        Dim tableName As String = "ID"

        sql = "SELECT * FROM Suppliers WHERE SiteId = @SiteId"
        ' ActiveFilter.All adds no condition, so both active and inactive suppliers are listed.
        Select Case parameters.ActiveFilter
            Case MelriVio.ActiveFilter.Active
                ' display active records only
                sql += " AND Inactive = 0"
            Case MelriVio.ActiveFilter.Inactive
                ' display inactive records only
                sql += " AND Inactive = 1"
        End Select

        ' Adjust criteria based on order by selection
        If (parameters.OrderBy.Equals("Id", StringComparison.OrdinalIgnoreCase)) Then
            ' Reached when OrderBy equals "Id" ignoring case, for example "ID" or "id". Any other
            ' value falls through to the sort by Name.
            sql += " ORDER BY Id"
        Else
            ' default to sort by name
            sql += " ORDER BY Name"
        End If

        ' Fill the dataview that will be used for the report
        Dim connection As New SqlClient.SqlConnection(ConnectionString)
        Try
            connection.Open()
            Me.Data = New DataTable("vwSupplierList") ' this name must match the field
            Dim dataAdapter As New SqlDataAdapter(sql, connection)
            ' SiteId is bound as a query parameter. Only the fixed filter and sort fragments above
            ' are joined into the SQL text.
            dataAdapter.SelectCommand.Parameters.AddWithValue("@SiteId", Me.SiteId)
            dataAdapter.Fill(Me.Data)
        Finally
            ' The Finally block closes and disposes the connection even when Fill throws. In that
            ' case the exception carries on and MyBase.GenerateData is not reached.
            connection.Close()
            connection.Dispose()
        End Try

        ' The base step runs only after Data holds the filled table.
        MyBase.GenerateData()

    End Sub

    Protected Overrides Sub SetCustomReportFields()

        Me.SetTextObjectText("PostCodeTextBox", My.Resources.PostCodeText)
        Me.SetTextObjectText("ProvinceTextBox", My.Resources.ProvinceText)

        MyBase.SetCustomReportFields()

    End Sub

#End Region

End Class
End Namespace
