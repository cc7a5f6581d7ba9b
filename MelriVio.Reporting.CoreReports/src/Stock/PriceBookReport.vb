' Wraps an embedded Crystal Reports layout as a typed report object. The constant resource names
' let the inherited ReportClass find the .rpt. Five read-only accessors expose the layout's
' sections by position in ReportDefinition.Sections. Nothing is stored here: every value comes
' from a constant or from the base class.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock

Public Class PriceBookReport
    Inherits ReportClass

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The setter ignores assignments, so this property always returns the constant unqualified
    ''' file name.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "PriceBookReport.rpt"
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
    ''' Namespace-qualified counterpart of ResourceName; assigning to it likewise has no effect.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "MelriVio.Reporting.CoreReports.PriceBookReport.rpt"
        End Get
        Set(value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Hidden from property grids and designer serialization. Section1 to Section5 read Sections at
    ''' indexes 0 to 4 without checks, so the layout must keep this order and have at least five
    ''' sections, or reading an accessor fails on the index lookup.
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
End Class
End Namespace
