' Exposes CustomerListReport through ICachedReport as a designer component, with the same fixed
' settings as the credit wrapper. The getters return constants (cacheable, no shared logon info,
' CachedReportConstants.DEFAULT_TIMEOUT) and the setters ignore whatever is assigned. Each
' CreateReport call builds a new CustomerListReport carrying this component's Site.
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing
Imports CrystalDecisions.Shared
Imports System.ComponentModel

Namespace Customer
''' <summary>
''' The toolbox icon comes from the report.bmp resource found next to the ExportOptions type.
''' </summary>
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedCustomerListReport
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
        Dim reportDoc As CustomerListReport
        reportDoc = New CustomerListReport
        reportDoc.Site = Site
        Return reportDoc
    End Function 'CreateReport

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' No custom key is built: every request gets Nothing, whatever it contains.
        Dim key As String = Nothing
        Return key
    End Function 'GetCustomizedCacheKey
End Class
End Namespace
