' Wraps UnresolvedAttentionItemsReport for the Crystal Reports cache. It marks the document as
' cacheable, keeps database logon info unshared, uses the library's default timeout and lets the
' cache build its own key. The cache calls CreateReport whenever it needs a new instance. The
' setters accept values but ignore them, so these answers cannot be changed at run time.
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace Management
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> Public Class CachedUnresolvedAttentionItemsReport
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    Public Overridable Overloads Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' False keeps each cached instance's database logon details separate rather than shared.
    ''' </summary>
    Public Overridable Overloads Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The timeout comes from the library constant rather than from any stored value.
    ''' </summary>
    Public Overridable Overloads Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
        End Set
    End Property

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport

        Dim rpt As UnresolvedAttentionItemsReport = New UnresolvedAttentionItemsReport
        ' The new report takes this component's site, so it joins the same container.
        rpt.Site = Me.Site

        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey

        'The default key is used
        Dim key As String = Nothing

        'Default key is generated internally by Cache Manager
        Return key
    End Function

End Class
End Namespace
