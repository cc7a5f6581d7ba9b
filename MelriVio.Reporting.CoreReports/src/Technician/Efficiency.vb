' Builds the technician efficiency report, which compares hours billed on qualifying orders with
' hours paid for each technician over a chosen date range. Efficiency reads its dates from a
' lazily created EfficiencyParameterUserControl. It fills a four-column DataTable using one
' grouped labour query plus one Technicians lookup per returned technician, then writes the range
' into the report's description text. CachedEfficiencyReport serves the same EfficiencyReport
' layout through ICachedReport with default cache settings.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Imports MelriVio.Data
Imports System.Data.SqlClient

Namespace Technician

Public Class Efficiency
    Inherits CompanyHeaderReportBase

    Private _ParameterControl As ParameterUserControl
    Private _Report As ReportDocument

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Technician Efficiency"
        End Get
    End Property

    Public Overrides ReadOnly Property ParameterControl() As ParameterUserControl
        Get
            ' Created on first read and then reused, so SetCustomReportFields and GenerateData
            ' both read back the dates the user set on this one instance.
            If _ParameterControl Is Nothing Then _ParameterControl = New EfficiencyParameterUserControl()
            Return _ParameterControl
        End Get
    End Property

    Public Overrides Property Report() As ReportDocument
        Get
            ' Defaults to a new EfficiencyReport on first read. A document assigned through the
            ' setter replaces it, and that document must contain a DescriptionTextbox object, or
            ' SetCustomReportFields fails.
            If _Report Is Nothing Then _Report = New EfficiencyReport
            Return _Report
        End Get
        Set(ByVal Value As ReportDocument)
            _Report = Value
        End Set
    End Property

    Protected Overrides Sub SetCustomReportFields()
        ' The base-typed property is narrowed to the efficiency control to reach its dates. The
        ' dates are joined with the default Date-to-string conversion, so their format follows the
        ' current culture.
        Dim ParameterControl As EfficiencyParameterUserControl = Me.ParameterControl

        Dim startDate As Date = ParameterControl.StartDate
        Dim endDate As Date = ParameterControl.EndDate
        Dim DescriptionTextbox As TextObject = Report.ReportDefinition.ReportObjects("DescriptionTextbox")
        DescriptionTextbox.Text = "For work performed between " & startDate & " and " & endDate
    End Sub

    Protected Overrides Sub GenerateDataTableStructure()
        Me.Data = New DataTable("TechnicianEfficiencyReport")
        With Me.Data
            ' GenerateData fills these four columns by name, so renaming a column here needs the
            ' same change there.
            .Columns.Add(New DataColumn("TechnicianId", GetType(Integer)))
            .Columns.Add(New DataColumn("Name", GetType(String)))
            .Columns.Add(New DataColumn("HrsPaid", GetType(Double)))
            .Columns.Add(New DataColumn("HrsBilled", GetType(Double)))
        End With
    End Sub

    Protected Overrides Sub GenerateData()
        Dim db As SqlHelper
        Dim parameterControl As EfficiencyParameterUserControl = Me.ParameterControl
        Dim startDate As Date = parameterControl.StartDate
        Dim endDate As Date = parameterControl.EndDate

        db = New SqlHelper(ConnectionString, SiteId)

        Dim numberOfWeeksInRange As Double
        ' Computed once and reused for every technician's paid-hours figure.
        numberOfWeeksInRange = db.CalculateNumberOfWeeksInRange(startDate, endDate)

        Dim SQL As String = String.Empty
        ' Sums labour units per technician across all matching orders. For example, two qualifying
        ' orders carrying 3 and 2.5 units for one technician give that technician a single row
        ' with HrsBilled of 5.5.
        SQL = SQL & "SELECT SUM(OrderDetailServiceLabour.Units) AS HrsBilled, OrderDetailServiceLabour.TechnicianId " & Environment.NewLine
        SQL = SQL & "FROM OrderHeader LEFT OUTER JOIN " & Environment.NewLine
        SQL = SQL & "OrderDetailServiceLabour ON OrderHeader.ID = OrderDetailServiceLabour.OrderHeaderID " & Environment.NewLine
        SQL = SQL & "WHERE " & Environment.NewLine
        SQL = SQL & db.DateFilter("OrderHeader.DocumentDate", startDate, endDate) & Environment.NewLine
        SQL = SQL & "AND " & Environment.NewLine
        ' The status condition is built from the Invoiced and Finalized order statuses, so orders
        ' in other states add nothing to billed hours.
        SQL = SQL & db.StatusFilter("OrderHeader.StatusId", CType(OrderStatus.Invoiced, Byte), CType(OrderStatus.Finalized, Byte)) & Environment.NewLine
        SQL = SQL & "AND " & Environment.NewLine
        SQL = SQL & db.SiteFilter("OrderHeader.SiteId") & Environment.NewLine
        SQL = SQL & "GROUP BY OrderDetailServiceLabour.TechnicianId"

        Dim MasterReader As SqlDataReader
        Dim Reader As SqlDataReader
        Dim hoursPaid As Double
        Dim row As DataRow

        MasterReader = db.GetReader(SQL)

        If MasterReader.HasRows Then
            While MasterReader.Read()

                ' Looks up the name and daily average for the technician on the current grouped
                ' row. A TechnicianId with no matching Technicians record adds no row to the
                ' report.
                SQL = "SELECT Name, AverageHoursPerDay FROM Technicians WHERE ID = " & SqlWrapper.Num2Field(MasterReader(("TechnicianId")))
                Reader = db.GetReader(SQL)
                If Reader.HasRows = True Then
                    While Reader.Read
                        ' Paid hours come from the week count of the range and the technician's
                        ' average hours per day. Billed hours are copied unchanged from the
                        ' grouped query.
                        hoursPaid = db.CalculateHoursPaid(numberOfWeeksInRange, SqlWrapper.Field2Curr(Reader("AverageHoursPerDay")))

                        row = Data.NewRow
                        row("TechnicianId") = MasterReader("TechnicianId")
                        row("HrsBilled") = MasterReader("HrsBilled")
                        row("Name") = Reader("Name")
                        row("HrsPaid") = hoursPaid
                        Data.Rows.Add(row)
                    End While
                End If
                ' The inner reader is closed before the outer reader moves to the next technician.
                Reader.Close()
            End While
        End If
        MasterReader.Close()

        ' The base step runs only after Data holds every row.
        MyBase.GenerateData()
    End Sub

End Class

''' <summary>
''' Uses the same cache settings as the other cached report wrappers, but CreateReport returns a new
''' EfficiencyReport.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedEfficiencyReport
    Inherits Component
    Implements ICachedReport

#Region "ICachedReport Implementation"
    Private _isCacheable As Boolean = True
    Private _shareDBLogonInfo As Boolean
    Private _cacheTimeOut As TimeSpan = CachedReportConstants.DEFAULT_TIMEOUT

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' The default is null and should be sufficient in most cases.
        ' Return something else if you need to deviate from the default.

        Dim key As String = Nothing
        Return key
    End Function

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim report As New EfficiencyReport
        report.Site = Site
        Return report
    End Function

    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return _isCacheable
        End Get
        Set(ByVal Value As Boolean)
            _isCacheable = value
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return _shareDBLogonInfo
        End Get
        Set(ByVal Value As Boolean)
            _shareDBLogonInfo = value
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return _cacheTimeOut
        End Get
        Set(ByVal Value As TimeSpan)
            _cacheTimeOut = value
        End Set
    End Property
#End Region

End Class

End Namespace
