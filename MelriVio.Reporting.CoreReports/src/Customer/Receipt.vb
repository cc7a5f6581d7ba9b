' Builds a receipt for one accounts-receivable header, chosen by TransactionArHeaderId. It has a
' header table with the payment, customer, payment method and credit card, and a detail table for
' the subreport with one row per line applied, showing the invoice, vehicle and previous payments.
' GenerateDataTableStructure creates both tables. GenerateData fills the header first and takes
' the first header row's TransactionDate as the as-at date for the detail lines.
' SetSubreportDataSource then binds the detail table to the subreport by name, and
' SetCustomReportFields builds the footer from the site settings. TransactionArHeaderId must be
' set before GenerateData runs, because both queries filter on it.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Drawing

Namespace Customer
Public Class Receipt
    Inherits CompanyHeaderReportBase

    ''' <summary>
    ''' The single key for the whole receipt. It filters both the header query and the detail query.
    ''' </summary>
    Private _TransactionArHeaderId As Integer
    Public Property TransactionArHeaderId() As Integer
        Get
            Return _TransactionArHeaderId
        End Get
        Set(ByVal value As Integer)
            _TransactionArHeaderId = value
        End Set
    End Property

    ''' <summary>
    ''' Detail table for the subreport. It is created in GenerateDataTableStructureReceiptDetail,
    ''' filled in GenerateDataAccountsReceivableReceiptDetail and attached in
    ''' SetSubreportDataSource.
    ''' </summary>
    Private _AccountsReceivableReceiptDetailSubreport As DataTable
    Public Property AccountsReceivableReceiptDetailSubreport() As DataTable
        Get
            Return _AccountsReceivableReceiptDetailSubreport
        End Get
        Set(ByVal value As DataTable)
            _AccountsReceivableReceiptDetailSubreport = value
        End Set
    End Property

    Private _Report As ReportDocument
    ''' <summary>
    ''' Lazily creates a ReceiptReport on first Get and reuses it afterwards. Setting Nothing makes
    ''' the next Get create a fresh one.
    ''' </summary>
    Public Overrides Property Report() As ReportDocument
        Get
            If _Report Is Nothing Then
                _Report = New CoreReports.ReceiptReport
            End If
            Return _Report
        End Get
        Set(ByVal value As ReportDocument)
            _Report = value
        End Set
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Receipt"
        End Get
    End Property

    Protected Overrides Sub GenerateDataTableStructure()

        ' This table is filled by SqlDataAdapter.Fill, which matches result columns to these
        ' columns by name. Any result column with no match is added as a new column, so header
        ' column names must track the aliases in the SELECT.
        Data = New DataTable("AccountsReceivableReceiptHeader")
        'Receipt Header Fields
        Dim ReceiptNumberColumn As New DataColumn("ReceiptNumber", GetType(String))
        Dim TransactionDateColumn As New DataColumn("TransactionDate", GetType(Date))
        Dim AmountColumn As New DataColumn("Amount", GetType(Double))
        Dim MethodOfPaymentColumn As New DataColumn("MethodOfPayment", GetType(String))
        Dim ReferenceColumn As New DataColumn("Reference", GetType(String))
        Dim FirstNameColumn As New DataColumn("FirstName", GetType(String))
        Dim LastNameColumn As New DataColumn("LastName", GetType(String))
        Dim AddressColumn As New DataColumn("Address", GetType(String))
        Dim ProvinceColumn As New DataColumn("Province", GetType(String))
        Dim CityColumn As New DataColumn("City", GetType(String))
        Dim PostalCodeColumn As New DataColumn("PostalCode", GetType(String))
        Dim NameColumn As New DataColumn("Name", GetType(String))
        Dim CreditCardNameColumn As New DataColumn("CreditCardName", GetType(String))
        Dim IdColumn As New DataColumn("Id", GetType(String))
        Dim CustomerIdColumn As New DataColumn("CustomerId", GetType(Integer))
        Dim CreditCardIdColumn As New DataColumn("CreditCardId", GetType(Integer))
        With Data.Columns
            .Add(ReceiptNumberColumn)
            .Add(TransactionDateColumn)
            .Add(AmountColumn)
            .Add(MethodOfPaymentColumn)
            .Add(ReferenceColumn)
            .Add(FirstNameColumn)
            .Add(LastNameColumn)
            .Add(AddressColumn)
            .Add(ProvinceColumn)
            .Add(PostalCodeColumn)
            .Add(NameColumn)
            .Add(CreditCardNameColumn)
            .Add(IdColumn)
            .Add(CustomerIdColumn)
            .Add(CreditCardIdColumn)
        End With

        ' The detail table is built here so it already exists when GenerateData fills it. The base
        ' structure is set up only after both tables exist.
        GenerateDataTableStructureReceiptDetail()

        MyBase.GenerateDataTableStructure()
    End Sub

    Private Sub GenerateDataTableStructureReceiptDetail()
        ' Creates a new table on every call, which replaces any detail rows from an earlier run.
        AccountsReceivableReceiptDetailSubreport = New DataTable("AccountsReceivableReceiptDetail")
        'Defining the Columns
        Dim InvoiceDateColumn As New DataColumn("InvoiceDate", GetType(Date))
        Dim ReferenceColumn As New DataColumn("Reference", GetType(String))
        Dim AmountColumn As New DataColumn("Amount", GetType(Double))
        Dim TransactionArHeaderIdColumn As New DataColumn("TransactionArHeaderId", GetType(Integer))
        Dim PreviousPaymentsColumn As New DataColumn("PreviousPayments", GetType(Double))
        Dim TotalColumn As New DataColumn("Total", GetType(Double))
        Dim MakeColumn As New DataColumn("Make", GetType(String))
        Dim ModelColumn As New DataColumn("Model", GetType(String))
        Dim ModelYearColumn As New DataColumn("ModelYear", GetType(String))
        Dim OrderHeaderIdColumn As New DataColumn("OrderHeaderId", GetType(Integer))
        'Populate Columns
        With AccountsReceivableReceiptDetailSubreport
            .Columns.Add(InvoiceDateColumn)
            .Columns.Add(ReferenceColumn)
            .Columns.Add(AmountColumn)
            .Columns.Add(TransactionArHeaderIdColumn)
            .Columns.Add(PreviousPaymentsColumn)
            .Columns.Add(TotalColumn)
            .Columns.Add(MakeColumn)
            .Columns.Add(ModelColumn)
            .Columns.Add(ModelYearColumn)
            .Columns.Add(OrderHeaderIdColumn)
        End With
    End Sub

    Protected Overrides Sub GenerateData()
        Dim SqlString As String = String.Empty
        Dim SqlConnection As SqlConnection
        Dim SqlAdapter As SqlDataAdapter
        ' Taken from the header row and passed down, so that previous payments are worked out as
        ' at the receipt's own transaction date.
        Dim ArHeaderAsAtDate As Date

        SqlString = String.Empty
        SqlString &= "SELECT     TransactionArHeader.ReceiptNumber, TransactionArHeader.TransactionDate, TransactionArHeader.Amount, TransactionArHeader.Reference, Customers.FirstName, "
        SqlString &= "                      Customers.LastName, Customers.Address, Customers.Province, Customers.City, Customers.PostalCode, TransactionTypes.Name,  "
        SqlString &= "                      CreditCards.Name AS CreditCardName, TransactionArHeader.Id, Customers.Id AS CustomerID, TransactionArHeader.CreditCardId,  "
        SqlString &= "                      PaymentTypes.FriendlyName AS MethodOfPayment "
        SqlString &= "FROM         TransactionArHeader INNER JOIN "
        ' The inner join on PaymentTypes means a header with no matching payment type yields no
        ' row. The left outer joins keep the header even when it has no customer, credit card or
        ' transaction type.
        SqlString &= "                      PaymentTypes ON TransactionArHeader.PaymentTypeId = PaymentTypes.Id LEFT OUTER JOIN "
        SqlString &= "                      Customers ON TransactionArHeader.CustomerId = Customers.Id LEFT OUTER JOIN "
        SqlString &= "                      CreditCards ON TransactionArHeader.CreditCardId = CreditCards.Id LEFT OUTER JOIN "
        SqlString &= "                      TransactionTypes ON TransactionArHeader.TransactionTypeId = TransactionTypes.Id "
        ' Filtering on the header Id means at most one header row is expected.
        SqlString &= $"WHERE     (TransactionArHeader.Id = {TransactionArHeaderId})"

        SqlConnection = New System.Data.SqlClient.SqlConnection(ConnectionString)
        ' The connection is opened explicitly. The Finally closes and disposes it whether or not
        ' Fill throws.
        Try
            SqlConnection.Open()
            SqlAdapter = New SqlDataAdapter(SqlString, SqlConnection)
            SqlAdapter.Fill(Data)
        Finally
            SqlConnection.Close()
            SqlConnection.Dispose()
        End Try

        ' Depends on the header query having returned a row. With none, Rows(0) throws
        ' IndexOutOfRangeException before any detail is built.
        ArHeaderAsAtDate = CType(Data.Rows(0)("TransactionDate"), Date)
        'BUILD THE RECEIPT DETAIL INFORMATION
        GenerateDataAccountsReceivableReceiptDetail(ArHeaderAsAtDate)

        MyBase.GenerateData()


    End Sub

    Private Sub GenerateDataAccountsReceivableReceiptDetail(AsAtDate As Date)



        Dim SQLHelper As New SqlHelper(ConnectionString, SiteId)
        Dim myReader As SqlDataReader


        ' Treats TransactionArDetail as the preserved side of the outer joins, so every detail
        ' line of this header is returned. Lines with no order or service item still appear, with
        ' their invoice and vehicle fields empty.
        Dim SqlString As String = "SELECT     dbo.OrderHeader.DocumentDate AS InvoiceDate, "
        SqlString &= "dbo.TransactionArDetail.Reference, dbo.TransactionArDetail.Amount, "
        SqlString &= "dbo.TransactionArDetail.TransactionArHeaderId, dbo.OrderHeader.Total, "
        SqlString &= "dbo.ServiceItems.Make, dbo.ServiceItems.Model, "
        SqlString &= "dbo.ServiceItems.ModelYear, dbo.TransactionArDetail.OrderHeaderId "
        SqlString &= "FROM         dbo.ServiceItems INNER JOIN "
        SqlString &= "dbo.OrderDetailServiceItems ON dbo.ServiceItems.Id = "
        SqlString &= "dbo.OrderDetailServiceItems.ServiceItemId RIGHT OUTER JOIN "
        SqlString &= "dbo.TransactionArDetail LEFT OUTER JOIN "
        SqlString &= "dbo.OrderHeader ON dbo.TransactionArDetail.OrderHeaderId = "
        SqlString &= "dbo.OrderHeader.Id ON  "
        SqlString &= "dbo.OrderDetailServiceItems.Id = dbo.OrderHeader.OrderDetailServiceItemId "
        ' Reads the backing field, which holds the same value as the TransactionArHeaderId
        ' property.
        SqlString &= "WHERE (dbo.TransactionArDetail.TransactionArHeaderId = " & _TransactionArHeaderId & ")"

        myReader = SQLHelper.GetReader(SqlString)

        ' Working values for one detail line. They are reassigned on every iteration.
        Dim ReceiptDetailLineAmount As Double = 0.0
        Dim ReceiptDetailLinePreviousPayments As Double = 0.0
        Dim ReceiptDetailLineTotal As Double = 0.0


        If myReader.HasRows Then
            While myReader.Read
                Dim dr As DataRow = _AccountsReceivableReceiptDetailSubreport.NewRow
                dr("InvoiceDate") = SqlWrapper.Field2Date(myReader("InvoiceDate"))
                dr("Reference") = SqlWrapper.Field2Str(myReader("Reference"))
                ' Stored as an absolute value, so the line amount shows as positive whichever sign
                ' it has in the database.
                dr("Amount") = Math.Abs(SqlWrapper.Field2Curr(myReader("Amount")))
                dr("TransactionArHeaderId") = SqlWrapper.Field2Long(myReader("TransactionArHeaderId"))
                dr("Total") = SqlWrapper.Field2Curr(myReader("Total"))
                dr("Make") = SqlWrapper.Field2Str(myReader("Make"))
                dr("Model") = SqlWrapper.Field2Str(myReader("Model"))
                dr("ModelYear") = SqlWrapper.Field2Str(myReader("ModelYear"))
                dr("OrderHeaderId") = SqlWrapper.Field2Long(myReader("OrderHeaderId"))

                ReceiptDetailLineAmount = Math.Abs(SqlWrapper.Field2Curr(myReader("Amount")))
                ' PreviousPayments is the absolute value of the helper's result minus this line's
                ' own absolute amount. For example, a helper result of -150 becomes 150, and a
                ' line amount of -50 becomes 50, so 150 + (50 * -1) = 100.
                ReceiptDetailLinePreviousPayments = Math.Abs(SQLHelper.GetPreviousAccountsReceivableChargePayments(SqlWrapper.Field2Long(myReader("OrderHeaderId")), AsAtDate))
                ReceiptDetailLinePreviousPayments = ReceiptDetailLinePreviousPayments + (ReceiptDetailLineAmount * -1)
                dr("PreviousPayments") = ReceiptDetailLinePreviousPayments

                _AccountsReceivableReceiptDetailSubreport.Rows.Add(dr)
                ReceiptDetailLinePreviousPayments = 0.0
            End While
        End If
        myReader.Close()

    End Sub

    ''' <summary>
    ''' The name passed here must match the subreport's name in the report document for the detail
    ''' table to be bound to it.
    ''' </summary>
    Protected Overrides Sub SetSubreportDataSource()
        UpdateSubReportDataSource("AccountsReceivableReceiptDetailSubreport", AccountsReceivableReceiptDetailSubreport)
        MyBase.SetSubreportDataSource()
    End Sub

    ''' <summary>
    ''' Two examples of the footer. With both settings on it reads "Business Number: X | Tax Number:
    ''' Y". With only the tax setting on, there is no separator, because the text is still empty
    ''' when the tax part is added.
    ''' </summary>
    Protected Overrides Sub SetCustomReportFields()
        'Set FooterTextbox
        Dim documentFooter As String = String.Empty
        If CurrentSite.Setting.PrintBusinessNumber = True Then
            documentFooter = $"Business Number: {CurrentSite.Company.BusinessNumber}"
        End If
        If CurrentSite.Setting.PrintTaxNumber = True Then
            If String.IsNullOrWhiteSpace(documentFooter) = False Then
                documentFooter &= " | "
            End If
            documentFooter &= $"Tax Number: {CurrentSite.Company.TaxNumber}"
        End If

        ' Set even when both settings are off. In that case the footer text becomes an empty
        ' string.
        SetTextObjectText("FooterTextbox", documentFooter)

        MyBase.SetCustomReportFields()
    End Sub

End Class
End Namespace

''' <summary>
''' A factory component for ReceiptReport. Its getters return constants and its setters ignore their
''' value.
''' </summary>
<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedReceiptReport
    Inherits Component
    Implements ICachedReport

    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' Do Nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            'Do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
            'Do nothing
        End Set
    End Property 'CacheTimeOut

    ''' <summary>
    ''' Returns a new ReceiptReport on each call, carrying this component's Site.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim report As New ReceiptReport()
        report.Site = Me.Site
        Return report
    End Function

    ''' <summary>
    ''' Returns Nothing for every request. The request argument is not read.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        ' This is just the default key, you add yours here
        Return key
    End Function

End Class
