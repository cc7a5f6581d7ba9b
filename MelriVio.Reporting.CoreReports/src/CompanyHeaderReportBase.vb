' Adds a company header to ReportBase. GenerateData loads the company row for the current site
' into CompanyDetails, and SetSubreportDataSource binds that table to the CompanyDetailsReport.rpt
' subreport. SiteId must be non-zero before data is generated, or an InvalidOperationException is
' raised.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

Public Class CompanyHeaderReportBase
    Inherits ReportBase

#Region "Public Properties"

    Private _CompanyDetails As DataTable
    ''' <summary>
    ''' The getter creates an empty table on first read, so binding the subreport never receives
    ''' Nothing even when GenerateCompanyDetails has not run.
    ''' </summary>
    Public Property CompanyDetails As DataTable
        Get
            If (_CompanyDetails Is Nothing) Then
                _CompanyDetails = New DataTable()
            End If

            Return _CompanyDetails
        End Get
        Set(value As DataTable)
            _CompanyDetails = value
        End Set
    End Property

#End Region

#Region "Public Methods"

    Public Overridable Sub GenerateCompanyDetails()

        If (Me.SiteId = 0) Then
            Throw New InvalidOperationException("Site ID must be set.")
        End If

        Dim db As New SqlHelper(Me.ConnectionString, Me.SiteId)

        Dim query As String = "SELECT * FROM Company "

        query = query + "INNER JOIN "
        query = query + "Sites ON Company.Id = Sites.CompanyId "
        ' The site id is concatenated directly into the SQL text, and the join returns the company
        ' linked to that site.
        query = query + "WHERE (Sites.Id = " & Me.SiteId & ")"

        Dim cnn As New SqlConnection(Me.ConnectionString)
        Dim da As New SqlDataAdapter(query, cnn)

        ' A fresh table replaces the old one, so calling this again does not append duplicate
        ' company rows.
        Me.CompanyDetails = New DataTable
        ' SqlDataAdapter.Fill opens the closed connection itself and closes it again once the rows
        ' are read.
        da.Fill(Me.CompanyDetails)

        cnn.Close()
        cnn.Dispose()

    End Sub

#End Region

#Region "Protected Overrides Methods"

    Protected Overrides Sub SetSubreportDataSource()

        UpdateSubReportDataSource("CompanyDetailsReport.rpt", Me.CompanyDetails)

        getLogoSize()

    End Sub

    Protected Overrides Sub GenerateData()

        GenerateCompanyDetails()

    End Sub

#End Region

#Region "Private Methods"

    Private Sub getLogoSize()

        Dim obj As BlobFieldObject = FindBlobObject("Logo1", "CompanyDetailsReport.rpt")

    End Sub

#End Region

End Class
