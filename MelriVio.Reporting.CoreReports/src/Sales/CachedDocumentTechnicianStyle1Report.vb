' Presents DocumentTechnicianStyle1Report, in the Sales namespace, as a toolbox component that
' implements ICachedReport. CreateReport produces the report instance, and every cache setting is
' a constant supplied by a property getter.
Imports System.ComponentModel
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace Sales
    <ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
    Public Class CachedDocumentTechnicianStyle1Report
        Inherits Component
        Implements ICachedReport

        ''' <summary>
        ''' A new DocumentTechnicianStyle1Report is created on each call and takes this component's
        ''' Site, so repeated calls never return the same instance.
        ''' </summary>
        Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
            Dim document As New DocumentTechnicianStyle1Report()
            document.Site = Site
            Return document
        End Function

        ''' <summary>
        ''' Gives Nothing whatever request is passed in.
        ''' </summary>
        Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
            Dim key As String = Nothing
            Return key
        End Function

        Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
            Get
                Return True
            End Get
            Set(ByVal Value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' ShareDBLogonInfo reads as False on every access.
        ''' </summary>
        Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
            Get
                Return False
            End Get
            Set(ByVal Value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' The timeout always comes from CachedReportConstants.DEFAULT_TIMEOUT.
        ''' </summary>
        Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
            Get
                Return CachedReportConstants.DEFAULT_TIMEOUT
            End Get
            Set(ByVal Value As TimeSpan)
            End Set
        End Property
    End Class
End Namespace
