' Builds the data and field settings for a customer sales document report: one header row for an
' order plus four detail tables for its attention items, other items, labour lines and stock
' lines. GenerateDataTableStructure creates the empty header table and the four detail tables.
' GenerateData then fills them from the database and works out the paid and due amounts.
' SetSubreportDataSource binds each detail table to its subreport by name, and
' SetCustomReportFields sets labels, visibility and footer text from tax, document-type and site
' settings. DocumentCustomerStyle1 is one concrete layout: it supplies its own report object,
' thumbnail and description text.
Imports MelriVio.Data
Imports System.Data.SqlClient

Namespace Sales

''' <summary>
''' Base for customer invoice and order layouts. Every query reads OrderHeaderId through the
''' overridable property, so a subclass that overrides it controls which order is loaded. The Fill
''' calls write into tables that GenerateDataTableStructure creates, so that method has to run
''' before GenerateData.
''' </summary>
Public Class CustomerInvoiceBase
    Inherits CompanyHeaderReportBase


#Region " Private Declarations "

    ''' <summary>
    ''' Used only when a subclass does not override OrderHeaderId; DocumentCustomerStyle1 keeps its
    ''' own field instead.
    ''' </summary>
    Private _OrderHeaderId As Integer
    Private _NeedAttentionDataTable As DataTable
    ''' <summary>
    ''' The numbered tables back OtherDetailDataTable (2), LabourDetailDataTable (3) and
    ''' StockDetailDataTable (4).
    ''' </summary>
    Private _MySubreportTable2 As DataTable
    Private _MySubreportTable3 As DataTable
    Private _MySubreportTable4 As DataTable
    Private _SortBy As String
    Private _AsAtDate As Date

    ''' <summary>
    ''' Set near the end of GenerateData from the helper's GetDisclaimer lookup for the current
    ''' order.
    ''' </summary>
    Private _Disclaimer As String

#End Region

#Region " Public Declarations "

    ''' <summary>
    ''' Overridable so a derived report can keep the id in its own field; base code always reads it
    ''' through this property.
    ''' </summary>
    Public Overridable Property OrderHeaderId() As Integer
        Get
            Return _OrderHeaderId
        End Get
        Set(ByVal value As Integer)
            _OrderHeaderId = value
        End Set
    End Property

    ''' <summary>
    ''' False here, so GenerateSalesDocumentNeedAttentionDetail uses the filtered customer query and
    ''' SetCustomReportFields builds the footer. A derived technician layout can override it to take
    ''' the other branches.
    ''' </summary>
    Public Overridable ReadOnly Property TechnicianCopy() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Created by GenerateDataTableStructure and filled by
    ''' GenerateSalesDocumentNeedAttentionDetail; until the first of these runs it is Nothing.
    ''' </summary>
    Public Property NeedAttentionDataTable() As DataTable
        Get
            Return _NeedAttentionDataTable
        End Get
        Set(ByVal value As DataTable)
            _NeedAttentionDataTable = value
        End Set
    End Property

    Public Property OtherDetailDataTable() As DataTable
        Get
            Return _MySubreportTable2
        End Get
        Set(ByVal value As DataTable)
            _MySubreportTable2 = value
        End Set
    End Property

    Public Property LabourDetailDataTable() As DataTable
        Get
            Return _MySubreportTable3
        End Get
        Set(ByVal value As DataTable)
            _MySubreportTable3 = value
        End Set
    End Property

    Public Property StockDetailDataTable() As DataTable
        Get
            Return _MySubreportTable4
        End Get
        Set(ByVal value As DataTable)
            _MySubreportTable4 = value
        End Set
    End Property

    Public Property SortBy() As String
        Get
            Return _SortBy
        End Get
        Set(ByVal Value As String)
            _SortBy = Value
        End Set
    End Property

    Public Property AsAtDate() As Date
        Get
            Return _AsAtDate
        End Get
        Set(ByVal value As Date)
            _AsAtDate = value
        End Set
    End Property

    Public Property Disclaimer() As String
        Get
            Return _Disclaimer
        End Get
        Set(ByVal value As String)
            _Disclaimer = value
        End Set
    End Property

#End Region

#Region " Public Methods - Data Table Builders "

    ''' <summary>
    ''' Returns a new, empty table whose columns match by name the ones selected in
    ''' GenerateSalesDocumentServiceLabourDetail; Fill maps result columns to table columns by name.
    ''' </summary>
    Public Function BuildSalesDocumentServiceLabourDetail() As DataTable

        Dim objSalesDocumentLabourDetailTable As New DataTable("SalesDocumentLabourDetail")

        Dim objDtcOrderMasterServiceLabour As DataColumn
        Dim objDtcServiceLabourDateIn As DataColumn
        Dim objDtcServiceLabourDescription As DataColumn
        Dim objDtcServiceLabourUnits As DataColumn
        Dim objDtcServiceLabourPrice As DataColumn
        Dim objDtcServiceLabourLineTotal As DataColumn

        objDtcOrderMasterServiceLabour = New DataColumn("OrderHeaderID", GetType(Int32))
        ' The column is named Name, and the labour query fills it from Technicians.Name.
        objDtcServiceLabourDateIn = New DataColumn("Name", GetType(String))
        objDtcServiceLabourDescription = New DataColumn("Description", GetType(String))
        objDtcServiceLabourUnits = New DataColumn("Units", GetType(Double))
        objDtcServiceLabourPrice = New DataColumn("Price", GetType(Double))
        objDtcServiceLabourLineTotal = New DataColumn("LineTotal", GetType(Double))

        With objSalesDocumentLabourDetailTable
            .Columns.Add(objDtcOrderMasterServiceLabour)
            .Columns.Add(objDtcServiceLabourDateIn)
            .Columns.Add(objDtcServiceLabourDescription)
            .Columns.Add(objDtcServiceLabourUnits)
            .Columns.Add(objDtcServiceLabourPrice)
            .Columns.Add(objDtcServiceLabourLineTotal)
        End With

        Return objSalesDocumentLabourDetailTable

    End Function

    ''' <summary>
    ''' Same shape as the labour table, but the other-items query selects no Name column, so Name
    ''' stays DBNull in these rows.
    ''' </summary>
    Public Function BuildSalesDocumentOtherDetail() As DataTable

        Dim objSalesDocumentOtherDetailTable As New DataTable("SalesDocumentOtherDetail")

        Dim objDtcOrderMasterOtherDetail As DataColumn
        Dim objDtcOtherDetailDateIn As DataColumn
        Dim objDtcOtherDetailDescription As DataColumn
        Dim objDtcOtherDetailUnits As DataColumn
        Dim objDtcOtherDetailPrice As DataColumn
        Dim objDtcOtherDetailLineTotal As DataColumn

        objDtcOrderMasterOtherDetail = New DataColumn("OrderHeaderID", GetType(Int32))
        objDtcOtherDetailDateIn = New DataColumn("Name", GetType(String))
        objDtcOtherDetailDescription = New DataColumn("Description", GetType(String))
        objDtcOtherDetailUnits = New DataColumn("Units", GetType(Double))
        objDtcOtherDetailPrice = New DataColumn("Price", GetType(Double))
        objDtcOtherDetailLineTotal = New DataColumn("LineTotal", GetType(Double))

        With objSalesDocumentOtherDetailTable
            .Columns.Add(objDtcOrderMasterOtherDetail)
            .Columns.Add(objDtcOtherDetailDateIn)
            .Columns.Add(objDtcOtherDetailDescription)
            .Columns.Add(objDtcOtherDetailUnits)
            .Columns.Add(objDtcOtherDetailPrice)
            .Columns.Add(objDtcOtherDetailLineTotal)
        End With

        Return objSalesDocumentOtherDetailTable

    End Function

    ''' <summary>
    ''' Column names match both queries in GenerateSalesDocumentNeedAttentionDetail, so either
    ''' branch fills the same table.
    ''' </summary>
    Public Function BuildSalesDocumentNeedAttention() As DataTable

        Dim objSalesDocumentNeedAttentionTable As New DataTable("SalesDocumentNeedAttention")

        Dim objDtcNeedAttentionId As DataColumn
        Dim objDtcNeedAttentionOrderMasterId As DataColumn
        Dim objDtcNeedAttentionSortOrder As DataColumn
        Dim objDtcNeedAttentionDescription As DataColumn
        Dim objDtcNeedAttentionComment As DataColumn
        Dim objDtcNeedAttentionResolved As DataColumn
        Dim objDtcNeedAttentionShowAlert As DataColumn
        Dim objDtcNeedAttentionPrintOnOrder As DataColumn

        objDtcNeedAttentionId = New DataColumn("Id", GetType(Int32))
        objDtcNeedAttentionOrderMasterId = New DataColumn("OrderHeaderID", GetType(Int32))
        objDtcNeedAttentionSortOrder = New DataColumn("SortOrder", GetType(Int16))
        objDtcNeedAttentionDescription = New DataColumn("Description", GetType(String))
        objDtcNeedAttentionComment = New DataColumn("Comment", GetType(String))
        objDtcNeedAttentionResolved = New DataColumn("Resolved", GetType(Boolean))
        objDtcNeedAttentionShowAlert = New DataColumn("ShowAlert", GetType(Boolean))
        objDtcNeedAttentionPrintOnOrder = New DataColumn("PrintOnOrder", GetType(Boolean))

        With objSalesDocumentNeedAttentionTable
            .Columns.Add(objDtcNeedAttentionId)
            .Columns.Add(objDtcNeedAttentionOrderMasterId)
            .Columns.Add(objDtcNeedAttentionSortOrder)
            .Columns.Add(objDtcNeedAttentionDescription)
            .Columns.Add(objDtcNeedAttentionComment)
            .Columns.Add(objDtcNeedAttentionResolved)
            .Columns.Add(objDtcNeedAttentionShowAlert)
            .Columns.Add(objDtcNeedAttentionPrintOnOrder)
        End With

        Return objSalesDocumentNeedAttentionTable

    End Function

    ''' <summary>
    ''' Like the labour table plus InternalCodeNumber, which the stock query takes from StockItems
    ''' through a left join, so it is DBNull when the line has no matching stock item.
    ''' </summary>
    Public Function BuildSalesDocumentStockDetail() As DataTable

        Dim objSalesDocumentStockDetailTable As New DataTable("SalesDocumentStockDetail")

        Dim objDtcOrderMasterStock As DataColumn
        Dim objDtcStockDateIn As DataColumn
        Dim objDtcStockDescription As DataColumn
        Dim objDtcStockUnits As DataColumn
        Dim objDtcStockPrice As DataColumn
        Dim objDtcStockLineTotal As DataColumn
        Dim objDtcStockCodeNumber As DataColumn

        objDtcOrderMasterStock = New DataColumn("OrderHeaderID", GetType(Int32))
        objDtcStockDateIn = New DataColumn("Name", GetType(String))
        objDtcStockDescription = New DataColumn("Description", GetType(String))
        objDtcStockUnits = New DataColumn("Units", GetType(Double))
        objDtcStockPrice = New DataColumn("Price", GetType(Double))
        objDtcStockCodeNumber = New DataColumn("InternalCodeNumber", GetType(String))
        objDtcStockLineTotal = New DataColumn("LineTotal", GetType(Double))

        With objSalesDocumentStockDetailTable
            .Columns.Add(objDtcOrderMasterStock)
            .Columns.Add(objDtcStockDateIn)
            .Columns.Add(objDtcStockDescription)
            .Columns.Add(objDtcStockUnits)
            .Columns.Add(objDtcStockPrice)
            .Columns.Add(objDtcStockCodeNumber)
            .Columns.Add(objDtcStockLineTotal)

        End With

        Return objSalesDocumentStockDetailTable

    End Function

#End Region

#Region " Protected Overrides Methods - Data Table Builders "

    ''' <summary>
    ''' Replaces Data and all four detail tables with new empty tables. Because Fill appends rows,
    ''' calling this before each GenerateData keeps rows from an earlier run out of the report.
    ''' </summary>
    Protected Overrides Sub GenerateDataTableStructure()

        ' Header table; column names must match the aliases in GenerateData's query for Fill to
        ' place values.
        Data = New DataTable("SalesDocumentHeader")

        Dim objDtcMasterId As New DataColumn("Id", GetType(Int32))
        Dim objDtcMasterDocumentNumber As DataColumn
        Dim objDtcMasterDocumentDate As DataColumn
        Dim objDtcMasterDocumentTypeId As DataColumn
        Dim objDtcMasterStatusId As DataColumn
        Dim objDtcMasterLastName As DataColumn
        Dim objDtcMasterFirstName As DataColumn
        Dim objDtcMasterAddress As DataColumn
        Dim objDtcMasterCity As DataColumn
        Dim objDtcMasterProvince As DataColumn
        Dim objDtcMasterPostalCode As DataColumn
        Dim objDtcMasterPhone1 As DataColumn
        Dim objDtcMasterPhone1Type As DataColumn
        Dim objDtcMasterPhone2 As DataColumn
        Dim objDtcMasterPhone2Type As DataColumn
        Dim objDtcMasterPhone3 As DataColumn
        Dim objDtcMasterPhone3Type As DataColumn
        Dim objDtcMasterContact As DataColumn
        Dim objDtcMasterTotalService As DataColumn
        Dim objDtcMasterTotalStock As DataColumn
        Dim objDtcMasterTotalOther As DataColumn
        Dim objDtcMasterTotalDiscount As DataColumn
        Dim objDtcMasterTotalShopSupplies As DataColumn
        Dim objDtcMasterSubTotal As DataColumn
        Dim objDtcMasterTax1 As DataColumn
        Dim objDtcMasterTax2 As DataColumn
        Dim objDtcMasterTotal As DataColumn
        Dim objDtcMasterMelriVio As DataColumn
        Dim objDtcMasterPurchaseOrderNumber As DataColumn
        Dim objDtcMasterVoidReason As DataColumn
        Dim objDtcMasterNotes As DataColumn
        Dim objDtcMasterPrintNotes As DataColumn
        Dim objDtcMasterServiceItemPlate As DataColumn
        Dim objDtcMasterCustomField1 As DataColumn
        Dim objDtcMasterCustomField2 As DataColumn
        Dim objDtcMasterCustomField3 As DataColumn
        Dim objDtcMasterCustomField4 As DataColumn
        Dim objDtcMasterCustomField5 As DataColumn
        Dim objDtcMasterMake As DataColumn
        Dim objDtcMasterModel As DataColumn
        Dim objDtcMasterModelYear As DataColumn
        Dim objDtcMasterSerialNumber As DataColumn
        Dim objDtcMasterPlateNumber As DataColumn
        Dim objDtcMasterCounter As DataColumn
        Dim objDtcMasterAmountPaid As DataColumn
        Dim objDtcMasterAmountDue As DataColumn
        Dim objDtcMasterTaxNumber As DataColumn

        objDtcMasterDocumentNumber = New DataColumn("DocumentNumber", GetType(String))
        objDtcMasterDocumentDate = New DataColumn("DocumentDate", GetType(Date))
        objDtcMasterDocumentTypeId = New DataColumn("DocumentTypeID", GetType(Int32))
        objDtcMasterStatusId = New DataColumn("StatusId", GetType(Int32))
        objDtcMasterLastName = New DataColumn("LastName", GetType(String))
        objDtcMasterFirstName = New DataColumn("FirstName", GetType(String))
        objDtcMasterAddress = New DataColumn("Address", GetType(String))
        objDtcMasterCity = New DataColumn("City", GetType(String))
        objDtcMasterProvince = New DataColumn("Province", GetType(String))
        objDtcMasterPostalCode = New DataColumn("PostalCode", GetType(String))
        objDtcMasterPhone1 = New DataColumn("Phone1", GetType(String))
        objDtcMasterPhone1Type = New DataColumn("Phone1Type", GetType(String))
        objDtcMasterPhone2 = New DataColumn("Phone2", GetType(String))
        objDtcMasterPhone2Type = New DataColumn("Phone2Type", GetType(String))
        objDtcMasterPhone3 = New DataColumn("Phone3", GetType(String))
        objDtcMasterPhone3Type = New DataColumn("Phone3Type", GetType(String))
        objDtcMasterContact = New DataColumn("Contact", GetType(String))
        objDtcMasterTotalService = New DataColumn("TotalService", GetType(Double))
        objDtcMasterTotalStock = New DataColumn("TotalStock", GetType(Double))
        objDtcMasterTotalOther = New DataColumn("TotalOther", GetType(Double))
        objDtcMasterTotalDiscount = New DataColumn("TotalDiscount", GetType(Double))
        objDtcMasterTotalShopSupplies = New DataColumn("TotalShopSupplies", GetType(Double))
        objDtcMasterSubTotal = New DataColumn("SubTotal", GetType(Double))
        objDtcMasterTax1 = New DataColumn("Tax1", GetType(Double))
        objDtcMasterTax2 = New DataColumn("Tax2", GetType(Double))
        objDtcMasterTotal = New DataColumn("Total", GetType(Double))
        objDtcMasterMelriVio = New DataColumn("MelriVio", GetType(String))
        objDtcMasterPurchaseOrderNumber = New DataColumn("PurchaseOrderNumber", GetType(String))
        objDtcMasterVoidReason = New DataColumn("VoidReason", GetType(String))
        objDtcMasterNotes = New DataColumn("Notes", GetType(String))
        objDtcMasterPrintNotes = New DataColumn("PrintNotes", GetType(Boolean))
        objDtcMasterServiceItemPlate = New DataColumn("ServiceItemPlate", GetType(String))
        objDtcMasterCustomField1 = New DataColumn("CustomField1", GetType(String))
        objDtcMasterCustomField2 = New DataColumn("CustomField2", GetType(String))
        objDtcMasterCustomField3 = New DataColumn("CustomField3", GetType(String))
        objDtcMasterCustomField4 = New DataColumn("CustomField4", GetType(String))
        objDtcMasterCustomField5 = New DataColumn("CustomField5", GetType(String))

        objDtcMasterMake = New DataColumn("Make", GetType(String))
        objDtcMasterModel = New DataColumn("Model", GetType(String))
        objDtcMasterModelYear = New DataColumn("ModelYear", GetType(Int16))
        objDtcMasterSerialNumber = New DataColumn("SerialNumber", GetType(String))
        objDtcMasterPlateNumber = New DataColumn("PlateNumber", GetType(String))
        objDtcMasterCounter = New DataColumn("Counter", GetType(Int32))

        objDtcMasterAmountPaid = New DataColumn("AmountPaid", GetType(Double))
        objDtcMasterAmountDue = New DataColumn("AmountDue", GetType(Double))
        objDtcMasterTaxNumber = New DataColumn("TaxNumber", GetType(String))

        With Data
            .Columns.Add(objDtcMasterId)                        '0
            .Columns.Add(objDtcMasterDocumentNumber)            '1
            .Columns.Add(objDtcMasterDocumentDate)              '2
            .Columns.Add(objDtcMasterDocumentTypeId)
            .Columns.Add(objDtcMasterStatusId)
            .Columns.Add(objDtcMasterLastName)
            .Columns.Add(objDtcMasterFirstName)
            .Columns.Add(objDtcMasterAddress)
            .Columns.Add(objDtcMasterCity)
            .Columns.Add(objDtcMasterProvince)
            .Columns.Add(objDtcMasterPostalCode)
            .Columns.Add(objDtcMasterPhone1)
            .Columns.Add(objDtcMasterPhone1Type)
            .Columns.Add(objDtcMasterPhone2)
            .Columns.Add(objDtcMasterPhone2Type)
            .Columns.Add(objDtcMasterPhone3)
            .Columns.Add(objDtcMasterPhone3Type)
            .Columns.Add(objDtcMasterContact)
            .Columns.Add(objDtcMasterTotalService)
            .Columns.Add(objDtcMasterTotalStock)
            .Columns.Add(objDtcMasterTotalOther)
            .Columns.Add(objDtcMasterTotalDiscount)
            .Columns.Add(objDtcMasterTotalShopSupplies)
            .Columns.Add(objDtcMasterSubTotal)
            .Columns.Add(objDtcMasterTax1)
            .Columns.Add(objDtcMasterTax2)
            .Columns.Add(objDtcMasterMelriVio)
            .Columns.Add(objDtcMasterPurchaseOrderNumber)
            .Columns.Add(objDtcMasterVoidReason)
            .Columns.Add(objDtcMasterNotes)
            .Columns.Add(objDtcMasterPrintNotes)
            .Columns.Add(objDtcMasterServiceItemPlate)
            .Columns.Add(objDtcMasterCustomField1)
            .Columns.Add(objDtcMasterCustomField2)
            .Columns.Add(objDtcMasterCustomField3)
            .Columns.Add(objDtcMasterCustomField4)
            .Columns.Add(objDtcMasterCustomField5)

            .Columns.Add(objDtcMasterMake)
            .Columns.Add(objDtcMasterModel)
            .Columns.Add(objDtcMasterModelYear)
            .Columns.Add(objDtcMasterSerialNumber)
            .Columns.Add(objDtcMasterPlateNumber)

            .Columns.Add(objDtcMasterCounter)

            ' AmountDue comes before AmountPaid here, the reverse of the query; Fill matches by
            ' name, so column order does not matter.
            .Columns.Add(objDtcMasterAmountDue)
            .Columns.Add(objDtcMasterAmountPaid)
            .Columns.Add(objDtcMasterTaxNumber)

        End With

        ' The detail tables are rebuilt together with the header so all five start empty for the
        ' same run.
        NeedAttentionDataTable = BuildSalesDocumentNeedAttention()
        OtherDetailDataTable = BuildSalesDocumentOtherDetail()
        LabourDetailDataTable = BuildSalesDocumentServiceLabourDetail()
        StockDetailDataTable = BuildSalesDocumentStockDetail()


    End Sub

    ''' <summary>
    ''' Fills the header for OrderHeaderId, replaces the placeholder amounts with computed ones,
    ''' fills the four detail tables and reads the disclaimer, then hands on to the base class.
    ''' </summary>
    Protected Overrides Sub GenerateData()

        Dim objSqlHelper As New SqlHelper(ConnectionString, SiteId)

        'Build the select statement
        Dim mySelectQuery1 As String
        ' AmountPaid and AmountDue are selected as copies of Total only so that those columns
        ' exist in the result; both are overwritten below.
        mySelectQuery1 = "SELECT     OrderHeader.Id, OrderHeader.DocumentNumber, OrderHeader.DocumentDate, OrderHeader.DocumentTypeId, "
        mySelectQuery1 += "OrderHeader.StatusId, Customers.FirstName, Customers.LastName, Customers.Address, Customers.City, "
        mySelectQuery1 += "Customers.Province, Customers.PostalCode, Customers.Phone1, Customers.Phone1Type, Customers.Phone2, "
        mySelectQuery1 += "Customers.Phone2Type, Customers.Phone3, Customers.Phone3Type, Customers.Contact, OrderHeader.TotalService, OrderHeader.TotalStock,  "
        mySelectQuery1 += "OrderHeader.TotalOther, OrderHeader.TotalDiscount, OrderHeader.TotalShopSupplies, OrderHeader.SubTotal, OrderHeader.Tax1, "
        mySelectQuery1 += "OrderHeader.Tax2, OrderHeader.Total, OrderHeader.MelriVio, OrderHeader.PurchaseOrderNumber, "
        mySelectQuery1 += "OrderHeader.VoidReason, OrderHeader.Notes, OrderHeader.PrintNotes, OrderHeader.ServiceItemPlate, "
        mySelectQuery1 += "OrderHeader.CustomField1, OrderHeader.CustomField2, OrderHeader.CustomField3, OrderHeader.CustomField4, "
        mySelectQuery1 += "OrderHeader.CustomField5, ServiceItems.Make, ServiceItems.Model, ServiceItems.ModelYear, ServiceItems.SerialNumber, "
        mySelectQuery1 += "ServiceItems.PlateNumber, OrderDetailServiceItems.Counter, OrderHeader.Total As AmountPaid, OrderHeader.Total As AmountDue "
        ' The inner joins need the order to have a customer through OrderDetailCustomer, or no row
        ' comes back. The right outer joins keep the order row when it has no service item link,
        ' leaving Make, Model, ModelYear, SerialNumber, PlateNumber and Counter as DBNull.
        mySelectQuery1 += "FROM OrderDetailServiceItems RIGHT OUTER JOIN "
        mySelectQuery1 += "ServiceItems ON OrderDetailServiceItems.ServiceItemId = ServiceItems.Id RIGHT OUTER JOIN "
        mySelectQuery1 += "OrderHeader INNER JOIN "
        mySelectQuery1 += "OrderDetailCustomer ON OrderHeader.OrderDetailCustomerId = OrderDetailCustomer.Id INNER JOIN "
        mySelectQuery1 += "Customers ON OrderDetailCustomer.CustomerId = Customers.Id ON  "
        mySelectQuery1 += "OrderDetailServiceItems.Id = OrderHeader.OrderDetailServiceItemId "
        mySelectQuery1 += "WHERE OrderHeader.Id = @OrderHeaderId"

        'Create the connection
        Dim myConnection As New SqlConnection(ConnectionString)

        'Create the data adaptor and fill it
        Dim myDataAdaptor As New SqlDataAdapter(mySelectQuery1, myConnection)
        ' The id goes in as a parameter rather than being joined into the SQL text.
        myDataAdaptor.SelectCommand.Parameters.AddWithValue("@OrderHeaderId", OrderHeaderId)
        ' Fill opens the closed connection itself and closes it again when done.
        myDataAdaptor.Fill(Data)

        'Get the amount paid for this order
        Dim TotalBill As Double

        ' Total is not one of the columns added in GenerateDataTableStructure; Fill appends it
        ' because the adapter's default MissingSchemaAction is Add. If the query returns no row,
        ' Rows(0) throws, and a DBNull Total makes CDbl throw.
        TotalBill = CDbl(Data.Rows(0).Item("Total"))
        Dim totalpayments As Double
        ' Payments are the sum of money taken at point of sale and money received through accounts
        ' receivable for this order.
        totalpayments = objSqlHelper.GetOrderHeaderAmountPaidAtPointOfSale(OrderHeaderId)
        totalpayments += objSqlHelper.GetOrderHeaderAmountReceivedFromAccountsReceivable(OrderHeaderId)

        ' Stored as a negative number. Example: Total 500, point-of-sale 200 and receivables 100
        ' give totalpayments 300, so AmountPaid is -300.
        Data.Rows(0).Item("AmountPaid") = -totalpayments
        ' With the same numbers AmountDue is 500 - 300 = 200; overpayment gives a negative
        ' balance.
        Data.Rows(0).Item("AmountDue") = TotalBill - totalpayments
        ' TaxNumber has no source column in the query, so it is set here from the helper.
        Data.Rows(0).Item("TaxNumber") = objSqlHelper.GetCompanyTaxNumber()

        'Close the connection
        myConnection.Close()
        ' The adapter has already closed the connection after Fill; these calls release it.
        myConnection.Dispose()

        ' Each detail method fills the table created in GenerateDataTableStructure, so those
        ' tables must not be Nothing here.
        GenerateSalesDocumentNeedAttentionDetail()
        GenerateSalesDocumentOtherDetail()
        GenerateSalesDocumentServiceLabourDetail()
        GenerateSalesDocumentStockDetail()
        Disclaimer = objSqlHelper.GetDisclaimer(OrderHeaderId)

        ' The base class's own data generation runs only after this class's tables are complete.
        MyBase.GenerateData()

    End Sub

    ''' <summary>
    ''' Loads attention items into NeedAttentionDataTable. The technician copy gets every item on
    ''' this order. The customer copy gets items from any order on the same service item that are
    ''' marked PrintOnOrder and not yet Resolved.
    ''' </summary>
    Public Sub GenerateSalesDocumentNeedAttentionDetail()
        Dim objSqlHelper As New SqlHelper(ConnectionString, SiteId)

        ' Looked up on both branches but only bound as a parameter on the customer branch.
        Dim myServiceItemId As Integer = objSqlHelper.GetOrderServiceItemId(OrderHeaderId)
        Dim mySelectQuery3 As String = String.Empty

        ' Technician branch: filtered on this order id alone and sorted by SortOrder, with no
        ' PrintOnOrder or Resolved condition.
        If TechnicianCopy Then
            mySelectQuery3 = "SELECT     TOP (100) PERCENT Id, OrderHeaderId, SortOrder, Description, Comment, Resolved, ShowAlert, PrintOnOrder "
            mySelectQuery3 += "FROM OrderDetailNeedAttention "
            mySelectQuery3 += "WHERE OrderHeaderId = @OrderHeaderId "
            mySelectQuery3 += "ORDER BY SortOrder"
        Else
            ' Customer branch: joins through OrderHeader to OrderDetailServiceItems so that open
            ' items from other orders for the same service item also appear.
            mySelectQuery3 = "SELECT     OrderDetailNeedAttention.Id, OrderDetailNeedAttention.OrderHeaderId, OrderDetailNeedAttention.SortOrder,  "
            mySelectQuery3 += "                      OrderDetailNeedAttention.Description, OrderDetailNeedAttention.Comment, OrderDetailNeedAttention.Resolved, OrderDetailNeedAttention.ShowAlert,  "
            mySelectQuery3 += "                      OrderDetailNeedAttention.PrintOnOrder "
            mySelectQuery3 += "FROM         OrderDetailNeedAttention INNER JOIN "
            mySelectQuery3 += "                      OrderHeader ON OrderDetailNeedAttention.OrderHeaderId = OrderHeader.Id INNER JOIN "
            mySelectQuery3 += "                      OrderDetailServiceItems ON OrderHeader.OrderDetailServiceItemId = OrderDetailServiceItems.Id "
            mySelectQuery3 += "WHERE     (OrderDetailServiceItems.ServiceItemId = @ServiceItemId) AND (OrderDetailNeedAttention.PrintOnOrder = 1) AND (OrderDetailNeedAttention.Resolved = 0) "
            mySelectQuery3 += "ORDER BY OrderDetailNeedAttention.SortOrder "
        End If


        Dim myConnection As New SqlConnection(ConnectionString)

        'Create the data adaptor and fill it
        Dim myDataAdaptor As New SqlDataAdapter(mySelectQuery3, myConnection)
        ' The parameter must match the branch chosen above: @OrderHeaderId for the technician
        ' query, @ServiceItemId otherwise.
        If TechnicianCopy Then
            myDataAdaptor.SelectCommand.Parameters.AddWithValue("@OrderHeaderId", OrderHeaderId)
        Else
            myDataAdaptor.SelectCommand.Parameters.AddWithValue("@ServiceItemId", myServiceItemId)
        End If
        ' Rows are appended to whatever the table already holds.
        myDataAdaptor.Fill(NeedAttentionDataTable)

        'Close the connection
        myConnection.Close()
        myConnection.Dispose()

    End Sub

    ''' <summary>
    ''' Loads the order's other items with no ORDER BY, so rows come in whatever order the database
    ''' returns them.
    ''' </summary>
    Public Sub GenerateSalesDocumentOtherDetail()

        Dim objSqlHelper As New SqlHelper(ConnectionString, SiteId)
        'Build the select statement
        Dim mySelectQuery2 As String
        ' Name is not selected, so that column of OtherDetailDataTable is left DBNull.
        mySelectQuery2 = "SELECT     OrderHeaderId, Description, Units, Price, LineTotal "
        mySelectQuery2 += "FROM OrderDetailOtherItems "
        mySelectQuery2 += "WHERE OrderHeaderId = @OrderHeaderId "

        Dim myConnection3 As New SqlConnection(ConnectionString)

        'Create the data adaptor and fill it
        Dim myDataAdaptor3 As New SqlDataAdapter(mySelectQuery2, myConnection3)
        myDataAdaptor3.SelectCommand.Parameters.AddWithValue("@OrderHeaderId", OrderHeaderId)
        myDataAdaptor3.Fill(OtherDetailDataTable)

        'Close the connection
        myConnection3.Close()
        myConnection3.Dispose()

    End Sub

    ''' <summary>
    ''' Loads the order's labour lines sorted by their SortOrder, with the technician's name where
    ''' one is assigned.
    ''' </summary>
    Public Sub GenerateSalesDocumentServiceLabourDetail()

        Dim objSqlHelper As New SqlHelper(ConnectionString, SiteId)

        Dim mySelectQuery4 As String
        mySelectQuery4 = "SELECT     TOP (100) PERCENT OrderDetailServiceLabour.OrderHeaderId, "
        mySelectQuery4 += "Technicians.Name, OrderDetailServiceLabour.Description, "
        mySelectQuery4 += "OrderDetailServiceLabour.Units, "
        mySelectQuery4 += "OrderDetailServiceLabour.Price, OrderDetailServiceLabour.LineTotal "
        ' A left join, so lines with no technician or an unmatched TechnicianId are kept, with
        ' Name as DBNull.
        mySelectQuery4 += "FROM         OrderDetailServiceLabour LEFT OUTER JOIN "
        mySelectQuery4 += "Technicians ON OrderDetailServiceLabour.TechnicianId = Technicians.Id "
        mySelectQuery4 += "WHERE OrderDetailServiceLabour.OrderHeaderId = @OrderHeaderId "
        mySelectQuery4 += "ORDER BY OrderDetailServiceLabour.SortOrder "


        Dim myConnection4 As New SqlConnection(ConnectionString)

        'Create the data adaptor and fill it
        Dim myDataAdaptor4 As New SqlDataAdapter(mySelectQuery4, myConnection4)
        myDataAdaptor4.SelectCommand.Parameters.AddWithValue("@OrderHeaderId", OrderHeaderId)
        myDataAdaptor4.Fill(LabourDetailDataTable)

        'Close the connection
        myConnection4.Close()
        myConnection4.Dispose()

    End Sub

    ''' <summary>
    ''' Loads the order's stock lines sorted by SortOrder, adding the stock item's internal code and
    ''' the technician name.
    ''' </summary>
    Public Sub GenerateSalesDocumentStockDetail()

        Dim objSqlHelper As New SqlHelper(ConnectionString, SiteId)

        Dim mySelectQuery5 As String
        ' Both joins are left joins, so a stock line stays even when its stock item or technician
        ' is missing.
        mySelectQuery5 = "SELECT     TOP (100) PERCENT OrderDetailStockItems.OrderHeaderId, "
        mySelectQuery5 += "Technicians.Name, OrderDetailStockItems.Description, "
        mySelectQuery5 += "OrderDetailStockItems.Units, OrderDetailStockItems.Price, "
        mySelectQuery5 += "StockItems.InternalCodeNumber, OrderDetailStockItems.LineTotal "
        mySelectQuery5 += "FROM         OrderDetailStockItems LEFT OUTER JOIN "
        mySelectQuery5 += "StockItems ON OrderDetailStockItems.StockItemId = StockItems.Id LEFT OUTER JOIN "
        mySelectQuery5 += "Technicians ON OrderDetailStockItems.TechnicianId = Technicians.Id "
        mySelectQuery5 += "WHERE OrderDetailStockItems.OrderHeaderId = @OrderHeaderId "
        mySelectQuery5 += "ORDER BY OrderDetailStockItems.SortOrder"


        Dim myConnection5 As New SqlConnection(ConnectionString)

        'Create the data adaptor and fill it
        Dim myDataAdaptor5 As New SqlDataAdapter(mySelectQuery5, myConnection5)
        myDataAdaptor5.SelectCommand.Parameters.AddWithValue("@OrderHeaderId", OrderHeaderId)
        myDataAdaptor5.Fill(StockDetailDataTable)

        'Close the connection
        myConnection5.Close()
        myConnection5.Dispose()


    End Sub

    ''' <summary>
    ''' Binds each detail table to the subreport with the matching name in the report layout; a name
    ''' that differs from the layout's subreport name leaves that subreport unbound.
    ''' </summary>
    Protected Overrides Sub SetSubreportDataSource()


        UpdateSubReportDataSource("SalesDocumentNeedAttentionDetail", NeedAttentionDataTable)
        UpdateSubReportDataSource("SalesDocumentOtherDetail", OtherDetailDataTable)
        UpdateSubReportDataSource("SalesDocumentServiceLabourDetail", LabourDetailDataTable)
        UpdateSubReportDataSource("SalesDocumentStockDetail", StockDetailDataTable)

        ' The base binding runs after this class's subreports are set.
        MyBase.SetSubreportDataSource()

    End Sub

    ''' <summary>
    ''' Sets labels and visibility that depend on the order's taxes and document type and on site
    ''' settings, then lets the base class set its own fields.
    ''' </summary>
    Protected Overrides Sub SetCustomReportFields()

        Dim objSqlHelper As New SqlHelper(ConnectionString, SiteId)

        ' The tax name gets a trailing colon, so a tax named "Tax A" shows as "Tax A:".
        SetTextObjectText("Tax1DescriptionTextbox", String.Format("{0}:", objSqlHelper.GetTax1Name(OrderHeaderId)))
        SetTextObjectText("Tax2DescriptionTextbox", String.Format("{0}:", objSqlHelper.GetTax2Name(OrderHeaderId)))

        ' Each tax label and its value field Tax11 or Tax21 are shown only when that tax is
        ' defined for this order.
        SetTextObjectVisible("Tax1DescriptionTextbox", objSqlHelper.Tax1Defined(OrderHeaderId))
        SetTextObjectVisible("Tax2DescriptionTextbox", objSqlHelper.Tax2Defined(OrderHeaderId))

        SetFieldObjectVisible("Tax11", objSqlHelper.Tax1Defined(OrderHeaderId))
        SetFieldObjectVisible("Tax21", objSqlHelper.Tax2Defined(OrderHeaderId))

        SetTextObjectText("ServiceItemTextbox", EditionWrapper.GetValue(ValueKind.ServiceItem))
        SetTextObjectText("PlateNumberTextbox", EditionWrapper.GetLabel(ValueKind.PlateNumber))
        SetTextObjectText("SerialNumberTextbox", EditionWrapper.GetLabel(ValueKind.SerialNumber))
        SetTextObjectText("CounterTextbox", EditionWrapper.GetLabel(ValueKind.Counter))

        ' Passes TechnicianCopy so the heading can differ between technician and customer copies.
        Dim myDocumentDescription = GetDocumentTypeDescription(OrderHeaderId, TechnicianCopy)

        SetTextObjectText("DocumentNameTextbox", myDocumentDescription)
        ' Calls the base overload directly, so the number label follows the base description. A
        ' description of "Invoice" gives "Invoice #:".
        SetTextObjectText("DocumentNumberTextbox", String.Format("{0} #:", MyBase.GetDocumentTypeDescription(OrderHeaderId)))

        ' Paid and balance labels and fields appear only when the document type is Invoice; for
        ' other types they are hidden.
        SetTextObjectVisible("AmountPaidTextBox", GetDocumentType(OrderHeaderId) = OrderDocumentType.Invoice)
        SetTextObjectVisible("BalanceDueTextBox", GetDocumentType(OrderHeaderId) = OrderDocumentType.Invoice)
        SetFieldObjectVisible("AmountPaid1", GetDocumentType(OrderHeaderId) = OrderDocumentType.Invoice)
        SetFieldObjectVisible("AmountDue1", GetDocumentType(OrderHeaderId) = OrderDocumentType.Invoice)


        SetTextObjectText("DisclaimerTextBox", GetDisclaimer(OrderHeaderId))
        ' The authorization section is shown only for documents of type Order.
        SetSectionVisible("AuthorizationSection", GetDocumentType(OrderHeaderId) = OrderDocumentType.Order)


        ' The technician copy report is missing the footer fields
        If TechnicianCopy = False Then
            ' Builds a one-line footer from the site's settings. With both flags on it reads
            ' "Business Number: X | Tax Number: Y"; with only the tax flag it is "Tax Number: Y";
            ' with neither it is empty.
            Dim footer = String.Empty
            If CurrentSite.Setting.PrintBusinessNumber Then
                footer = String.Format("{0}: {1}", "Business Number", CurrentSite.Company.BusinessNumber)
            End If

            If CurrentSite.Setting.PrintTaxNumber Then
                ' The separator is added only when the business number part is already present, so
                ' the footer never starts with " | ".
                If Not String.IsNullOrWhiteSpace(footer) Then footer += " | "
                footer += String.Format("{0}: {1}", "Tax Number", CurrentSite.Company.TaxNumber)
            End If

            ' Skipped for technician copies, so FooterTextbox keeps whatever text the layout
            ' holds.
            SetTextObjectText("FooterTextbox", footer)
        End If

        ' Base fields are set last, after this class's own labels.
        MyBase.SetCustomReportFields()

    End Sub

#End Region

End Class


''' <summary>
''' Concrete style-1 layout: it stores its own order id, creates its Crystal report document on
''' first use, and supplies the name, description and thumbnail.
''' </summary>
Public Class DocumentCustomerStyle1
    Inherits CustomerInvoiceBase
    Implements ICustomerInvoice

    ''' <summary>
    ''' Separate from the base class field; the override below reads and writes this one.
    ''' </summary>
    Private _OrderHeaderId As Integer

    ''' <summary>
    ''' Overrides the base property, so every query in CustomerInvoiceBase reads this value through
    ''' the override.
    ''' </summary>
    Public Overrides Property OrderHeaderId() As Integer Implements ICustomerInvoice.OrderHeaderId
        Get
            Return _OrderHeaderId
        End Get
        Set(ByVal value As Integer)
            _OrderHeaderId = value
        End Set
    End Property

    ''' <summary>
    ''' Created lazily by the Report getter unless a caller sets it first.
    ''' </summary>
    Private _Report As CrystalDecisions.CrystalReports.Engine.ReportDocument

    ''' <summary>
    ''' On first read with nothing set, a new DocumentCustomerStyle1Report is created and reused
    ''' afterwards; setting Nothing makes the next read create a fresh one.
    ''' </summary>
    Public Overrides Property Report() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Get
            If _Report Is Nothing Then
                _Report = New DocumentCustomerStyle1Report
            End If
            Return _Report
        End Get
        Set(ByVal value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
            _Report = value
        End Set
    End Property

    ''' <summary>
    ''' Picture taken from the project resources.
    ''' </summary>
    Public ReadOnly Property Thumbnail() As System.Drawing.Bitmap Implements CoreReports.ICoreReport.Thumbnail
        Get
            Return My.Resources.Report_Style_1
        End Get
    End Property

    ''' <summary>
    ''' Declared Shadows, so this text is returned through this type or ICoreReport. A reference
    ''' typed as a base class gets the base Description.
    ''' </summary>
    Public Shadows ReadOnly Property Description() As String Implements CoreReports.ICoreReport.Description
        Get
            Return String.Format("A clean report with report sections split into columns.")
        End Get
    End Property

    ''' <summary>
    ''' String.Format with no placeholders returns the literal unchanged, so the name is "Style 1".
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return String.Format("Style 1")
        End Get
    End Property

End Class

End Namespace
