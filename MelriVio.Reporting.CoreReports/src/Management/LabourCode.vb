' Builds the labour code list report for one site. GenerateData queries active labour items,
' left-joined to their sub-items, and fills Data before calling the base step.
' SetCustomReportFields writes the resource title into the report before the base fields are set.
' The report document is created lazily on first access.
Imports MelriVio.ExtensionMethods
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine

Namespace Management
Public Class LabourCode
    Inherits CompanyHeaderReportBase
    Private _Report As ReportDocument

    Public Overrides Property Report() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Get
            If _Report Is Nothing Then
                _Report = New LabourCodeReport
            End If
            Return _Report
        End Get
        Set(ByVal value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
            _Report = value
        End Set
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return My.Resources.LabourCodeListTitle
        End Get
    End Property

    ''' <summary>
    ''' Starting from String.Empty lets every clause below be appended with the same operator.
    ''' </summary>
    Protected Overrides Sub GenerateData()
        Dim sql As String = String.Empty

        sql &= "SELECT    LabourItems.Code, LabourItems.Description, LabourSubItems.Description AS SubCategoryDescription, "
        sql &= "                      LabourSubItems.Amount AS SubCategoryAmount "
        ' The LEFT JOIN keeps labour items without sub-items. Such an item yields one row with
        ' NULL sub-category columns, while an item with three sub-items yields three rows
        ' repeating its Code and Description.
        sql &= "FROM         LabourItems LEFT OUTER JOIN "
        sql &= "                      LabourSubItems ON LabourItems.Id = LabourSubItems.LabourItemId "
        ' Only the site and the item's Inactive flag are filtered, so sub-items are listed
        ' whatever their own state.
        sql &= String.Format("WHERE     (LabourItems.SiteId = {0}) AND (LabourItems.Inactive = 0) ", SiteId)
        ' Sorting by description first groups items alphabetically by description. Code breaks
        ' ties, and the SubCategoryDescription alias orders the sub-rows within each item.
        sql &= "ORDER BY LabourItems.Description, LabourItems.Code, SubCategoryDescription"

        Me.Data = New DataTable("LabourCodeList")
        Dim sqlConn As New SqlClient.SqlConnection(Me.ConnectionString)
        Dim da As New SqlClient.SqlDataAdapter(sql, sqlConn)
        da.Fill(Me.Data)

        sqlConn.Close()
        sqlConn.Dispose()

        MyBase.GenerateData()

    End Sub

    Protected Overrides Sub SetCustomReportFields()
        ' The title text comes from the same resource string as Name, so the report heading and
        ' the report name always match.
        SetTextObjectText("txtReportTitle", Name)
        MyBase.SetCustomReportFields()
    End Sub

End Class
End Namespace
