' Follows the same pattern as the other customer layouts, with this layout's report class, image,
' description and name. Callers read Report, which builds its report on first use and returns that
' same instance afterwards, and they set OrderHeaderId to choose the order shown. Both values are
' plain fields with no checks, so any integer, including 0 or a negative, is stored unchanged.
Option Explicit On


Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports MelriVio.Data

Namespace Sales

  Public Class DocumentCustomerStyle3
        Inherits CustomerInvoiceBase
        Implements ICustomerInvoice

        Dim _Report As ReportDocument
        Dim _OrderHeaderId As Int32

        Public Overrides Property Report() As ReportDocument
            Get
                ' A report assigned through the setter is returned as it is, and only Nothing
                ' causes a new one to be built here.
                If _Report Is Nothing Then
                    _Report = New DocumentCustomerStyle3Report
                End If
                Return _Report
            End Get
            Set(value As ReportDocument)
                _Report = value
            End Set
        End Property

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
            Return My.Resources.Report_Style_3
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements ICustomerInvoice.Description
        Get
            Return "A clean, modern report with light shading."
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Style 3"
        End Get
    End Property

    End Class

End Namespace
