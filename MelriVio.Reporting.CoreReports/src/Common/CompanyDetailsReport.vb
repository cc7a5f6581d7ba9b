Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine

Namespace Common

''' <summary>
''' Binds this class to the embedded CompanyDetailsReport layout. The layout is found through the
''' resource names below, not through the class name.
''' </summary>
Public Class CompanyDetailsReport
    Inherits ReportClass

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Values assigned through the setter are discarded, so the layout name cannot be changed at
    ''' run time.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "CompanyDetailsReport.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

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
            ' This is fixed text and does not follow this class's namespace. It must match the
            ' embedded .rpt resource name exactly, or the layout cannot be found.
            Return "MelriVio.Reporting.CoreReports.CompanyDetailsReport.rpt"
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
            ' Sections are read by position, so the layout must keep its five sections in this
            ' order. Reading the property of a section the layout lacks fails.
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
