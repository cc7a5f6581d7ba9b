' Produces a list of the distinct locations of active stock items at the current site, plus a
' cacheable component that builds the same report. GenerateData runs a single query into a
' LocationList table and then calls the base class. Unlike the other stock reports it adds no
' parameter control or filters of its own.
Imports CrystalDecisions.CrystalReports.Engine
Imports MelriVio.Core.Enums
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports CrystalDecisions.ReportSource

Namespace Stock

	Public Class LocationList
		Inherits CompanyHeaderReportBase

		Private _Report As ReportDocument

		Public Overrides Property Report() As ReportDocument
			Get
				If _Report Is Nothing Then
					_Report = New LocationListReport
				End If
				Return _Report
			End Get
			Set(ByVal value As ReportDocument)
				_Report = value
			End Set
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Stock Location List"
			End Get
		End Property

		Protected Overrides Sub GenerateData()
			Me.Data = New DataTable("LocationList")

			' DISTINCT gives one row per location; a NULL location would form its own single row.
			Dim sSql As String = "SELECT DISTINCT Location FROM StockItems WHERE (StockItems.SiteID = " & SiteId & ")"
			sSql &= " AND (Inactive = 0)"
			
			Dim sqlConnection1 As SqlConnection
			sqlConnection1 = New SqlConnection(ConnectionString)

			Dim da As New SqlDataAdapter(sSql, sqlConnection1)
			' Fill opens and closes the connection on its own when it starts out closed.
			da.Fill(Me.Data)

			sqlConnection1.Close()
			sqlConnection1.Dispose()

			' The base sees the filled LocationList table.
			MyBase.GenerateData()
		End Sub

	End Class

	<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
	Public Class CachedLocationListReport
		Inherits Component
		Implements ICachedReport
		Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
			Dim key As String = Nothing

			' Returning Nothing indicates that the report can be shared across users.

			'If the report uses RLS or is somehow specific 
			' to the user then use some string unique to the user as the key. 
			' For example the SI_ID, the username, or any other way to differentiate 
			' between users.
			Return key
		End Function
		Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
			' Returns a fresh report on each call, sharing this component's Site.
			Dim rpt As New LocationListReport()
			rpt.Site = Me.Site
			Return rpt

		End Function

		''' <summary>
		''' The empty setters fix IsCacheable, ShareDBLogonInfo and CacheTimeOut at True, False and
		''' the default timeout.
		''' </summary>
		Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
			Get
				Return True
			End Get
			Set(ByVal Value As Boolean)
			End Set
		End Property
		Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
			Get
				Return False
			End Get
			Set(ByVal Value As Boolean)
			End Set
		End Property
		Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
			Get
				Return CachedReportConstants.DEFAULT_TIMEOUT
			End Get
			Set(ByVal Value As TimeSpan)
			End Set
		End Property
	End Class

End Namespace
