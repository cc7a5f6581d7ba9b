' Describes the stock sales history report grouped by category as a SalesHistoryItem, giving it a
' fixed display name and a report document. A SalesHistoryCategoryReport is created lazily on
' first read unless one has been assigned first.
Imports System.Runtime



Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource

Imports MelriVio.Data

Namespace Stock

    Public Class SalesHistoryCategory
        Inherits SalesHistoryItem

#Region " Properties "

        Public Overrides Property Report() As CrystalDecisions.CrystalReports.Engine.ReportDocument
            Get
                ' Creation waits until first access, and the same instance is then returned each
                ' time. A caller that assigns Nothing gets a fresh report on the next read.
                If _Report Is Nothing Then
                    _Report = New SalesHistoryCategoryReport
                End If

                Return _Report
            End Get
            Set(ByVal Value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
                _Report = Value
            End Set
        End Property
        Dim _Report As ReportDocument


        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Stock Sales History By Category"
            End Get
        End Property

#End Region

    End Class

End Namespace
