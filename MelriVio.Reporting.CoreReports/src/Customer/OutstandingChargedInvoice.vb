' Builds a list of the site's accounts-receivable transactions whose current balance is not zero,
' with each one's customer, vehicle, transaction type and last payment. OutstandingChargedInvoice
' creates its report document lazily. GenerateDataTableStructure defines the columns of Data, and
' GenerateData then fills one row per query result by column name, so the structure has to exist
' before data is generated. CachedOutstandingChargedInvoiceReport is a component that creates the
' same report document for caching, and its cache settings are fixed.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports System.Drawing

Namespace Customer
Public Class OutstandingChargedInvoice
    Inherits CompanyHeaderReportBase



    ''' <summary>
    ''' Backing field for Report. It stays Nothing until the first Get or an explicit Set.
    ''' </summary>
    Private _Report As ReportDocument
    ''' <summary>
    ''' The getter creates an OutstandingChargedInvoiceReport on first use and returns that same
    ''' instance on every later call. Setting Nothing makes the next Get create a fresh one.
    ''' </summary>
    Public Overrides Property Report() As ReportDocument
        Get
            If _Report Is Nothing Then
                _Report = New OutstandingChargedInvoiceReport
            End If
            Return _Report
        End Get
        Set(ByVal value As ReportDocument)
            _Report = value
        End Set
    End Property

    Protected Overrides Sub GenerateDataTableStructure()
        ' Each column name here is a key that GenerateData writes through dr("..."). A name
        ' changed in only one of the two places makes the DataRow indexer throw at run time.
        Data = New DataTable("OutstandingChargedInvoices")
        'Define DataTable Columns
        Dim DocumentNumberColumn As New DataColumn("DocumentNumber", GetType(String))
        Dim TransactionTypeColumn As New DataColumn("TransactionType", GetType(String))
        Dim OriginalAmountColumn As New DataColumn("Amount", GetType(Double))
        Dim CurrentBalanceColumn As New DataColumn("CurrentBalance", GetType(Double))
        Dim TransactionDateColumn As New DataColumn("TransactionDate", GetType(Date))
        ' Holds the customer's Id, which the query selects as Customers.Id.
        Dim CustomerIdColumn As New DataColumn("Id", GetType(Integer))
        Dim FirstNameColumn As New DataColumn("FirstName", GetType(String))
        Dim LastNameColumn As New DataColumn("LastName", GetType(String))
        Dim ModelYearColumn As New DataColumn("ModelYear", GetType(Short))
        Dim ModelColumn As New DataColumn("Model", GetType(String))
        Dim MakeColumn As New DataColumn("Make", GetType(String))
        ' The two last-payment columns are filled only when the transaction has a recorded
        ' payment. Otherwise they are set to DBNull.
        Dim LastPaymentDateColumn As New DataColumn("LastPaymentDate", GetType(Date))
        Dim LastPaymentAmountColumn As New DataColumn("LastPaymentAmount", GetType(Double))

        Data.Columns.Add(DocumentNumberColumn)
        Data.Columns.Add(TransactionTypeColumn)
        Data.Columns.Add(OriginalAmountColumn)
        Data.Columns.Add(CurrentBalanceColumn)
        Data.Columns.Add(TransactionDateColumn)
        Data.Columns.Add(CustomerIdColumn)
        Data.Columns.Add(FirstNameColumn)
        Data.Columns.Add(LastNameColumn)
        Data.Columns.Add(ModelYearColumn)
        Data.Columns.Add(ModelColumn)
        Data.Columns.Add(MakeColumn)
        Data.Columns.Add(LastPaymentDateColumn)
        Data.Columns.Add(LastPaymentAmountColumn)

    End Sub

    Protected Overrides Sub GenerateData()
        'Adding AR Lines
        Dim SqlString As String = String.Empty

        Dim SQLHelper As New SqlHelper(ConnectionString, SiteId)
        Dim myReader As System.Data.SqlClient.SqlDataReader

        SqlString = String.Empty
        ' The query also selects TransactionArHeaderId, an alias for the header's own Id. It is
        ' needed below to look up the last payment for each transaction.
        SqlString &= "SELECT     OrderHeader.DocumentNumber, TransactionTypes.FriendlyName AS TransactionType, TransactionArHeader.Amount, TransactionArHeader.CurrentBalance, "
        SqlString &= "                      TransactionArHeader.OrderHeaderId, TransactionArHeader.Id As TransactionArHeaderId, Customers.Id, Customers.FirstName, Customers.LastName, ServiceItems.ModelYear, ServiceItems.Model, ServiceItems.Make,  "
        SqlString &= "                      TransactionArHeader.TransactionDate "
        ' Inner joins drop any transaction that lacks a customer, an order, an order service item,
        ' a service item or a transaction type.
        SqlString &= "FROM         TransactionArHeader INNER JOIN "
        SqlString &= "                      Customers ON TransactionArHeader.CustomerId = Customers.Id INNER JOIN "
        SqlString &= "                      OrderHeader ON TransactionArHeader.OrderHeaderId = OrderHeader.Id INNER JOIN "
        SqlString &= "                      OrderDetailServiceItems ON OrderHeader.OrderDetailServiceItemId = OrderDetailServiceItems.Id INNER JOIN "
        SqlString &= "                      ServiceItems ON OrderDetailServiceItems.ServiceItemId = ServiceItems.Id INNER JOIN "
        SqlString &= "                      TransactionTypes ON TransactionArHeader.TransactionTypeId = TransactionTypes.Id "
        ' Both positive and negative balances are kept. Only transactions with a balance of
        ' exactly zero are excluded.
        SqlString &= "WHERE     (TransactionArHeader.CurrentBalance <> 0) AND (TransactionArHeader.SiteId = " & SiteId & ") "

        myReader = SQLHelper.GetReader(SqlString)
        ' The Finally closes the reader even when a field conversion or a payment lookup throws
        ' partway through the loop.
        Try

            ' When there are no rows, Data stays empty but the base GenerateData is still called.
            If myReader.HasRows Then
                While myReader.Read
                    Dim dr As DataRow = Data.NewRow
                    dr("DocumentNumber") = SqlWrapper.Field2Str(myReader("DocumentNumber"))
                    dr("TransactionType") = SqlWrapper.Field2Str(myReader("TransactionType"))
                    dr("Amount") = SqlWrapper.Field2Curr(myReader("Amount"))
                    dr("CurrentBalance") = SqlWrapper.Field2Curr(myReader("CurrentBalance"))
                    dr("TransactionDate") = SqlWrapper.Field2Date(myReader("TransactionDate"))
                    dr("Id") = SqlWrapper.Field2Long(myReader("Id"))
                    dr("FirstName") = SqlWrapper.Field2Str(myReader("FirstName"))
                    dr("LastName") = SqlWrapper.Field2Str(myReader("LastName"))
                    dr("ModelYear") = SqlWrapper.Field2Long(myReader("ModelYear"))
                    dr("Model") = SqlWrapper.Field2Str(myReader("Model"))
                    dr("Make") = SqlWrapper.Field2Str(myReader("Make"))

                    ' A Date? is used so that "no payment yet" can be told apart from a real date.
                    Dim myLastPaymentDate As Date?
                    myLastPaymentDate = SQLHelper.GetLastInvoicePaymentDate(CType(myReader("TransactionArHeaderid"), Integer))
                    ' With a payment, the date and the amount are both looked up by the same
                    ' TransactionArHeaderId.
                    If myLastPaymentDate.HasValue = True Then
                        dr("LastPaymentDate") = SQLHelper.GetLastInvoicePaymentDate(CType(myReader("TransactionArHeaderId"), Integer))
                        dr("LastPaymentAmount") = SQLHelper.GetLastInvoicePaymentAmount(CType(myReader("TransactionArHeaderId"), Integer))
                    Else
                        ' DBNull is used instead of a default Date or 0 so the row shows no
                        ' payment rather than a zero amount.
                        dr("LastPaymentDate") = System.DBNull.Value
                        dr("LastPaymentAmount") = System.DBNull.Value
                    End If

                    Data.Rows.Add(dr)
                End While
            End If
        Finally
                myReader.Close()
        End Try

        ' Called only after every row has been added to Data.
        MyBase.GenerateData()
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Outstanding Invoice"
        End Get

    End Property
End Class

''' <summary>
''' Settings getters return constants and setters ignore their value, so for example setting
''' IsCacheable to False has no effect.
''' </summary>
<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedOutstandingChargedInvoiceReport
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
    ''' Returns a new OutstandingChargedInvoiceReport on each call, carrying this component's Site.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim report As New OutstandingChargedInvoiceReport()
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
End Namespace
