' Customer layout that supplies its own report, image, description and name, and also adjusts the
' report's fields for the chosen order. The amount-due caption and value are shown only when that
' order's document type is Invoice. OrderHeaderId must be set before the field setup runs, because
' the visibility test reads it. With the default of 0, the lookup is done for order 0.
Option Explicit On
Option Strict On

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports MelriVio.Data

Namespace Sales

  Public Class DocumentCustomerStyle4
        Inherits CustomerInvoiceBase
        Implements ICustomerInvoice

        Dim _Report As ReportDocument
        Dim _OrderHeaderId As Int32

        Public Overrides Property Report() As ReportDocument
            Get
                If _Report Is Nothing Then
                    _Report = New DocumentCustomerStyle4Report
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
            Return My.Resources.Report_Style_4
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements ICustomerInvoice.Description
        Get
            Return "Another variation of a clean, modern report with light shading."
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Style 4"
        End Get
    End Property

    ''' <summary>
    ''' Each call looks up the document type again, once per object. Any type other than Invoice
    ''' hides both objects. The base field setup runs after these two visibility settings.
    ''' </summary>
    Protected Overrides Sub SetCustomReportFields()
        MyBase.SetTextObjectVisible("AmountDueTextBox", GetDocumentType(Me.OrderHeaderId) = OrderDocumentType.Invoice)
        MyBase.SetFieldObjectVisible("AmountDue2", GetDocumentType(Me.OrderHeaderId) = OrderDocumentType.Invoice)

        MyBase.SetCustomReportFields()
    End Sub

    End Class

End Namespace
