' Wraps PriceBookReport as a Crystal Reports cached report source. Each CreateReport call builds a
' new PriceBookReport that shares this component's Site. The cache settings are fixed: cacheable,
' the default timeout, no customized key and no shared database logon.
Namespace Stock

    <System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
    Public Class CachedPriceBookReport
        Inherits System.ComponentModel.Component
        Implements CrystalDecisions.ReportSource.ICachedReport

        Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
            Dim report As PriceBookReport = New PriceBookReport
            report.Site = Site
            Return report
        End Function

        Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
            Dim key As String
            ' Returning Nothing means no customized cache key is supplied for any request.
            key = Nothing
            Return key
        End Function

        ''' <summary>
        ''' The setter discards the value, so IsCacheable reads True whatever is assigned.
        ''' </summary>
        Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
            Get
                Return True
            End Get
            Set(ByVal Value As Boolean)

            End Set
        End Property

        ''' <summary>
        ''' The setter ignores assignments, so the report never shares database logon information.
        ''' </summary>
        Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
            Get
                Return False
            End Get
            Set(ByVal Value As Boolean)

            End Set
        End Property

        ''' <summary>
        ''' Assigned timeouts are dropped, and the getter returns the library's default timeout.
        ''' </summary>
        Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
            Get
                Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
            End Get
            Set(ByVal Value As System.TimeSpan)

            End Set
        End Property
    End Class
End Namespace
