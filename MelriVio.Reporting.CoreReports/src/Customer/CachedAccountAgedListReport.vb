' Exposes AccountAgedListReport to a report cache through ICachedReport. CreateReport returns a
' new document for each call and hands it this component's Site. Every setting is fixed: the
' setters ignore their values, so the report always reports itself cacheable, does not share
' database logon info, and uses CachedReportConstants.DEFAULT_TIMEOUT as its timeout.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports System.Drawing

Namespace Customer

<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedAccountAgedListReport
    Inherits Component
    Implements ICachedReport

    Public Overridable Function CreateReport() As ReportDocument _
            Implements ICachedReport.CreateReport

        Dim cachedReportObject As New AccountAgedListReport()
        ' Passing on Site places the document in the same container as this component.
        cachedReportObject.Site = Me.Site
        Return cachedReportObject

    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String _
            Implements ICachedReport.GetCustomizedCacheKey

        ' The request context is not used, so every request yields the same Nothing key.
        Return Nothing

    End Function

    Public Overridable Property IsCacheable() As Boolean _
            Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean _
            Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan _
            Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As TimeSpan)
            ' do nothing
        End Set
    End Property

End Class

End Namespace
