' Exposes CreditReport through the ICachedReport interface as a designer component. Each property
' returns a fixed value and discards any assignment, so the report always claims to be cacheable,
' never shares database logon info, and uses CachedReportConstants.DEFAULT_TIMEOUT. CreateReport
' builds a fresh CreditReport on every call and gives it this component's Site.
Imports System.ComponentModel
Imports CrystalDecisions.ReportSource
Imports System.Drawing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The toolbox icon is the report.bmp resource looked up alongside the ExportOptions type.
''' </summary>
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedCreditReport
    Inherits Component
    Implements ICachedReport

    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set
            'Do Nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set
            'Do Nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
            'Do Nothing
        End Set
    End Property

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim reportDoc As CreditReport
        reportDoc = New CreditReport
        reportDoc.Site = Site
        Return reportDoc
    End Function 'CreateReport

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' Nothing is returned for every request, and the request argument is never read.
        Dim key As String = Nothing
        Return key
    End Function 'GetCustomizedCacheKey
End Class
