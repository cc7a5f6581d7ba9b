' Describes one selectable customer document layout by supplying its own report object, a preview
' image, a short description and a display name, and it stores the order header id it is asked to
' print. The report object is built on first read and reused afterwards, so every later read
' returns the same instance until the setter replaces it.
Option Explicit On

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports MelriVio.Data

Namespace Sales   

  Public Class DocumentCustomerStyle2
    Inherits CustomerInvoiceBase
    Implements ICustomerInvoice

    ''' <summary>
    ''' Holds the order chosen by the caller and stays 0 until OrderHeaderId is assigned.
    ''' </summary>
    Dim _OrderHeaderId As Int32
    Dim _Report As ReportDocument

    Public Overrides Property OrderHeaderId() As Integer Implements ICustomerInvoice.OrderHeaderId
    Get
        Return _OrderHeaderId
    End Get
    Set(value As Integer)
        _OrderHeaderId = value
    End Set
    End Property

    Public ReadOnly Property Thumbnail() As System.Drawing.Bitmap Implements ICustomerInvoice.Thumbnail
        Get
            Return My.Resources.Report_Style_2
        End Get
    End Property

    Public Overrides Property Report() As ReportDocument
        Get
            ' Assigning Nothing through the setter makes the next read build a fresh layout
            ' report.
            If _Report Is Nothing Then
                _Report = New DocumentCustomerStyle2Report
            End If
            Return _Report
        End Get
        Set(value As ReportDocument)
            _Report = value
        End Set
    End Property

    Public ReadOnly Property Description() As String Implements ICustomerInvoice.Description
        Get
            Return "A clean report with report sections split into rows."
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Style 2"
        End Get
    End Property

    End Class

End Namespace
