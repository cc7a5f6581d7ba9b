' Wraps a second embedded Crystal Reports layout as a typed report object, with constant resource
' names and seven accessors mapped by position onto ReportDefinition.Sections. This layout has one
' grouping level, so a group header and footer sit between the plain sections. As a result, the
' number in each SectionN name no longer matches its index.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock

Public Class SalesHistoryCategoryReport
    Inherits ReportClass

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The setter ignores assignments; the getter always returns the unqualified .rpt name.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "SalesHistoryCategoryReport.rpt"
        End Get
        Set(value As String)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Namespace-qualified resource name; assigning to it has no effect.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "MelriVio.Reporting.CoreReports.SalesHistoryCategoryReport.rpt"
        End Get
        Set(value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Each accessor is hidden from property grids and designer serialization and indexes Sections
    ''' directly. The layout must therefore keep these seven sections in this order, or the lookup
    ''' fails when the property is read.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Section2() As Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    ''' <summary>
    ''' The group header takes index 2, which shifts the later plain sections: Section3 reads index
    ''' 3 and Section4 reads index 5, not 2 and 3.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property GroupHeaderSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Section3() As Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    ''' <summary>
    ''' The group footer is at index 4, between Section3 and Section4, so it closes the group before
    ''' the last two sections.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property GroupFooterSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Section4() As Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Section5() As Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

End Class
End Namespace
