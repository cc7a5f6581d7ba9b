' Wraps SalesHistoryCategoryReport as a Crystal Reports cached report source. CreateReport builds
' a new report on each call and hands it this component's Site. Every cache setting is fixed by
' its getter, since each setter discards the assigned value.
Namespace Stock

    <System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
    Public Class CachedSalesHistoryCategoryReport
        Inherits System.ComponentModel.Component
        Implements CrystalDecisions.ReportSource.ICachedReport
        Public Sub New()
            MyBase.New()
        End Sub

        Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
            Dim report As SalesHistoryCategoryReport = New SalesHistoryCategoryReport
            ' Copying Site lets the report sit in the same container as this wrapper component.
            report.Site = Site
            Return report
        End Function

        Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
            Dim key As String
            ' Nothing is returned for every request, so no customized cache key is supplied.
            key = Nothing
            Return key
        End Function

        ''' <summary>
        ''' Assignments are ignored, so IsCacheable stays True.
        ''' </summary>
        Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
            Get
                Return True
            End Get
            Set(ByVal Value As Boolean)

            End Set
        End Property

        ''' <summary>
        ''' Assigning True has no effect, so database logon information is never shared.
        ''' </summary>
        Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
            Get
                Return False
            End Get
            Set(ByVal Value As Boolean)

            End Set
        End Property

        ''' <summary>
        ''' The getter returns the library's default timeout regardless of any value set.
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
