' Exposes AccountHistoryReport to Crystal Reports' ICachedReport caching as a designer component.
' CreateReport returns a new report that carries this component's Site. The properties return
' fixed values and their setters discard what is assigned: the report is cacheable, database logon
' is not shared, and the timeout is CachedReportConstants.DEFAULT_TIMEOUT. GetCustomizedCacheKey
' returns Nothing, so no custom key is supplied.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine

Namespace Customer
    <ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
    Public Class CachedAccountHistoryReport
        Inherits System.ComponentModel.Component
        Implements CrystalDecisions.ReportSource.ICachedReport

        Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements ICachedReport.CreateReport
            Dim rpt As New AccountHistoryReport
            ' Passes this component's Site to each newly created report.
            rpt.Site = MyBase.Site
            Return rpt
        End Function

        Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
            Dim key As String = Nothing
            Return key
        End Function

        ''' <summary>
        ''' The empty setter leaves this property True whatever value is assigned.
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

        Public Overridable Property CacheTimeOut() As System.TimeSpan Implements ICachedReport.CacheTimeOut
            Get
                Return CachedReportConstants.DEFAULT_TIMEOUT
            End Get
            Set(ByVal Value As System.TimeSpan)

            End Set
        End Property

    End Class
End Namespace
