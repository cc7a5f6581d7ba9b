Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel

Namespace Sales
     
Public Class DocumentCustomerStyle2Report
    Inherits ReportClass
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Overrides Property ResourceName() As String
        Get
            Return "DocumentCustomerStyle2Report.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    Public Overrides Property FullResourceName() As String
        Get
            Return "MelriVio.Reporting.CoreReports.DocumentCustomerStyle2Report.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ReportHeaderSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property PageHeaderSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupHeaderSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property DetailSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DetailSection3() As Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property DetailSection2() As Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DetailSection4() As Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupFooterSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property AuthorizationSection() As Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property GroupFooterSection2() As Section
        Get
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ReportFooterSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property PageFooterSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(11)
        End Get
    End Property
End Class

<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedDocumentCustomerStyle2Report
    Inherits System.ComponentModel.Component
    Implements ICachedReport
        
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set
        End Set
    End Property
    
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set
        End Set
    End Property
    
    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
        End Set
    End Property
    
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim tempReport As DocumentCustomerStyle2Report = New DocumentCustomerStyle2Report
        tempReport.Site = Me.Site
        Return tempReport
    End Function
    
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        
        '
        ' The default cache key is produced by CrystalDecisions.ReportSource in 
        '  a manner that is consistent with the ReportSource's report viewers.
        ' The key produced is based off of the ReportDocument's Name property, any 
        '  parameter field current values, the recordselectionformula, the sort order,
        '  etc...
        '
        ' By overriding this function you can inject your own cache key creation logic.
        '  The most common reason for doing so is to reduce the memory utilization of the 
        '  web server.  For example, if you have a report with a ParameterField for 
        '  City, but the query does not filter on City (all Cities are always returned),
        '  then you can override this function to generate the same key for different 
        '  Cities, resulting in a better cache hit ratio and reduced memory utilization
        '  on the web server.  To take this example a step further, assume that the report
        '  has Cities A, B, C, D, and E.  Users 1..10 select City A, users 11...20 select
        '  City B, etc..  Your application could override this function to examine the 
        '  City ParameterField and depending on the City selected, return a common cache
        '  key for each group of Cities thus increasing cache hits and reducing memory 
        '  utilization on the web server.  (*** Notice that if the query filters by City
        '  then this very technique CANNOT be used since each different City returns 
        '  different data.
        '
        ' If the ReportSource is being consumed by a ReportDocument based viewer then
        '  the request parameter will be a Cystal Decisions.Shared.ViewerRequestContext.
        ' The ViewerRequestContext extends RequestContext by adding these properties:
        '   ReportDocument: A reference to the relevant ReportDocument object
        '   ViewerState:    A reference to a snapshot of the report documents ViewerState
        '
        ' If the ReportSource is being consumed by a non-ReportDocument based viewer 
        '  (i.e. ReportEngine for ASP.NET viewer) then the request parameter will 
        '  simply be a CrystalDecisions.ReportSource.RequestContext object.
        '
        
        Return key
    End Function
End Class
End Namespace
