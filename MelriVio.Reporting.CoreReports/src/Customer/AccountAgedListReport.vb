Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel

Namespace Customer
''' <summary>
''' Binds this class to the embedded AccountAgedListReport layout, which is found through the
''' resource names below.
''' </summary>
Public Class AccountAgedListReport
    Inherits ReportClass

    Public Sub New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "AccountAgedListReport.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always reports True. Assigned values are discarded, as with the name properties.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            ' This must equal the embedded .rpt resource name exactly. It is fixed text that
            ' ignores the Customer namespace, so moving the class leaves it unchanged.
            Return "MelriVio.Reporting.CoreReports.AccountAgedListReport.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

#Region "Report Sections"

    ''' <summary>
    ''' Gets the section1 report object.
    ''' </summary>
    ''' <returns>The section1 report object.</returns>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Section1() As Section
        Get
            ' Section1 to Section5 map to indexes 0 to 4. Reordering or removing sections in the
            ' layout shifts or breaks these properties.
            Return ReportDefinition.Sections(0)
        End Get
    End Property

    ''' <summary>
    ''' Gets the section2 report object.
    ''' </summary>
    ''' <returns>The section2 report object.</returns>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Section2() As Section
        Get
            Return ReportDefinition.Sections(1)
        End Get
    End Property

    ''' <summary>
    ''' Gets the section3 report object.
    ''' </summary>
    ''' <returns>The section3 report object.</returns>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Section3() As Section
        Get
            Return ReportDefinition.Sections(2)
        End Get
    End Property

    ''' <summary>
    ''' Gets the section4 report object.
    ''' </summary>
    ''' <returns>The section4 report object.</returns>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Section4() As Section
        Get
            Return ReportDefinition.Sections(3)
        End Get
    End Property

    ''' <summary>
    ''' Gets the section5 report object.
    ''' </summary>
    ''' <returns>The section5 report object.</returns>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Section5() As Section
        Get
            Return ReportDefinition.Sections(4)
        End Get
    End Property

#End Region

End Class
End Namespace
