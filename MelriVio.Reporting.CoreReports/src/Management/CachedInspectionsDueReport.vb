' Wraps InspectionsDueReport as a cacheable report component. CreateReport builds a new report
' document per call and copies this component's Site onto it. The cache settings are fixed in the
' getters: always cacheable, logon info not shared, and the shared default timeout. Assignments to
' these properties are silently ignored.
Imports System
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace Management
    <ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
    Public Class CachedInspectionsDueReport
        Inherits Component
        Implements ICachedReport
        Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
            Dim rpt As New InspectionsDueReport()
            rpt.Site = Site
            Return rpt
        End Function

        ''' <summary>
        ''' Returning Nothing, as the sibling wrappers do, supplies no request-specific key. Every
        ''' request is therefore keyed the same way, whatever the RequestContext contains.
        ''' </summary>
        Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
            Dim key As String = Nothing
            Return key
        End Function

        ''' <summary>
        ''' The constant getter and empty setter make this effectively read-only despite being
        ''' declared read-write.
        ''' </summary>
        Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
            Get
                Return True
            End Get
            Set(ByVal Value As Boolean)
                ' do nothing
            End Set
        End Property

        Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
            Get
                Return False
            End Get
            Set(ByVal Value As Boolean)
                ' do nothing
            End Set
        End Property

        Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
            Get
                Return CachedReportConstants.DEFAULT_TIMEOUT
            End Get
            Set(ByVal Value As TimeSpan)
                'Do nothing
            End Set
        End Property
    End Class
End Namespace
