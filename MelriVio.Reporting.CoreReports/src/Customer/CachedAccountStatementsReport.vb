' Component that lets Crystal's report caching create AccountStatementsReport documents. Every
' created document receives this component's Site. Caching is always reported as enabled with the
' default timeout, logon info is not shared, and no custom cache key is given. All property
' setters discard their value, so these answers never change.
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace Customer
<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedAccountStatementsReport

    Inherits System.ComponentModel.Component
    Implements ICachedReport

    ''' <summary>
    ''' A new document is created on every call; only the Site is copied onto it.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements ICachedReport.CreateReport
        Dim report As New AccountStatementsReport
        report.Site = CType(Me.Site, System.ComponentModel.ISite)
        Return report

    End Function

    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Always returns Nothing, so no customized cache key is ever supplied.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        Return key
    End Function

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
        Set(ByVal value As TimeSpan)
        End Set
    End Property

End Class
End Namespace
