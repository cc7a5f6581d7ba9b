' Technician layout that reuses the customer invoice base, reports itself as a technician copy and
' builds its own report on first use. It declares no order id, name or interface members of its
' own.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace Sales

Public Class DocumentTechnicianStyle1
    Inherits CustomerInvoiceBase

    Dim _Report As ReportDocument

    Public Overrides Property Report() As ReportDocument
        Get
            If _Report Is Nothing Then
                _Report = New DocumentTechnicianStyle1Report
            End If
            Return _Report
        End Get
        Set(value As ReportDocument)
            _Report = value
        End Set
    End Property

    Public Overrides ReadOnly Property TechnicianCopy() As Boolean
        Get
            Return True
        End Get
    End Property

End Class

End Namespace
