' Loads every active technician of the current site, sorted by name, into a new DataTable for the
' technician list report. It then hides the rate details section for users whose role may not see
' technician rates.
Imports MelriVio.Core
Imports MelriVio.Data

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Imports System.Data.SqlClient

Namespace Technician
Public Class TechnicianList
    Inherits CompanyHeaderReportBase

    Private _Report As ReportDocument

    Public Overrides Property Report() As ReportDocument
        Get
            If _Report Is Nothing Then _Report = New TechnicianListReport
            Return _Report
        End Get
        Set(ByVal value As ReportDocument)
            _Report = value
        End Set
    End Property

    Protected Overrides Sub GenerateData()

        Dim SQL As String = "SELECT     TOP (100) PERCENT Id, Name, "
        SQL += "AverageHourlyRate, AverageHoursPerDay, Address, City, "
        SQL += "Province, PostalCode, Phone1, Phone1Type, Phone2, "
        SQL += "Phone2Type, Phone3, Phone3Type, Contact, Country, Notes, Email "
        SQL += "FROM Technicians "
        ' SiteId is supplied as a SQL parameter instead of being concatenated into the query text.
        SQL += "WHERE (SiteId = @SiteId) "
        SQL += "AND (Inactive = 0) "
        SQL += "ORDER BY Name"

        Dim Conn As New SqlConnection(ConnectionString)
        Try
            Conn.Open()
            ' Data is replaced on each call, so generating again does not append to earlier rows.
            Me.Data = New DataTable("TechnicianList")
            Dim Adapter As New SqlDataAdapter(SQL, Conn)
            Adapter.SelectCommand.Parameters.AddWithValue("@SiteId", SiteId)
            Adapter.Fill(Me.Data)
        Finally
            Conn.Close()
            Conn.Dispose()
        End Try

        Call MyBase.GenerateData()

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Technician List"
        End Get
    End Property

    Protected Overrides Sub SetCustomReportFields()
        Dim section As CrystalDecisions.CrystalReports.Engine.Section = Report.ReportDefinition.Sections("RateDetailSection")
        ' Suppression is the inverse of the role check, so the section shows only when
        ' TechniciansShowRate returns True.
        section.SectionFormat.EnableSuppress = Not AuthenticatedUser.Role.TechniciansShowRate()
        MyBase.SetCustomReportFields()
    End Sub

End Class
End Namespace
