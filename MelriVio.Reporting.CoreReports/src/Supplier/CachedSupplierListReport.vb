' Wraps the supplier list report in the ICachedReport contract. CreateReport builds a fresh
' SupplierListReport each time. Three overridable properties, each backed by a field, say whether
' the report may be cached, whether database logon information is shared, and how long a cached
' copy lives.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Namespace Supplier

<System.Drawing.ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedSupplierListReport
    Inherits Component
    Implements ICachedReport

#Region "ICachedReport Implementation"
    ''' <summary>
    ''' Caching starts enabled, logon sharing starts False, and the timeout starts at the shared
    ''' DEFAULT_TIMEOUT constant; subclasses can override any of these.
    ''' </summary>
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
        Dim report As New SupplierListReport
        ' Passing on this component's Site lets the new document use the same container services;
        ' Site is Nothing when the component is not sited.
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
