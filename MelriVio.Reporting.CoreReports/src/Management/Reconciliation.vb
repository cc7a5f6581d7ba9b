' Builds the sales reconciliation report for one site and a date range taken from its parameter
' control. It totals the sales owed per sales category and the amounts collected per payment type,
' and it lists labour sales, cash paid out, and accounts receivable charges and collections.
' GenerateDataTableStructure creates six empty subreport tables. GenerateData then fills them and
' the main Data table, storing grand totals in properties. SetSubreportDataSource binds each table
' to a named subreport, and SetParameters sends the stored totals as report parameters, so both
' depend on GenerateData having already run.
Option Explicit On 
Option Strict On

Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports MelriVio.TransactionTypeWrapper
Imports CrystalDecisions.ReportSource
Imports System.Windows.Forms
Imports MelriVio
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Imports System.Drawing.Imaging
Imports CrystalDecisions.Reporting

Namespace Management

    ''' <summary>
    ''' Results are held in instance fields between the generate steps and the later bind steps, on
    ''' top of what CompanyHeaderReportBase provides.
    ''' </summary>
    Public Class Reconciliation
        Inherits CompanyHeaderReportBase
        ''' <summary>
        ''' Layout document, created on first read of Report unless a caller assigns one first.
        ''' </summary>
        Private _Report As ReportDocument
        ''' <summary>
        ''' Grand totals computed during GenerateData and passed to the layout in SetParameters;
        ''' each is reassigned on every run.
        ''' </summary>
        Private _TotalCostOfSales, _TotalAccountsReceivableCollectionsCredits, _TotalTax2Collected, _TotalTax1Collected, _TotalSalesAccountedFor As Double
        Private _TotalSales As Double
        ''' <summary>
        ''' Subreport tables, each recreated empty by a GenerateDataTableStructure helper and then
        ''' filled by one GenerateData helper.
        ''' </summary>
        Private _AccountsReceivableCollectionDetailSubreport, _AccountsReceivableChargeDetailSubreport, _TotalSalesToAccountForSubreport, _TotalCashPaidOutSubreport, _TotalSalesAccountedForSubreport, _LabourCategorySalesDetailSubreport As DataTable

        ''' <summary>
        ''' Cached parameter control; see ParameterControl for how it is created.
        ''' </summary>
        Private _ParameterControl As ParameterUserControl

        ''' <summary>
        ''' Nothing is prepared here; the layout and the parameter control are created on first
        ''' access to Report and ParameterControl.
        ''' </summary>
        Sub New()

        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Sales Reconciliation Report"
            End Get
        End Property

        ''' <summary>
        ''' Sum of cost of sales over every sales category, including categories whose sales total
        ''' zero and so get no row; written by GenerateDataTotalSalesToAccountFor and sent as the
        ''' CostOfSales parameter.
        ''' </summary>
        Public Property TotalCostOfSales() As Double
            Get
                Return _TotalCostOfSales
            End Get
            Set(ByVal value As Double)
                _TotalCostOfSales = value
            End Set
        End Property

        ''' <summary>
        ''' Read from SqlHelper in GenerateData for the selected dates and sent under the parameter
        ''' name TotalAccountsReceivableCollections, which differs from this property's name.
        ''' </summary>
        Public Property TotalAccountsReceivableCollectionsCredits() As Double
            Get
                Return _TotalAccountsReceivableCollectionsCredits
            End Get
            Set(ByVal value As Double)
                _TotalAccountsReceivableCollectionsCredits = value
            End Set
        End Property

        ''' <summary>
        ''' Second tax total for the period, read from SqlHelper in GenerateData and sent under a
        ''' parameter of the same name.
        ''' </summary>
        Public Property TotalTax2Collected() As Double
            Get
                Return _TotalTax2Collected
            End Get
            Set(ByVal value As Double)
                _TotalTax2Collected = value
            End Set
        End Property

        ''' <summary>
        ''' First tax total for the period, read from SqlHelper in GenerateData and sent under a
        ''' parameter of the same name.
        ''' </summary>
        Public Property TotalTax1Collected() As Double
            Get
                Return _TotalTax1Collected
            End Get
            Set(ByVal value As Double)
                _TotalTax1Collected = value
            End Set
        End Property

        ''' <summary>
        ''' Built up by GenerateDataTotalSalesAccountedFor from every payment type and credit card;
        ''' see that method for how cash paid out cancels out of it.
        ''' </summary>
        Public Property TotalSalesAccountedFor() As Double
            Get
                Return _TotalSalesAccountedFor
            End Get
            Set(ByVal value As Double)
                _TotalSalesAccountedFor = value
            End Set
        End Property

        ''' <summary>
        ''' Read directly from SqlHelper in GenerateData, not summed from the per-category rows
        ''' built in GenerateDataTotalSalesToAccountFor.
        ''' </summary>
        Public Property TotalSales() As Double
            Get
                Return _TotalSales
            End Get
            Set(ByVal value As Double)
                _TotalSales = value
            End Set
        End Property

        ''' <summary>
        ''' Interest and prepayment receipt transactions, filled by
        ''' GenerateDataAccountsReceivableCollectionDetail and bound to the
        ''' AccountsReceivableCollectionDetail subreport.
        ''' </summary>
        Public Property AccountsReceivableCollectionDetailSubreport() As DataTable ' AS NEW DataTable
            Get
                Return _AccountsReceivableCollectionDetailSubreport
            End Get
            Set(ByVal value As DataTable)
                _AccountsReceivableCollectionDetailSubreport = value
            End Set
        End Property

        ''' <summary>
        ''' Charge transactions, filled by GenerateDataAccountsReceivableChargesDetail and bound to
        ''' the AccountsReceivableChargeDetail subreport.
        ''' </summary>
        Public Property AccountsReceivableChargeDetailSubreport() As DataTable ' AS NEW DataTable
            Get
                Return _AccountsReceivableChargeDetailSubreport
            End Get
            Set(ByVal value As DataTable)
                _AccountsReceivableChargeDetailSubreport = value
            End Set
        End Property

        ''' <summary>
        ''' Per-category sales and cost rows; the main Data table receives the same rows from the
        ''' same method.
        ''' </summary>
        Public Property TotalSalesToAccountForSubreport() As DataTable ' AS NEW DataTable
            Get
                Return _TotalSalesToAccountForSubreport
            End Get
            Set(ByVal value As DataTable)
                _TotalSalesToAccountForSubreport = value
            End Set
        End Property

        ''' <summary>
        ''' PaidOuts rows for the site and dates, copied field by field in
        ''' GenerateDataCashPaidOutDetail.
        ''' </summary>
        Public Property TotalCashPaidOutSubreport() As DataTable ' AS NEW DataTable
            Get
                Return _TotalCashPaidOutSubreport
            End Get
            Set(ByVal value As DataTable)
                _TotalCashPaidOutSubreport = value
            End Set
        End Property

        ''' <summary>
        ''' One row per payment type, one per credit card of the site, and a final cash paid out
        ''' row.
        ''' </summary>
        Public Property TotalSalesAccountedForSubreport() As DataTable ' AS NEW DataTable
            Get
                Return _TotalSalesAccountedForSubreport
            End Get
            Set(ByVal value As DataTable)
                _TotalSalesAccountedForSubreport = value
            End Set
        End Property

        ''' <summary>
        ''' Labour totals grouped by labour item description, filled by
        ''' GenerateDataLabourCategorySalesDetail.
        ''' </summary>
        Public Property LabourCategorySalesDetailSubreport() As DataTable ' AS NEW DataTable
            Get
                Return _LabourCategorySalesDetailSubreport
            End Get
            Set(ByVal value As DataTable)
                _LabourCategorySalesDetailSubreport = value
            End Set
        End Property

        ''' <summary>
        ''' The layout is created on first read. A value assigned through the setter replaces it,
        ''' and assigning Nothing makes the next read create a fresh ReconciliationReport.
        ''' </summary>
        Public Overrides Property Report() As ReportDocument
            Get
                If _Report Is Nothing Then
                    _Report = New ReconciliationReport
                End If

                Return _Report
            End Get
            Set(ByVal value As ReportDocument)
                _Report = value
            End Set
        End Property

        ''' <summary>
        ''' Created once and reused, so every fill method reads the same start and end dates. The
        ''' fill methods cast it to ReconciliationParameterUserControl, which holds as long as this
        ''' getter supplies the instance.
        ''' </summary>
        Public Overrides ReadOnly Property ParameterControl() As ParameterUserControl
            Get
                If _ParameterControl Is Nothing Then _ParameterControl = New ReconciliationParameterUserControl
                Return _ParameterControl
            End Get
        End Property

        ''' <summary>
        ''' Fills every table and total for the selected dates. The six fill calls add rows to
        ''' tables created by GenerateDataTableStructure, so that method must run first. Data is
        ''' built here, before those calls, because GenerateDataTotalSalesToAccountFor adds a row to
        ''' it for each category it reports.
        ''' </summary>
        Protected Overrides Sub GenerateData()
            'define a new table. Each row will contain a sales category, its sales amount and its cost of sales
            Me.Data = New DataTable("SalesReconciliationSalesToAccountFor")
            Dim salesCategoryNameColumn As New DataColumn("SalesCategoryName", GetType(String))
            Dim salesTotalAmountColumn As New DataColumn("TotalSalesAmount", GetType(Double))
            Dim costOfSalesAmountColumn As New DataColumn("CostOfSales", GetType(Double))
            With Me.Data
                .Columns.Add(salesCategoryNameColumn)
                .Columns.Add(salesTotalAmountColumn)
                .Columns.Add(costOfSalesAmountColumn)
            End With

            ' Each call reads the dates itself and writes only to its own table. The exceptions
            ' are the first two: the first also fills Data and sets TotalCostOfSales, and the
            ' second sets TotalSalesAccountedFor.
            GenerateDataTotalSalesToAccountFor()
            GenerateDataTotalSalesAccountedFor()
            GenerateDataLabourCategorySalesDetail()
            GenerateDataCashPaidOutDetail()
            GenerateDataAccountsReceivableChargesDetail()
            GenerateDataAccountsReceivableCollectionDetail()

            ' The remaining totals come from separate SqlHelper queries over the same date range,
            ' not from the rows built above.
            Dim SqlHelper As SqlHelper = New SqlHelper(ConnectionString, SiteId)
            Dim ParameterControl As ReconciliationParameterUserControl = CType(Me.ParameterControl, ReconciliationParameterUserControl)
            Dim StartDate As Date = ParameterControl.StartDate
            Dim EndDate As Date = ParameterControl.EndDate
            TotalSales = SqlHelper.GetTotalSalesToAccountForAmount(StartDate, EndDate)
            TotalTax1Collected = SqlHelper.GetTotalTax1CollectedAmount(StartDate, EndDate)
            TotalTax2Collected = SqlHelper.GetTotalTax2CollectedAmount(StartDate, EndDate)
            TotalAccountsReceivableCollectionsCredits = SqlHelper.GetTotalAccountsReceivableCollectionsCreditsAmount(StartDate, EndDate)

            ' Base processing runs last, once Data and all totals are in place.
            MyBase.GenerateData()
        End Sub

        ''' <summary>
        ''' Creates fresh, empty tables with fixed column sets for all six subreports. Each call
        ''' replaces the previous table, so rows from an earlier run are dropped. Data itself is
        ''' created in GenerateData, not here.
        ''' </summary>
        Protected Overrides Sub GenerateDataTableStructure()
            GenerateDataTableStructureTotalSalesToAccountFor()
            GenerateDataTableStructureLabourSalesCategoryDetail()
            GenerateDataTableStructureTotalSalesAccountedFor()
            GenerateDataTableStructureAccountsReceivableChargeDetail()
            GenerateDataTableStructureAccountsReceivableCollectionDetail()
            GenerateDataTableStructurePaidOutDetail()

            MyBase.GenerateDataTableStructure()
        End Sub

        ''' <summary>
        ''' Two columns: the payment type label and the amount counted for it. Rows are added by
        ''' GenerateDataTotalSalesAccountedFor.
        ''' </summary>
        Private Sub GenerateDataTableStructureTotalSalesAccountedFor()

            ' define a new table. Each row will contain a sales category, its sales amount and its cost of sales
            TotalSalesAccountedForSubreport = New DataTable("SalesReconciliationSalesAccountedFor")
            Dim checkoutTypeColumn As New DataColumn("CheckoutType", GetType(String))
            Dim amountAccountedForColumn As New DataColumn("AmountAccountedFor", GetType(Double))

            With TotalSalesAccountedForSubreport
                .Columns.Add(checkoutTypeColumn)
                .Columns.Add(amountAccountedForColumn)
            End With
        End Sub

        ''' <summary>
        ''' The data adapter matches result columns to these columns by name, so the names must
        ''' equal the column names in the collection query. Id receives the query's Customers.Id,
        ''' and Name receives TransactionTypes.Name.
        ''' </summary>
        Private Sub GenerateDataTableStructureAccountsReceivableCollectionDetail()
            AccountsReceivableCollectionDetailSubreport = New DataTable
            Dim AcountsReceivableCollectionDetailId As New DataColumn("Id", GetType(Integer))
            Dim AcountsReceivableCollectionDetailAmount As New DataColumn("Amount", GetType(Double))
            Dim AcountsReceivableCollectionDetailTransactionDate As New DataColumn("TransactionDate", GetType(Date))
            Dim AcountsReceivableCollectionDetailReference As New DataColumn("Reference", GetType(String))
            Dim AcountsReceivableCollectionDetailMethodOfPayment As New DataColumn("MethodOfPayment", GetType(String))
            Dim AcountsReceivableCollectionDetailCreditCard As New DataColumn("CreditCardName", GetType(String))
            Dim AcountsReceivableCollectionDetailReceiptNumber As New DataColumn("ReceiptNumber", GetType(String))
            Dim AcountsReceivableCollectionDetailCustomerFirstName As New DataColumn("FirstName", GetType(String))
            Dim AcountsReceivableCollectionDetailCustomerLastName As New DataColumn("LastName", GetType(String))
            Dim AcountsReceivableCollectionDetailTransactionTypeName As New DataColumn("Name", GetType(String))
            Dim AcountsReceivableCollectionDetailCustomerId As New DataColumn("CreditCardId", GetType(String))

            With AccountsReceivableCollectionDetailSubreport
                .Columns.Add(AcountsReceivableCollectionDetailId)
                .Columns.Add(AcountsReceivableCollectionDetailTransactionDate)
                .Columns.Add(AcountsReceivableCollectionDetailAmount)
                .Columns.Add(AcountsReceivableCollectionDetailReference)
                .Columns.Add(AcountsReceivableCollectionDetailMethodOfPayment)
                .Columns.Add(AcountsReceivableCollectionDetailCreditCard)
                .Columns.Add(AcountsReceivableCollectionDetailReceiptNumber)
                .Columns.Add(AcountsReceivableCollectionDetailCustomerFirstName)
                .Columns.Add(AcountsReceivableCollectionDetailCustomerLastName)
                .Columns.Add(AcountsReceivableCollectionDetailTransactionTypeName)
                .Columns.Add(AcountsReceivableCollectionDetailCustomerId)
            End With
        End Sub

        ''' <summary>
        ''' Column names match the PaidOuts fields that GenerateDataCashPaidOutDetail copies one by
        ''' one.
        ''' </summary>
        Private Sub GenerateDataTableStructurePaidOutDetail()
            TotalCashPaidOutSubreport = New DataTable("PaidOuts")
            Dim CashPaidOutId As New DataColumn("Id", GetType(Integer))
            Dim CashPaidOutTransactionDate As New DataColumn("TransactionDate", GetType(Date))
            Dim CashPaidOutAmount As New DataColumn("Amount", GetType(Double))
            Dim CashPaidOutReference As New DataColumn("Reference", GetType(String))
            Dim CashPaidOutSiteId As New DataColumn("SiteId", GetType(Integer))
            Dim CashPaidOutPayee As New DataColumn("Payee", GetType(String))
            Dim CashPaidOutComment As New DataColumn("Comment", GetType(String))
            Dim CashPaidOutTax1 As New DataColumn("Tax1", GetType(Double))
            Dim CashPaidOutTax2 As New DataColumn("Tax2", GetType(Double))
            Dim CashPaidOutSubtotal As New DataColumn("Subtotal", GetType(Double))

            With TotalCashPaidOutSubreport
                .Columns.Add(CashPaidOutId)
                .Columns.Add(CashPaidOutTransactionDate)
                .Columns.Add(CashPaidOutAmount)
                .Columns.Add(CashPaidOutReference)
                .Columns.Add(CashPaidOutSiteId)
                .Columns.Add(CashPaidOutPayee)
                .Columns.Add(CashPaidOutComment)
                .Columns.Add(CashPaidOutTax1)
                .Columns.Add(CashPaidOutTax2)
                .Columns.Add(CashPaidOutSubtotal)
            End With
        End Sub

        ''' <summary>
        ''' Filled by name matching against the charge query, which selects exactly these eight
        ''' columns.
        ''' </summary>
        Private Sub GenerateDataTableStructureAccountsReceivableChargeDetail()
            AccountsReceivableChargeDetailSubreport = New DataTable
            Dim AcountsReceivableChargeDetailId As New DataColumn("Id", GetType(Integer))
            Dim AcountsReceivableChargeDetailAmount As New DataColumn("Amount", GetType(Double))
            Dim AcountsReceivableChargeDetailTransactionDate As New DataColumn("TransactionDate", GetType(Date))
            Dim AcountsReceivableChargeDetailReference As New DataColumn("Reference", GetType(String))
            Dim AcountsReceivableChargeDetailSite As New DataColumn("SiteId", GetType(Integer))
            Dim AcountsReceivableChargeDetailCustomerFirstName As New DataColumn("FirstName", GetType(String))
            Dim AcountsReceivableChargeDetailCustomerLastName As New DataColumn("LastName", GetType(String))
            Dim AcountsReceivableChargeDetailTransactionTypeName As New DataColumn("Name", GetType(String))

            With AccountsReceivableChargeDetailSubreport
                .Columns.Add(AcountsReceivableChargeDetailId)
                .Columns.Add(AcountsReceivableChargeDetailTransactionDate)
                .Columns.Add(AcountsReceivableChargeDetailAmount)
                .Columns.Add(AcountsReceivableChargeDetailReference)
                .Columns.Add(AcountsReceivableChargeDetailSite)
                .Columns.Add(AcountsReceivableChargeDetailCustomerFirstName)
                .Columns.Add(AcountsReceivableChargeDetailCustomerLastName)
                .Columns.Add(AcountsReceivableChargeDetailTransactionTypeName)
            End With
        End Sub

        ''' <summary>
        ''' Description and LabourTotal match the aliases in the labour query.
        ''' </summary>
        Private Sub GenerateDataTableStructureLabourSalesCategoryDetail()
            ' define a new table. Each row will contain a sales category, its sales amount and its cost of sales
            LabourCategorySalesDetailSubreport = New DataTable("SalesReconciliationLabourSalesDetail")
            Dim labourDescriptionColumn As New DataColumn("Description", GetType(String))
            Dim labourAmountColumn As New DataColumn("LabourTotal", GetType(Double))

            With LabourCategorySalesDetailSubreport
                .Columns.Add(labourDescriptionColumn)
                .Columns.Add(labourAmountColumn)

            End With
        End Sub

        ''' <summary>
        ''' Same table name and columns as the Data table created in GenerateData; both receive
        ''' identical rows from GenerateDataTotalSalesToAccountFor.
        ''' </summary>
        Private Sub GenerateDataTableStructureTotalSalesToAccountFor()
            ' define a new table. Each row will contain a sales category, its sales amount and its cost of sales
            TotalSalesToAccountForSubreport = New DataTable("SalesReconciliationSalesToAccountFor")
            Dim salesCategoryNameColumn As New DataColumn("SalesCategoryName", GetType(String))
            Dim salesTotalAmountColumn As New DataColumn("TotalSalesAmount", GetType(Double))
            Dim costOfSalesAmountColumn As New DataColumn("CostOfSales", GetType(Double))

            With TotalSalesToAccountForSubreport
                .Columns.Add(salesCategoryNameColumn)
                .Columns.Add(salesTotalAmountColumn)
                .Columns.Add(costOfSalesAmountColumn)
            End With
        End Sub

        ''' <summary>
        ''' Copies every PaidOuts row for this site whose TransactionDate lies within the selected
        ''' dates into TotalCashPaidOutSubreport. Each field passes through a SqlWrapper conversion
        ''' so its value fits the column types declared in GenerateDataTableStructurePaidOutDetail.
        ''' </summary>
        Private Sub GenerateDataCashPaidOutDetail()
            Dim parameterFormObject As ReconciliationParameterUserControl = CType(Me.ParameterControl, ReconciliationParameterUserControl)
            Dim reader As SqlDataReader
            Dim StartDate As Date = parameterFormObject.StartDate
            Dim EndDate As Date = parameterFormObject.EndDate

            Dim commandText As String = "SELECT * FROM PaidOuts "
            commandText += "WHERE     (SiteID = " & CStr(SiteId) & ") "
            ' The start date goes through StartOfDay and the end date through EndOfDay. Both are
            ' embedded as literals in the SQL text and compared inclusively; the other queries
            ' here follow the same pattern.
            commandText += String.Format("AND (TransactionDate >= {0}) ", StartOfDay(StartDate).ToSqlDateTime)
            commandText += String.Format("AND (TransactionDate <= {0}) ", EndOfDay(EndDate).ToSqlDateTime)

            Dim helper As SqlHelper = New SqlHelper(ConnectionString, SiteId)
            reader = helper.GetReader(commandText)

            ' With no paid-outs the loop is skipped, the table stays empty and the reader is still
            ' closed below.
            If reader.HasRows Then
                While reader.Read
                    Dim newRow As DataRow = TotalCashPaidOutSubreport.NewRow
                    ' Field2Long's result is stored in an Integer column, so the DataRow converts
                    ' it to the column type on assignment.
                    newRow.Item("Id") = SqlWrapper.Field2Long(reader.Item("Id"))
                    newRow.Item("TransactionDate") = SqlWrapper.Field2Date(reader.Item("TransactionDate"))
                    newRow.Item("SiteId") = SqlWrapper.Field2Long(reader.Item("SiteId"))
                    newRow.Item("Amount") = SqlWrapper.Field2Curr(reader.Item("Amount"))
                    newRow.Item("Reference") = SqlWrapper.Field2Str(reader.Item("Reference"))
                    newRow.Item("Payee") = SqlWrapper.Field2Str(reader.Item("Payee"))
                    newRow.Item("Comment") = SqlWrapper.Field2Str(reader.Item("Comment"))
                    newRow.Item("Tax1") = SqlWrapper.Field2Curr(reader.Item("Tax1"))
                    newRow.Item("Tax2") = SqlWrapper.Field2Curr(reader.Item("Tax2"))
                    newRow.Item("Subtotal") = SqlWrapper.Field2Curr(reader.Item("Subtotal"))

                    TotalCashPaidOutSubreport.Rows.Add(newRow)
                End While
            End If
            ' Closed outside the If so the reader is released whether or not any rows were read.
            reader.Close()
        End Sub

        ''' <summary>
        ''' Loads interest and prepayment receipt transactions for this site and dates into
        ''' AccountsReceivableCollectionDetailSubreport through a data adapter. The adapter maps
        ''' result columns to table columns by name.
        ''' </summary>
        Private Sub GenerateDataAccountsReceivableCollectionDetail()
            Dim parameterFormObject As ReconciliationParameterUserControl = CType(Me.ParameterControl, ReconciliationParameterUserControl)

            Dim StartDate As Date = parameterFormObject.StartDate
            Dim EndDate As Date = parameterFormObject.EndDate

            Dim commandText As String = String.Empty
            commandText += "SELECT     TransactionArHeader.TransactionDate, TransactionArHeader.Amount, TransactionArHeader.Reference, "
            ' MethodOfPayment is the card name when the transaction's card id is above zero, and
            ' otherwise the payment type's friendly name; a CreditCardId of 0 gives the
            ' PaymentTypes name.
            commandText += "                      CASE WHEN TransactionArHeader.CreditCardId > 0 THEN CreditCards.Name ELSE PaymentTypes.FriendlyName END AS MethodOfPayment,  "
            commandText += "                      TransactionArHeader.ReceiptNumber, Customers.FirstName, Customers.LastName, TransactionTypes.Name, Customers.Id, CreditCards.Name AS CreditCardName,  "
            commandText += "                      TransactionArHeader.CreditCardId "
            commandText += "FROM         TransactionArHeader INNER JOIN "
            commandText += "                      TransactionTypes ON TransactionArHeader.TransactionTypeId = TransactionTypes.Id INNER JOIN "
            commandText += "                      Customers ON TransactionArHeader.CustomerId = Customers.Id INNER JOIN "
            ' The left join on CreditCards keeps transactions with no matching card, whose
            ' CreditCardName is then null. The inner joins drop rows lacking a matching
            ' transaction type, customer or payment type.
            commandText += "                      PaymentTypes ON TransactionArHeader.PaymentTypeId = PaymentTypes.Id LEFT OUTER JOIN "
            commandText += "                      CreditCards ON TransactionArHeader.CreditCardId = CreditCards.Id "
            ' The IN list holds the ids that GetId returns for the two transaction kinds, joined
            ' with commas.
            commandText += String.Format("WHERE     (TransactionTypes.Id IN ({0})) ", String.Join(",", New Object() {GetId(TransactionTypeKind.Interest), GetId(TransactionTypeKind.PrepaymentReceipt)}))
            commandText += " AND     (TransactionArHeader.SiteID = " & CStr(SiteId) & ") "
            commandText += String.Format("AND (TransactionArHeader.TransactionDate >= {0}) ", StartOfDay(StartDate).ToSqlDateTime)
            commandText += String.Format("AND (TransactionArHeader.TransactionDate <= {0}) ", EndOfDay(EndDate).ToSqlDateTime)

            Dim sqlConnect As New SqlConnection(ConnectionString)
            Dim adapter As New SqlDataAdapter(commandText, sqlConnect)

            ' Fill opens the connection itself when it is closed and leaves it closed afterwards,
            ' so no explicit Open is needed.
            adapter.Fill(AccountsReceivableCollectionDetailSubreport)

            sqlConnect.Close()
            sqlConnect.Dispose()
        End Sub

        ''' <summary>
        ''' Loads charge transactions within the dates, with the customer's first and last name and
        ''' the transaction type name, into AccountsReceivableChargeDetailSubreport.
        ''' </summary>
        Private Sub GenerateDataAccountsReceivableChargesDetail()
            Dim parameterFormObject As ReconciliationParameterUserControl = CType(Me.ParameterControl, ReconciliationParameterUserControl)

            Dim StartDate As Date = parameterFormObject.StartDate
            Dim EndDate As Date = parameterFormObject.EndDate

            Dim commandText As String = "SELECT     TransactionArHeader.Id, "
            commandText += "TransactionArHeader.TransactionDate, TransactionArHeader.Amount, "
            commandText += "TransactionArHeader.Reference, TransactionArHeader.SiteId, "
            commandText += "Customers.FirstName, Customers.LastName, "
            commandText += "TransactionTypes.Name "
            commandText += "FROM         TransactionArHeader INNER JOIN "
            commandText += "Customers ON TransactionArHeader.CustomerId = Customers.Id INNER JOIN "
            commandText += "TransactionTypes ON TransactionArHeader.TransactionTypeId = TransactionTypes.Id "
            ' The IN list holds only the id that GetId returns for the Charge kind.
            commandText += String.Format("WHERE     (TransactionTypes.Id IN ({0})) ", String.Join(",", New Object() {GetId(TransactionTypeKind.Charge)}))
            commandText += String.Format("AND (TransactionArHeader.TransactionDate >= {0}) ", StartOfDay(StartDate).ToSqlDateTime)
            commandText += String.Format("AND (TransactionArHeader.TransactionDate <= {0}) ", EndOfDay(EndDate).ToSqlDateTime)

            Dim sqlConnect As New SqlConnection(ConnectionString)
            Dim adapter As New SqlDataAdapter(commandText, sqlConnect)
            adapter.Fill(AccountsReceivableChargeDetailSubreport)

            sqlConnect.Close()
            sqlConnect.Dispose()

        End Sub


        ''' <summary>
        ''' Sums labour line totals per labour item description over this site's orders whose
        ''' DocumentDate falls in the range and whose status is closed sale, in progress, scheduled
        ''' or no sale.
        ''' </summary>
        Private Sub GenerateDataLabourCategorySalesDetail()
            Dim parameterFormObject As ReconciliationParameterUserControl = CType(Me.ParameterControl, ReconciliationParameterUserControl)
            Dim StartDate As Date = parameterFormObject.StartDate
            Dim EndDate As Date = parameterFormObject.EndDate

            Dim commandText As String = String.Empty
            commandText = "SELECT     SUM(OrderDetailServiceLabour.LineTotal) AS LabourTotal, LabourItems.Description AS Description "
            commandText += "FROM         OrderHeader INNER JOIN "
            ' The left join keeps labour lines whose LabourItemId has no LabourItems row; those
            ' lines group together under a null Description.
            commandText += "OrderDetailServiceLabour ON OrderHeader.Id = OrderDetailServiceLabour.OrderHeaderId LEFT OUTER JOIN "
            commandText += "LabourItems ON OrderDetailServiceLabour.LabourItemId = LabourItems.Id "
            commandText += "WHERE     (OrderHeader.SiteID = " & CStr(SiteId) & ") "
            commandText += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartOfDay(StartDate).ToSqlDateTime)
            commandText += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndOfDay(EndDate).ToSqlDateTime)
            ' Each status enum value is converted to its integer and then to text to form a
            ' comma-separated IN list.
            commandText += String.Format("AND (OrderHeader.StatusId in ({0})) ", String.Join(",", {CStr(CInt(OrderStatus.ClosedSale)), CStr(CInt(OrderStatus.InProgress)), CStr(CInt(OrderStatus.Scheduled)), CStr(CInt(OrderStatus.NoSale))}))
            commandText += "GROUP BY LabourItems.Description "

            Dim sqlConnect As New SqlConnection(ConnectionString)
            Dim adapter As New SqlDataAdapter(commandText, sqlConnect)

            ' Produces one row per distinct description, matched to the Description and
            ' LabourTotal columns by alias.
            adapter.Fill(LabourCategorySalesDetailSubreport)

            sqlConnect.Close()
            sqlConnect.Dispose()

        End Sub

        ''' <summary>
        ''' Adds one row per fixed payment type with the amount collected for it, then one row per
        ''' credit card of the site, then a cash paid out row. TotalSalesAccountedFor is accumulated
        ''' along the way.
        ''' </summary>
        Private Sub GenerateDataTotalSalesAccountedFor()

            Dim parameterFormObject As ReconciliationParameterUserControl = CType(Me.ParameterControl, ReconciliationParameterUserControl)
            Dim StartDate As Date = parameterFormObject.StartDate
            Dim EndDate As Date = parameterFormObject.EndDate

            Dim helper As New SqlHelper(ConnectionString, SiteId)
            ' The last argument is 0 for these non-card kinds. The card loop below passes
            ' PaymentTypeKind.CreditCard with each card's Id instead.
            Dim cashCollectedAmount As Double = helper.GetTotalCheckoutReceiptsAccountedFor(PaymentTypeKind.Cash, StartDate, EndDate, 0)
            Dim chequeCollectedAmount As Double = helper.GetTotalCheckoutReceiptsAccountedFor(PaymentTypeKind.Cheque, StartDate, EndDate, 0)
            Dim amexRecordedAmount As Double = helper.GetTotalCheckoutReceiptsAccountedFor(PaymentTypeKind.Amex, StartDate, EndDate, 0)
            Dim timExternalRecordedAmount As Double = helper.GetTotalCheckoutReceiptsAccountedFor(PaymentTypeKind.TimExternal, StartDate, EndDate, 0)
            Dim timInternalRecordedAmount As Double = helper.GetTotalCheckoutReceiptsAccountedFor(PaymentTypeKind.TimInternal, StartDate, EndDate, 0)
            ' Cash paid out is fetched once and used twice: it is subtracted in the cash row and
            ' shown as its own row at the end.
            Dim cashPaidOutAmount As Double = helper.GetTotalCashPaidOut(StartDate, EndDate)

            ' Rows appear in this order: cash, cheque, external, Amex, internal, then cards, then
            ' cash paid out. The order of the Dim lines above differs and has no effect on the
            ' rows.
            Dim cashCollectedDataRow As DataRow = TotalSalesAccountedForSubreport.NewRow
            cashCollectedDataRow.Item("CheckoutType") = MelriVio.PaymentTypeWrapper.GetItem(PaymentTypeKind.Cash).FriendlyName
            ' The cash row shows net cash; for example, 500 collected with 50 paid out gives 450.
            cashCollectedDataRow.Item("AmountAccountedFor") = cashCollectedAmount - cashPaidOutAmount
            TotalSalesAccountedForSubreport.Rows.Add(cashCollectedDataRow)

            Dim chequeCollectedDataRow As DataRow = TotalSalesAccountedForSubreport.NewRow
            chequeCollectedDataRow.Item("CheckoutType") = MelriVio.PaymentTypeWrapper.GetItem(PaymentTypeKind.Cheque).FriendlyName
            chequeCollectedDataRow.Item("AmountAccountedFor") = chequeCollectedAmount
            TotalSalesAccountedForSubreport.Rows.Add(chequeCollectedDataRow)

            Dim TimExternalRecordedDataRow As DataRow = TotalSalesAccountedForSubreport.NewRow
            TimExternalRecordedDataRow.Item("CheckoutType") = MelriVio.PaymentTypeWrapper.GetItem(PaymentTypeKind.TimExternal).FriendlyName
            TimExternalRecordedDataRow.Item("AmountAccountedFor") = timExternalRecordedAmount
            TotalSalesAccountedForSubreport.Rows.Add(TimExternalRecordedDataRow)

            Dim amexRecordedDataRow As DataRow = TotalSalesAccountedForSubreport.NewRow
            amexRecordedDataRow.Item("CheckoutType") = MelriVio.PaymentTypeWrapper.GetItem(PaymentTypeKind.Amex).FriendlyName
            amexRecordedDataRow.Item("AmountAccountedFor") = amexRecordedAmount
            TotalSalesAccountedForSubreport.Rows.Add(amexRecordedDataRow)

            Dim TimInternalRecordedDataRow As DataRow = TotalSalesAccountedForSubreport.NewRow
            TimInternalRecordedDataRow.Item("CheckoutType") = MelriVio.PaymentTypeWrapper.GetItem(PaymentTypeKind.TimInternal).FriendlyName
            TimInternalRecordedDataRow.Item("AmountAccountedFor") = timInternalRecordedAmount
            TotalSalesAccountedForSubreport.Rows.Add(TimInternalRecordedDataRow)

            ' The running total starts from net cash. With the example above it holds 450 plus the
            ' other types until the paid-out amount is added back at the end.
            TotalSalesAccountedFor = cashCollectedAmount - cashPaidOutAmount + chequeCollectedAmount + timExternalRecordedAmount + amexRecordedAmount + timInternalRecordedAmount

            ' Lists the site's credit cards. Each card becomes its own row with the amount the
            ' helper returns for its Id, even when that amount is zero.
            Dim commandText As String = String.Format("SELECT Name, Id FROM CreditCards WHERE SiteId = {0}", SiteId)
            Dim Reader As SqlDataReader = helper.GetReader(commandText)

            If Reader.HasRows Then
                While Reader.Read
                    Dim TypeName As String = SqlWrapper.Field2Str(Reader.Item("Name"))
                    Dim TypeId As Integer = SqlWrapper.Field2Long(Reader.Item("Id"))
                    Dim creditTypeAmount As Double = helper.GetTotalCheckoutReceiptsAccountedFor(PaymentTypeKind.CreditCard, StartDate, EndDate, TypeId)
                    Dim newRow As DataRow = TotalSalesAccountedForSubreport.NewRow
                    newRow.Item("CheckoutType") = TypeName
                    newRow.Item("AmountAccountedFor") = creditTypeAmount
                    TotalSalesAccountedForSubreport.Rows.Add(newRow)
                    ' Each card's amount joins the running total.
                    TotalSalesAccountedFor = TotalSalesAccountedFor + creditTypeAmount

                End While
            End If
            Reader.Close()
            Dim cashPaidOutDataRow As DataRow = TotalSalesAccountedForSubreport.NewRow
            cashPaidOutDataRow.Item("CheckoutType") = My.Resources.Resources.CashPaidOut
            cashPaidOutDataRow.Item("AmountAccountedFor") = cashPaidOutAmount
            ' Adding the paid-out amount back cancels the subtraction in the cash row, so the
            ' total counts gross cash. In the example, 450 + 50 gives back the 500 collected, on
            ' top of the cheque, external, Amex, internal and card amounts.
            TotalSalesAccountedFor = TotalSalesAccountedFor + cashPaidOutAmount
            TotalSalesAccountedForSubreport.Rows.Add(cashPaidOutDataRow)


        End Sub

        ''' <summary>
        ''' Walks every sales category of the site in Id order and totals its stock, labour and
        ''' other sales and costs over the dates. Categories with non-zero sales are recorded in
        ''' both TotalSalesToAccountForSubreport and Data, while TotalCostOfSales sums the costs of
        ''' all categories.
        ''' </summary>
        Private Sub GenerateDataTotalSalesToAccountFor()
            Dim parameterFormObject As ReconciliationParameterUserControl = CType(Me.ParameterControl, ReconciliationParameterUserControl)
            Dim StartDate As Date = parameterFormObject.StartDate
            Dim EndDate As Date = parameterFormObject.EndDate

            Dim helper As SqlHelper = New SqlHelper(ConnectionString, SiteId)

            Dim commandText As String = String.Format("SELECT Id, Name FROM SalesCategories WHERE SiteId = {0}", SiteId)
            commandText += " ORDER BY Id"
            Dim Reader As SqlDataReader = helper.GetReader(commandText)

            Dim salesCategoryId As Integer = 0
            ' Site setting naming the category that also receives the shop supplies sales taken
            ' from the order headers.
            Dim ShopSuppliesSalesCategoryId As Integer = CurrentSite.Setting.ShopSuppliesSalesCategoryId

            Dim categorySales As Double = 0
            Dim totalStockSales As Double = 0
            Dim totalStockSalesCost As Double = 0
            Dim categoryCostOfSales As Double = 0
            Dim totalLabourSales As Double = 0
            Dim totalLabourSalesCost As Double = 0
            Dim totalOtherSales As Double = 0
            Dim totalOtherSalesCost As Double = 0
            Dim ShopSuppliesSales As Double = 0

            ' Reset so that a repeated GenerateData does not add to the previous run's cost.
            TotalCostOfSales = 0

            If Reader.HasRows Then
                While Reader.Read
                    salesCategoryId = CInt(Reader.Item("Id"))
                    totalStockSales = helper.GetTotalStockSales(salesCategoryId, StartDate, EndDate)
                    totalLabourSales = helper.GetTotalLabourSales(salesCategoryId, StartDate, EndDate)
                    totalOtherSales = helper.GetTotalOtherSales(salesCategoryId, StartDate, EndDate)
                    categorySales = totalStockSales + totalLabourSales + totalOtherSales

                    totalStockSalesCost = helper.GetTotalStockCost(salesCategoryId, StartDate, EndDate)
                    totalOtherSalesCost = helper.GetTotalOtherCost(salesCategoryId, StartDate, EndDate)
                    totalLabourSalesCost = helper.GetTotalLabourCost(salesCategoryId, StartDate, EndDate)
                    categoryCostOfSales = totalStockSalesCost + totalLabourSalesCost + totalOtherSalesCost

                    ' Shop supplies sales are fetched for the whole period, not per category, and
                    ' added only to the category whose Id matches the setting; for example, stock
                    ' 200 plus shop supplies 40 gives 240 for that category. If no category
                    ' matches, the amount appears nowhere in this table.
                    If salesCategoryId = ShopSuppliesSalesCategoryId Then
                        ShopSuppliesSales = CDbl(helper.GetTotalShopSuppliesSalesFromOrderHeader(StartDate, EndDate))
                        categorySales = categorySales + ShopSuppliesSales
                    End If

                    ' Categories whose sales total exactly zero get no row, yet their cost is
                    ' still added to TotalCostOfSales below. For example, a category with 0 sales
                    ' and 10 cost adds 10 to the total but shows no line.
                    If categorySales <> 0 Then
                        Dim newRow As DataRow = TotalSalesToAccountForSubreport.NewRow
                        newRow.Item("SalesCategoryName") = Reader.Item("Name")
                        newRow.Item("TotalSalesAmount") = categorySales
                        newRow.Item("CostOfSales") = categoryCostOfSales
                        Dim newDataRow As DataRow = Me.Data.NewRow
                        newDataRow.Item("SalesCategoryName") = Reader.Item("Name")
                        ' Same value as categorySales, written out from its parts.
                        newDataRow.Item("TotalSalesAmount") = totalStockSales + totalLabourSales + totalOtherSales + ShopSuppliesSales
                        newDataRow.Item("CostOfSales") = totalStockSalesCost + totalLabourSalesCost + totalOtherSalesCost

                        TotalSalesToAccountForSubreport.Rows.Add(newRow)
                        Me.Data.Rows.Add(newDataRow)
                    End If
                    TotalCostOfSales = TotalCostOfSales + categoryCostOfSales

                    'reset variables to 0
                    categorySales = 0
                    categoryCostOfSales = 0
                    totalStockSales = 0
                    totalLabourSales = 0
                    totalOtherSales = 0
                    totalStockSalesCost = 0
                    totalOtherSalesCost = 0
                    totalLabourSalesCost = 0
                    ' ShopSuppliesSales must be cleared because it is assigned only for the
                    ' matching category but is read in every later row's TotalSalesAmount. The
                    ' other values are overwritten on each pass anyway.
                    ShopSuppliesSales = 0

                End While
            End If
            Reader.Close()
            ' When no category qualifies, Data receives one placeholder row with an empty name and
            ' zero amounts so it is never empty. The subreport table gets no such row.
            If Me.Data.Rows.Count = 0 Then
                Dim DataRow As DataRow = Me.Data.NewRow
                DataRow(0) = ""
                DataRow(1) = 0
                DataRow(2) = 0
                Me.Data.Rows.Add(DataRow)
            End If
        End Sub

        ''' <summary>
        ''' Binds each table to the subreport of the given name. These names must match the
        ''' subreport names in the layout, and several of them differ from the property names.
        ''' </summary>
        Protected Overrides Sub SetSubreportDataSource()

            UpdateSubReportDataSource("SalesToAccountForSubreport", TotalSalesToAccountForSubreport)
            UpdateSubReportDataSource("SalesAccountedForSubreport", TotalSalesAccountedForSubreport)
            UpdateSubReportDataSource("LabourSalesDetailSubreport", LabourCategorySalesDetailSubreport)
            UpdateSubReportDataSource("TotalCashPaidOutSubreport", TotalCashPaidOutSubreport)
            UpdateSubReportDataSource("AccountsReceivableChargeDetail", AccountsReceivableChargeDetailSubreport)
            UpdateSubReportDataSource("AccountsReceivableCollectionDetail", AccountsReceivableCollectionDetailSubreport)

            MyBase.SetSubreportDataSource()
        End Sub

        ''' <summary>
        ''' Passes the totals stored by GenerateData. If called before GenerateData has run for the
        ''' current dates, it sends zeros or the values from an earlier run.
        ''' </summary>
        Public Overrides Sub SetParameters(ByVal viewer As CrystalDecisions.Windows.Forms.CrystalReportViewer)
            MyBase.SetParameterValue("TotalSales", Me.TotalSales, viewer)
            MyBase.SetParameterValue("TotalTax1Collected", Me.TotalTax1Collected, viewer)
            MyBase.SetParameterValue("TotalTax2Collected", Me.TotalTax2Collected, viewer)
            ' The parameter name in the layout differs from the property name; the collections
            ' credits total goes here.
            MyBase.SetParameterValue("TotalAccountsReceivableCollections", Me.TotalAccountsReceivableCollectionsCredits, viewer)
            MyBase.SetParameterValue("TotalSalesAccountedFor", Me.TotalSalesAccountedFor, viewer)
            MyBase.SetParameterValue("CostOfSales", TotalCostOfSales, viewer)
            MyBase.SetParameters(viewer)
        End Sub

        ''' <summary>
        ''' Puts the parameter control's description of the chosen filter into the
        ''' DocumentDateTextbox text object, then lets the base class set its own fields.
        ''' </summary>
        Protected Overrides Sub SetCustomReportFields()
            Me.SetTextObjectText("DocumentDateTextbox", Me.ParameterControl.SelectedFilterDescription)
            MyBase.SetCustomReportFields()
        End Sub

    End Class
End Namespace
