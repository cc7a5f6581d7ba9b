' Exposes ServiceItemHistoryReport as a toolbox component that implements ICachedReport.
' CreateReport builds the report, and each cache setting comes from a property getter that returns
' a fixed value.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Drawing

<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedServiceItemHistoryReport
    Inherits Component
    Implements ICachedReport

    ''' <summary>
    ''' Each call constructs a new ServiceItemHistoryReport and gives it this component's Site, so
    ''' the report sits in the same container as the component.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim document As ReportDocument
        document = New ServiceItemHistoryReport()
        document.Site = Me.Site
        Return document
    End Function


    ''' <summary>
    ''' Returns Nothing for every request; the request argument is never read.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String
        key = Nothing
        Return key
    End Function


    ''' <summary>
    ''' IsCacheable reads as True on every access.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The getter returns CachedReportConstants.DEFAULT_TIMEOUT on every read.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As TimeSpan)
        End Set
    End Property
End Class
