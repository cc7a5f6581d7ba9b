' Builds the customer aged-balance report. It produces one row per active customer at the site
' whose total balance is positive, and splits that balance into Zero, Thirty, Sixty and Ninety
' buckets by transaction date relative to the as-at date chosen on AgedListParameterUserControl.
' GenerateDataTableStructure defines the columns of Data. GenerateData queries and sorts per the
' control, looks up each customer's last payment date, then calls the base class to load the
' company header. SetCustomReportFields writes the control's filter description into the report
' text.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data
Imports System.Data.SqlClient

Namespace Customer

Public Class AccountAgedList
    Inherits CompanyHeaderReportBase

    Private _Report As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Private _ParameterControl As ParameterUserControl

    ''' <summary>
    ''' Created on first read; the setter lets a caller substitute another document.
    ''' </summary>
    Public Overrides Property Report() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Get
            If _Report Is Nothing Then
                _Report = New AccountAgedListReport
            End If
            Return _Report
        End Get
        Set(ByVal value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
            _Report = value
        End Set
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Aged List"
        End Get
    End Property

    ''' <summary>
    ''' Cached so GenerateData and SetCustomReportFields read the selections from the same control
    ''' instance.
    ''' </summary>
    Public Overrides ReadOnly Property ParameterControl() As ParameterUserControl
        Get
            If _ParameterControl Is Nothing Then
                _ParameterControl = New AgedListParameterUserControl
            End If
            Return _ParameterControl
        End Get
    End Property

    ''' <summary>
    ''' Column names here must match the keys assigned in GenerateData. The bucket and Balance
    ''' columns hold Double amounts.
    ''' </summary>
    Protected Overrides Sub GenerateDataTableStructure()

        Me.Data = New DataTable("CustomerAgedList")

        Dim CustomerID As New DataColumn("CustomerID", GetType(Integer))
        Dim Name As New DataColumn("Name", GetType(String))
        Dim Phone As New DataColumn("Phone", GetType(String))
        Dim Email As New DataColumn("Email", GetType(String))
        Dim LastPaymentDate As New DataColumn("LastPaymentDate", GetType(Date))
        Dim Balance As New DataColumn("Balance", GetType(Double))

        Dim Zero As New DataColumn("Zero", GetType(Double))
        Dim Thirty As New DataColumn("Thirty", GetType(Double))
        Dim Sixty As New DataColumn("Sixty", GetType(Double))
        Dim Ninety As New DataColumn("Ninety", GetType(Double))

        Me.Data.Columns.Add(CustomerID)
        Me.Data.Columns.Add(Name)
        Me.Data.Columns.Add(Phone)
        Me.Data.Columns.Add(Email)
        Me.Data.Columns.Add(LastPaymentDate)
        Me.Data.Columns.Add(Balance)
        Me.Data.Columns.Add(Zero)
        Me.Data.Columns.Add(Thirty)
        Me.Data.Columns.Add(Sixty)
        Me.Data.Columns.Add(Ninety)

    End Sub

    Protected Overrides Sub GenerateData()
        Dim db As New SqlHelper(Me.ConnectionString, Me.SiteId)

        Dim query As String = String.Empty

        ' The query holds {0} to {6} placeholders for String.Format, so it must not contain any
        ' other literal braces.
        query += "SELECT  "
        query += vbTab + "TransactionArHeader.CustomerId,  "
        query += vbTab + "Customers.FirstName,  "
        query += vbTab + "Customers.LastName,  "
        query += vbTab + "Customers.Email, "
        query += vbTab + "Customers.Phone1, "
        ' {0} is the site id and {1} to {6} are the date bounds filled in by String.Format below.
        ' BETWEEN includes both ends, so each bucket's upper bound sits one second before the
        ' lower bound of the newer bucket.
        query += vbTab + "SUM(CASE WHEN TransactionDate BETWEEN {2} AND {1} THEN Amount ELSE 0 END) AS Zero, "
        query += vbTab + "SUM(CASE WHEN TransactionDate BETWEEN {4} AND {3} THEN Amount ELSE 0 END) AS Thirty, "
        query += vbTab + "SUM(CASE WHEN TransactionDate BETWEEN {6} AND {5} THEN Amount ELSE 0 END) AS Sixty, "
        query += vbTab + "SUM(CASE WHEN TransactionDate < {6} THEN Amount ELSE 0 END) AS Ninety, "
        ' Balance sums every amount, including transactions dated after AsAt's end of day, which
        ' fall in no bucket; the four buckets then add up to less than Balance.
        query += vbTab + "SUM(Amount) AS Balance "
        query += "FROM "
        query += vbTab + "TransactionArHeader INNER JOIN "
        query += "    Customers ON TransactionArHeader.CustomerId = Customers.Id "
        query += "WHERE      "
        ' Only transactions at the current site for customers not flagged inactive are counted.
        query += vbTab + "(TransactionArHeader.SiteId = {0}) AND (Customers.Inactive = 0) "
        query += "GROUP BY  "
        query += vbTab + "TransactionArHeader.CustomerId,  "
        query += vbTab + "Customers.FirstName,  "
        query += vbTab + "Customers.LastName,  "
        query += vbTab + "Customers.Email, "
        query += vbTab + "Customers.Phone1 "
        query += "HAVING      "
        ' Customers whose total is zero or negative, for example a credit balance, are dropped
        ' from the list.
        query += vbTab + "(SUM(TransactionArHeader.Amount) > 0) "

        Dim ctrl As AgedListParameterUserControl = CType(Me.ParameterControl, AgedListParameterUserControl)

        ' "Id" is matched case-insensitively; any other OrderBy value sorts by last name.
        If (ctrl.OrderBy.Equals("Id", StringComparison.OrdinalIgnoreCase)) Then
            query += "ORDER BY TransactionArHeader.CustomerId"
        Else
            query += "ORDER BY Customers.LastName"
        End If

        Dim ZeroTo As DateTime = ctrl.AsAt.EndOfDay
        Dim ZeroFrom As DateTime = ZeroTo.AddDays(-30)
        ' Stepping back one second keeps neighbouring inclusive BETWEEN ranges from sharing an
        ' instant, so a transaction stamped exactly at ZeroFrom counts only in Zero.
        Dim ThirtyTo As DateTime = ZeroFrom.AddSeconds(-1)
        Dim ThirtyFrom As DateTime = ThirtyTo.AddDays(-30)
        Dim SixtyTo As DateTime = ThirtyFrom.AddSeconds(-1)
        Dim SixtyFrom As DateTime = SixtyTo.AddDays(-30)

        ' With T = AsAt.EndOfDay: Zero covers T-30d to T, Thirty covers T-60d-1s to T-30d-1s,
        ' Sixty covers T-90d-2s to T-60d-2s, and Ninety takes everything before T-90d-2s. These
        ' match the locals above.
        query = String.Format(query, Me.SiteId, ZeroTo.ToSqlDateTime, ZeroFrom.ToSqlDateTime, ThirtyTo.ToSqlDateTime, ThirtyFrom.ToSqlDateTime, SixtyTo.ToSqlDateTime, SixtyFrom.ToSqlDateTime)

        Dim rd As SqlDataReader = db.GetReader(query)
        ' With no matching customers, Data stays empty, but the base call below still runs.
        If rd.HasRows Then
            While rd.Read
                Dim rowData As DataRow = Me.Data.NewRow
                rowData("CustomerID") = SqlWrapper.Field2Long(rd("CustomerID"))
                ' Built as "LastName, FirstName"; with an empty first name it ends in ", ".
                rowData("Name") = SqlWrapper.Field2Str(rd("LastName")) & ", " & SqlWrapper.Field2Str(rd("FirstName"))
                rowData("Phone") = SqlWrapper.Field2Str(rd("Phone1"))
                rowData("Email") = SqlWrapper.Field2Str(rd("Email"))
                ' A separate lookup runs for each customer while this reader is still open; a
                ' missing date is stored as DBNull so the column stays blank.
                Dim lpd As DateTime? = db.GetLastCustomerPaymentDate(CInt(rd("CustomerID")))
                If lpd.HasValue Then
                    rowData("LastPaymentDate") = lpd.Value
                Else
                    rowData("LastPaymentDate") = DBNull.Value
                End If
                rowData("Zero") = SqlWrapper.Field2Curr(rd("Zero"))
                rowData("Thirty") = SqlWrapper.Field2Curr(rd("Thirty"))
                rowData("Sixty") = SqlWrapper.Field2Curr(rd("Sixty"))
                rowData("Ninety") = SqlWrapper.Field2Curr(rd("Ninety"))
                rowData("Balance") = SqlWrapper.Field2Curr(rd("Balance"))
                Me.Data.Rows.Add(rowData)
            End While
        End If

        rd.Close()

        ' This comes last, so with SiteId 0 the aged rows are read first and only then does the
        ' base class throw InvalidOperationException.
        MyBase.GenerateData()
    End Sub

    Protected Overrides Sub SetCustomReportFields()
        Dim ctrl As AgedListParameterUserControl = CType(Me.ParameterControl, AgedListParameterUserControl)
        ' Looks up the text object named txtReportInfo, and its text is replaced with the
        ' control's filter description.
        Dim NinetyPlus As CrystalDecisions.CrystalReports.Engine.TextObject = CType(Me.Report.ReportDefinition.ReportObjects.Item("txtReportInfo"), CrystalDecisions.CrystalReports.Engine.TextObject)
        NinetyPlus.Text = ctrl.SelectedFilterDescription
    End Sub

End Class

End Namespace
