' Runs the reporting queries for one site against SQL Server. SQL text is built by string
' concatenation and String.Format, with dates placed inline through the StartOfDay, EndOfDay and
' ToSqlDateTime extensions, and type ids taken from TransactionTypeWrapper and PaymentTypeWrapper.
' Single values come back through GetScaler. Row sets come back through GetReader, whose reader
' owns its connection. A few methods open and close their own SqlConnection instead. The
' ConnectionString and SiteId given to the constructor are shared by every query.
' GetMaxMinInvoiceYear is the only code that fills MinimumYear and MaximumYear, so it has to run
' before those are read.
Imports MelriVio
Imports MelriVio.Data
Imports MelriVio.ExtensionMethods
Imports System.Data.SqlClient
Imports System.Text

''' <summary>
''' Holds the connection string and site id used by every query. SiteId is kept as a string because
''' it is pasted directly into WHERE clauses rather than passed as a parameter.
''' </summary>
Public Class SqlHelper

    ''' <summary>
    ''' CStr turns the integer site into text once, so 12 is stored as "12". MinimumYear and
    ''' MaximumYear keep the Integer default of 0 until GetMaxMinInvoiceYear runs.
    ''' </summary>
    Public Sub New(ByVal ConnectionString As String, ByVal SiteId As Integer)
        _ConnectionString = ConnectionString
        _SiteId = CStr(SiteId)
    End Sub

    Public Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get
        Set(ByVal value As String)
            _ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' The value is placed into SQL text exactly as set. GetTotalShopSuppliesSalesFromOrderHeader
    ''' converts it back with CInt, so it needs to hold an integer.
    ''' </summary>
    Public Property SiteId() As String
        Get
            Return _SiteId
        End Get
        Set(ByVal value As String)
            _SiteId = value
        End Set
    End Property

    ''' <summary>
    ''' Set only by GetMaxMinInvoiceYear, together with MaximumYear.
    ''' </summary>
    Public Property MinimumYear() As Integer
        Get
            Return _MinimumYear
        End Get
        Set(ByVal value As Integer)
            _MinimumYear = value
        End Set
    End Property

    Public Property MaximumYear() As Integer
        Get
            Return _MaximumYear
        End Get
        Set(ByVal value As Integer)
            _MaximumYear = value
        End Set
    End Property

    Private _ConnectionString As String
    Private _SiteId As String
    Private _MinimumYear As Integer

    Private _MaximumYear As Integer

    ''' <summary>
    ''' Opens a new connection for each call and hands back a reader still attached to it. The
    ''' caller owns the reader and has to close it. Closing the reader is what releases the
    ''' connection.
    ''' </summary>
    Public Function GetReader(ByVal Sql As String) As SqlDataReader

        ' confirm a valid connection string has been set
        If String.IsNullOrWhiteSpace(Me.ConnectionString) Then
            Throw New InvalidOperationException("Connection string has not been set")
        End If

        ' An empty or whitespace query is rejected before any connection is opened.
        If String.IsNullOrWhiteSpace(Sql) Then
            Throw New InvalidOperationException("Sql cannot be empty")
        End If

        Dim oConnection As New SqlConnection(Me.ConnectionString)
        oConnection.Open()
        Dim oCommand As New SqlCommand(Sql, oConnection)
        ' CloseConnection ties the connection's lifetime to the reader. No other reference to
        ' oConnection survives this method, so the reader's Close is the only way the connection
        ' gets closed.
        Return oCommand.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    Public Function GetScaler(ByVal sql As String) As Object

        ' confirm a valid connection string has been set
        If String.IsNullOrWhiteSpace(Me.ConnectionString) Then
            Throw New InvalidOperationException("Connection string has not been set")
        End If

        If String.IsNullOrWhiteSpace(sql) Then
            Throw New InvalidOperationException("Sql cannot be empty")
        End If

        Using oConnection As New SqlConnection(Me.ConnectionString)
            oConnection.Open()
            Dim oCommand As New SqlCommand(sql, oConnection)
            ' Returning from inside the Using block still disposes the connection, including when
            ' ExecuteScalar throws.
            Return oCommand.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Finds the latest Payment-type header date for the customer, across all sites, since the
    ''' query has no SiteId filter.
    ''' </summary>
    Public Function GetLastCustomerPaymentDate(ByVal CustomerID As Integer) As Date?
        Dim sql As String = "SELECT MAX(TransactionDate) FROM TransactionArHeader "
        sql += String.Format("WHERE TransactionTypeId = {0} AND CustomerID = {1} ", TransactionTypeWrapper.GetId(TransactionTypeKind.Payment), CustomerID)

        Dim res As Object = GetScaler(sql)

        ' MAX over no matching rows yields one row holding NULL, so customers with no payments
        ' reach the IsDBNull test. Returning Nothing here gives a Date? with no value.
        If IsNothing(res) Or IsDBNull(res) Then Return Nothing

        Return Convert.ToDateTime(res)

    End Function



    ''' <summary>
    ''' The date is returned as text through CStr, so its format follows the current culture.
    ''' Nothing is returned when the customer has no earlier transaction.
    ''' </summary>
    Public Function GetCustomerBalanceForwardDate(ByVal CustomerID As Integer, ByVal startDate As Date) As String
        ' -- in order to get the balance forward date we need to get the last transaction date before the start date
        Dim oReader As SqlDataReader
        Dim sql As String = "SELECT     MAX(TransactionDate) AS BFDate "
        sql += "From TransactionArHeader "
        ' A transaction stamped exactly at startDate.StartOfDay is left out, as it is from the
        ' balance forward itself.
        sql += String.Format("WHERE TransactionDate < {0} ", startDate.StartOfDay.ToSqlDateTime)
        ' The customer id is passed through Field2Long before being concatenated. The other
        ' methods in this class insert ids directly.
        sql += "AND (CustomerID = " & Field2Long(CustomerID) & ")"
        oReader = Me.GetReader(sql)

        Try
            ' An aggregate query always produces one row, so the loop body runs once and returns
            ' on the first read.
            If oReader.HasRows Then
                While oReader.Read
                    If IsDBNull(oReader("BFDate")) Then Return Nothing
                    Return CStr(oReader("BFDate"))
                End While
            End If
        Finally
            ' Finally runs even on the early Return, and closing the reader also closes the
            ' connection GetReader opened.
            oReader.Close()
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Sums the detail amounts tied to header TransID that are of Payment type and dated up to
    ''' AsAtDate. The time of AsAtDate is used exactly as passed, so a caller that wants the whole
    ''' day has to pass EndOfDay itself.
    ''' </summary>
    Public Function GetTotalPaymentsOnCharge(ByVal TransID As Integer, ByVal AsAtDate As Date) As Double
        ' -- this method calculates the total payments on a charge as at a certain date

        Dim oReader As SqlDataReader
        Dim sql As String = "SELECT SUM(Amount) As Payments FROM TransactionArDetail WHERE RelatedTransactionArHeaderID = " & TransID
        sql += String.Format("AND (TransactionDate <= {0}) ", AsAtDate.ToSqlDateTime)
        sql += String.Format("AND (TransactionTypeId = {0})", TransactionTypeWrapper.GetId(TransactionTypeKind.Payment))
        oReader = Me.GetReader(sql)
        Try
            If oReader.HasRows Then
                If oReader.Read Then
                    ' SUM over no matching rows is NULL, and the result is whatever Field2Curr
                    ' gives for that value.
                    Return Field2Curr(oReader("Payments"))
                End If
            End If
        Finally
            oReader.Close()
        End Try
        ' Reached only when the reader produces no row.
        Return 0
    End Function

    ' Method to get the first and last year that an invoice has been generated for 
    Public Function GetMaxMinInvoiceYear() As Boolean
        Dim oCommand As SqlCommand
        Dim sql As String = String.Empty
        'get years for invoicing
        sql += "SELECT     ISNULL(MAX(YEAR(DocumentDate)), YEAR(GETDATE())) AS LastYear, ISNULL(MIN(YEAR(DocumentDate)), YEAR(GETDATE())) AS FirstYear "
        sql += "FROM         OrderHeader "
        ' Both enum members are cast to their integer ids and joined with commas for the IN list.
        sql += String.Format("WHERE (OrderHeader.DocumentTypeId IN ({0})) ", String.Join(",", CInt(DocumentType.Order), CInt(DocumentType.Invoice)))
        sql += String.Format("AND (SiteId = {0})", Me.SiteId)

        ' create connection
        Dim Connection As New SqlConnection(Me.ConnectionString)
        Connection.Open()

        ' create command
        oCommand = New SqlCommand(sql, Connection)

        ' create reader
        Dim Reader As SqlDataReader = oCommand.ExecuteReader()

        ' ISNULL falls back to YEAR(GETDATE()) on the server. With no matching documents, both
        ' properties therefore become the database server's current year, not the client's.
        If Reader.HasRows Then
            While Reader.Read
                Me.MinimumYear = Convert.ToInt32(Reader("FirstYear"))
                Me.MaximumYear = Convert.ToInt32(Reader("LastYear"))
            End While
        End If

        'close connection and return indicators
        Connection.Close()
        Connection.Dispose()

        Return True
    End Function

    ' Method to get the amount of the last payment made on an account
    Public Function GetLastInvoicePaymentAmount(ByVal RelatedTransactionArHeaderId As Integer) As Double
        Dim oCommand As SqlCommand
        Dim LastPayment As Double

        ' TOP 1 ordered by TransactionDate descending picks the Payment amount with the latest date.
        ' GetLastInvoicePaymentDate is worked out separately.
        Dim sql As String = "SELECT     TOP 1 TransactionArDetail.Amount AS LastPaymentAmount "
        sql += "FROM         TransactionArDetail "
        sql += String.Format("WHERE     (TransactionArDetail.TransactionTypeId = {0}) AND (RelatedTransactionArHeaderId = {1}) ", TransactionTypeWrapper.GetId(TransactionTypeKind.Payment), RelatedTransactionArHeaderId)
        sql += "ORDER BY TransactionArDetail.TransactionDate DESC"

        ' create connection
        Dim Connection As New SqlConnection(Me.ConnectionString)
        Connection.Open()

        ' create command
        oCommand = New SqlCommand(sql, Connection)

        ' create reader
        Dim Reader As SqlDataReader = oCommand.ExecuteReader()

        ' TOP 1 limits the result to at most one row, so this loop assigns once or not at all.
        If Reader.HasRows Then
            While Reader.Read
                LastPayment = Convert.ToDouble(Reader("LastPaymentAmount"))
            End While
        End If

        'close connection and return indicators
        Connection.Close()
        Connection.Dispose()

        Return LastPayment
    End Function

    ''' <summary>
    ''' Returns a Date? with no value when the invoice has no Payment rows, because MAX then yields
    ''' NULL and the assignment below is skipped.
    ''' </summary>
    Public Function GetLastInvoicePaymentDate(ByVal RelatedTransactionArHeaderId As Integer) As Date?
        Dim oCommand As SqlCommand
        Dim LastPayment As Date?

        Dim sql As String = "SELECT     MAX(TransactionArDetail.TransactionDate) AS LastPaymentDate "
        sql += "FROM         TransactionArDetail "
        sql += String.Format("WHERE     (TransactionArDetail.TransactionTypeId = {0}) AND (RelatedTransactionArHeaderId = {1}) ", TransactionTypeWrapper.GetId(TransactionTypeKind.Payment), RelatedTransactionArHeaderId)

        ' create connection
        Dim Connection As New SqlConnection(Me.ConnectionString)
        Connection.Open()

        ' create command
        oCommand = New SqlCommand(sql, Connection)

        ' create reader
        Dim Reader As SqlDataReader = oCommand.ExecuteReader()

        If Reader.HasRows Then
            While Reader.Read
                ' The aggregate always returns one row, so this NULL test is what tells an unpaid
                ' invoice apart from a paid one.
                If Not IsDBNull(Reader("LastPaymentDate")) Then
                    LastPayment = Convert.ToDateTime(Reader("LastPaymentDate"))
                End If
            End While
        End If

        'close connection and return indicators
        Connection.Close()
        Connection.Dispose()

        Return LastPayment
    End Function
    ''' <summary>
    ''' Date.Now includes the current time of day, so the count is measured from this moment. The
    ''' result goes negative once InspectionDue has passed.
    ''' </summary>
    Public Function DaysToInspectionExpiry(ByVal InspectionDue As Date) As Integer
        Return CInt(DateDiff(DateInterval.Day, Date.Now, InspectionDue))
    End Function

    ' Function to compute the number of weeks based on the start and end date using the DateDiff function for 7 days
    Public Function CalculateNumberOfWeeksInRange(ByVal StartDate As Date, ByVal EndDate As Date) As Double
        ' Example: StartDate 1 Jan and EndDate 31 Jan give 30 days. 30 / 7 is 4.2857, which rounds
        ' to 4.3. The "/" operator keeps the fraction because it divides as Double.
        Dim DaysInRange As Integer = CInt(DateDiff(DateInterval.Day, StartDate, EndDate))
        Dim WeeksInRange As Double = DaysInRange / 7
        Return System.Math.Round(WeeksInRange, 1)
    End Function

    ' Function to compute the number of hours paid
    Public Function CalculateHoursPaid(ByVal WeeksInRange As Double, ByVal HoursPerWeek As Double) As Double
        ' The weeks value passed in is usually already rounded, so rounding compounds. For
        ' example, 4.3 weeks at 40 hours gives 172.0, while the unrounded 30/7 weeks would give
        ' 171.4.
        Return System.Math.Round(WeeksInRange * HoursPerWeek, 1)
    End Function

    ' Calculates the amount of shop supplies sold
    Public Function GetTotalShopSuppliesSalesFromOrderHeader(ByVal StartDate As Date, ByVal EndDate As Date) As Object
        Dim Helper As New SqlHelper(Me.ConnectionString, CInt(Me.SiteId))
        Dim Reader As SqlDataReader
        Dim TotalShopSuppliesSales As Double = 0
        'Sold
        Dim sql As String = "SELECT     SUM(TotalShopSupplies) AS TotalShopSuppliesSales "
        sql += "FROM         OrderHeader "
        sql += "WHERE     (OrderHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        ' Concatenating the enum writes its numeric value into the SQL text.
        sql += "AND (OrderHeader.StatusId = " & OrderStatus.Sold & ") "
        Reader = Me.GetReader(sql)
        If Reader.HasRows Then
            While Reader.Read
                ' The first status assigns the running total and the later three add to it. If the
                ' blocks were reordered, the plain assignment would wipe out earlier sums.
                TotalShopSuppliesSales = Field2Curr(Reader("TotalShopSuppliesSales"))
            End While
        End If
        ' Each reader has to be closed before the next GetReader call, or its connection is left
        ' open.
        Reader.Close()

        'Closed
        sql = String.Empty
        sql = "SELECT     SUM(TotalShopSupplies) AS TotalShopSuppliesSales "
        sql += "FROM         OrderHeader "
        sql += "WHERE     (OrderHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += "AND (OrderHeader.StatusId = " & OrderStatus.Closed & ") "
        Reader = Me.GetReader(sql)
        If Reader.HasRows Then
            While Reader.Read
                TotalShopSuppliesSales += Field2Curr(Reader("TotalShopSuppliesSales"))
            End While
        End If
        Reader.Close()

        'Bookedout
        sql = String.Empty
        sql = "SELECT     SUM(TotalShopSupplies) AS TotalShopSuppliesSales "
        sql += "FROM         OrderHeader "
        sql += "WHERE     (OrderHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += "AND (OrderHeader.StatusId = " & OrderStatus.Bookedout & ") "
        Reader = Me.GetReader(sql)
        If Reader.HasRows Then
            While Reader.Read
                TotalShopSuppliesSales += Field2Curr(Reader("TotalShopSuppliesSales"))
            End While
        End If
        Reader.Close()

        'OnHold
        sql = String.Empty
        sql = "SELECT     SUM(TotalShopSupplies) AS TotalShopSuppliesSales "
        sql += "FROM         OrderHeader "
        sql += "WHERE     (OrderHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += "AND (OrderHeader.StatusId = " & OrderStatus.OnHold & ") "
        Reader = Me.GetReader(sql)
        If Reader.HasRows Then
            While Reader.Read
                TotalShopSuppliesSales += Field2Curr(Reader("TotalShopSuppliesSales"))
            End While
        End If
        Reader.Close()


        Return TotalShopSuppliesSales
    End Function


    ''' <summary>
    ''' Sums the Tax2 column across the Sold, Closed, Bookedout and OnHold statuses by running one
    ''' query per status, all within the same inclusive date range.
    ''' </summary>
    Public Function GetTotalTax2CollectedAmount(ByVal StartDate As Date, ByVal EndDate As Date) As Double

        'Sold
        Dim sql As String = "SELECT SUM(Tax2) AS TotalTax2 FROM OrderHeader "
        sql += "WHERE     (OrderHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += "AND (OrderHeader.StatusId = " & OrderStatus.Sold & ") "

        Dim oReader As SqlDataReader = Me.GetReader(sql)
        Dim Total As Double = 0
        If oReader.HasRows Then
            While oReader.Read
                ' The Sold query sets the total. The later statuses add to it.
                Total = Field2Curr(oReader("TotalTax2"))
            End While
        End If
        oReader.Close()

        'Closed
        sql = String.Empty
        sql = "SELECT SUM(Tax2) AS TotalTax2 FROM OrderHeader "
        sql += "WHERE     (OrderHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += "AND (OrderHeader.StatusId = " & OrderStatus.Closed & ") "

        oReader = Me.GetReader(sql)

        If oReader.HasRows Then
            While oReader.Read
                Total += Field2Curr(oReader("TotalTax2"))
            End While
        End If
        oReader.Close()

        'Bookedout
        sql = String.Empty
        sql = "SELECT SUM(Tax2) AS TotalTax2 FROM OrderHeader "
        sql += "WHERE     (OrderHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += "AND (OrderHeader.StatusId = " & OrderStatus.Bookedout & ") "

        oReader = Me.GetReader(sql)

        If oReader.HasRows Then
            While oReader.Read
                Total += Field2Curr(oReader("TotalTax2"))
            End While
        End If
        oReader.Close()

        'OnHold
        sql = String.Empty
        sql = "SELECT SUM(Tax2) AS TotalTax2 FROM OrderHeader "
        sql += "WHERE     (OrderHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += "AND (OrderHeader.StatusId = " & OrderStatus.OnHold & ") "

        oReader = Me.GetReader(sql)

        If oReader.HasRows Then
            While oReader.Read
                Total += Field2Curr(oReader("TotalTax2"))
            End While
        End If
        oReader.Close()


        Return Total
    End Function

    ' Function to compute the amount of AR credits as a result of a collections receipt
    Public Function GetTotalAccountsReceivableCollectionsCreditsAmount(ByVal StartDate As Date, ByVal EndDate As Date) As Double

        Dim sql As String = "SELECT     SUM(Amount) AS ArCollections "
        sql += "FROM TransactionArHeader INNER JOIN "
        sql += " TransactionTypes ON TransactionArHeader.TransactionTypeId = TransactionTypes.Id "
        sql += String.Format("WHERE     (TransactionTypes.Id IN ({0})) ", String.Join(",", TransactionTypeWrapper.GetId(TransactionTypeKind.Payment), TransactionTypeWrapper.GetId(TransactionTypeKind.Credit)))
        sql += " AND     (TransactionArHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format("AND (TransactionArHeader.TransactionDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (TransactionArHeader.TransactionDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)

        Dim oReader As SqlDataReader = Me.GetReader(sql)
        Dim Total As Double = 0
        If oReader.HasRows Then
            While oReader.Read
                ' Abs applies to the combined sum, not to each row, so amounts of opposite sign
                ' cancel first. For example, -100 and 30 give 70.
                Total = System.Math.Abs(Field2Curr(oReader("ArCollections")))
            End While
        End If
        oReader.Close()

        Return Total

    End Function
    ''' <summary>
    ''' Sums the Tax1 column the same way the Tax2 total is built: one query per status, with the
    ''' first assigning and the rest adding.
    ''' </summary>
    Public Function GetTotalTax1CollectedAmount(ByVal StartDate As Date, ByVal EndDate As Date) As Double

        'Sold
        Dim sql As String = "SELECT SUM(Tax1) AS TotalTax1 FROM OrderHeader "
        sql += "WHERE     (OrderHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += "AND (OrderHeader.StatusId = " & OrderStatus.Sold & ") "

        Dim oReader As SqlDataReader = Me.GetReader(sql)
        Dim Total As Double = 0
        If oReader.HasRows Then
            While oReader.Read
                ' The Sold result becomes the starting total for the three statuses that follow.
                Total = Field2Curr(oReader("TotalTax1"))
            End While
        End If
        oReader.Close()

        'Closed
        sql = String.Empty
        sql = "SELECT SUM(Tax1) AS TotalTax1 FROM OrderHeader "
        sql += "WHERE     (OrderHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += "AND (OrderHeader.StatusId = " & OrderStatus.Closed & ") "

        oReader = Me.GetReader(sql)

        If oReader.HasRows Then
            While oReader.Read
                Total += Field2Curr(oReader("TotalTax1"))
            End While
        End If
        oReader.Close()

        'Bookedout
        sql = String.Empty
        sql = "SELECT SUM(Tax1) AS TotalTax1 FROM OrderHeader "
        sql += "WHERE     (OrderHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += "AND (OrderHeader.StatusId = " & OrderStatus.Bookedout & ") "

        oReader = Me.GetReader(sql)

        If oReader.HasRows Then
            While oReader.Read
                Total += Field2Curr(oReader("TotalTax1"))
            End While
        End If
        oReader.Close()

        'OnHold
        sql = String.Empty
        sql = "SELECT SUM(Tax1) AS TotalTax1 FROM OrderHeader "
        sql += "WHERE     (OrderHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += "AND (OrderHeader.StatusId = " & OrderStatus.OnHold & ") "

        oReader = Me.GetReader(sql)

        If oReader.HasRows Then
            While oReader.Read
                Total += Field2Curr(oReader("TotalTax1"))
            End While
        End If
        oReader.Close()


        Return Total
    End Function


    Public Function GetTotalSalesToAccountForAmount(ByVal StartDate As Date, ByVal EndDate As Date) As Double

        Dim sql As String = String.Empty
        sql += "SELECT ISNULL(SUM(Subtotal), 0) "
        sql += " FROM OrderHeader "
        sql += String.Format(" WHERE     (OrderHeader.SiteID = {0}) ", SiteId)
        sql += String.Format(" AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format(" AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += String.Format(" AND (OrderHeader.StatusId IN ({0}))", String.Join(", ", CInt(OrderStatus.Sold), CInt(OrderStatus.Closed), CInt(OrderStatus.Bookedout), CInt(OrderStatus.OnHold)))

        Return Convert.ToDouble(GetScaler(sql))

    End Function

    ''' <summary>
    ''' orderTable is inserted as a table name, so it has to name a detail table with LineTotal,
    ''' OrderHeaderId and SalesCategoryId columns. It is joined to OrderHeader so that site, date
    ''' and status can be filtered on the header.
    ''' </summary>
    Private Function getTotalOrderSales(ByVal orderTable As String, ByVal SalesCategoryID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As Double

        Dim sql As String = String.Empty
        sql += String.Format("SELECT     ISNULL(SUM({0}.LineTotal), 0) ", orderTable)
        sql += "FROM         OrderHeader INNER JOIN "
        sql += String.Format("{0} ON OrderHeader.Id = {0}.OrderHeaderId ", orderTable)
        sql += String.Format("WHERE     (OrderHeader.SiteID = {0}) ", SiteId)
        sql += String.Format(" AND ({0}.SalesCategoryId = {1}) ", orderTable, SalesCategoryID)
        sql += String.Format(" AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format(" AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += String.Format(" AND (OrderHeader.StatusId IN ({0}))", String.Join(", ", CInt(OrderStatus.Sold), CInt(OrderStatus.Closed), CInt(OrderStatus.Bookedout), CInt(OrderStatus.OnHold)))

        Return Convert.ToDouble(GetScaler(sql))

    End Function

    ''' <summary>
    ''' Cost is taken per line as Units times Cost and then summed, using the same filters as
    ''' getTotalOrderSales.
    ''' </summary>
    Private Function getTotalOrderCost(ByVal orderTable As String, ByVal SalesCategoryID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As Double

        Dim sql As String = String.Empty
        sql += String.Format("SELECT     ISNULL(SUM({0}.Units * {0}.Cost), 0) ", orderTable)
        sql += "FROM         OrderHeader INNER JOIN "
        sql += String.Format("{0} ON OrderHeader.Id = {0}.OrderHeaderId ", orderTable)
        sql += String.Format("WHERE     (OrderHeader.SiteID = {0}) ", SiteId)
        sql += String.Format(" AND ({0}.SalesCategoryId = {1}) ", orderTable, SalesCategoryID)
        sql += String.Format(" AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format(" AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        sql += String.Format(" AND (OrderHeader.StatusId IN ({0}))", String.Join(", ", CInt(OrderStatus.Sold), CInt(OrderStatus.Closed), CInt(OrderStatus.Bookedout), CInt(OrderStatus.OnHold)))

        Return Convert.ToDouble(GetScaler(sql))

    End Function

    ' Method to get the total stock sales for a category
    Public Function GetTotalStockSales(ByVal SalesCategoryID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As Double

        ' Stock lines are read from OrderDetailStockItems.
        Return getTotalOrderSales("OrderDetailStockItems", SalesCategoryID, StartDate, EndDate)

    End Function

    ' Method to get the total stock costs for a category
    Public Function GetTotalStockCost(ByVal SalesCategoryID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As Double

        Return getTotalOrderCost("OrderDetailStockItems", SalesCategoryID, StartDate, EndDate)

    End Function

    Public Function GetTotalOtherCost(ByVal SalesCategoryID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As Double

        ' Other items use the same cost query, pointed at OrderDetailOtherItems.
        Return getTotalOrderCost("OrderDetailOtherItems", SalesCategoryID, StartDate, EndDate)

    End Function
    Public Function GetTotalOtherSales(ByVal SalesCategoryID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As Double


        Return getTotalOrderSales("OrderDetailOtherItems", SalesCategoryID, StartDate, EndDate)

    End Function

    ''' <summary>
    ''' Labour sales and costs come from OrderDetailServiceLabour through the same two helpers.
    ''' </summary>
    Public Function GetTotalLabourSales(ByVal SalesCategoryID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As Double
        Return getTotalOrderSales("OrderDetailServiceLabour", SalesCategoryID, StartDate, EndDate)
    End Function

    Public Function GetTotalLabourCost(ByVal SalesCategoryID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As Double
        Return getTotalOrderCost("OrderDetailServiceLabour", SalesCategoryID, StartDate, EndDate)
    End Function

    ''' <summary>
    ''' Every checkout line whose payment type is not Charge counts toward this total. ISNULL
    ''' returns 0 for an order with no such lines.
    ''' </summary>
    Public Function GetOrderHeaderAmountPaidAtPointOfSale(ByVal orderHeaderId As Integer) As Double
        Dim sql As String = String.Empty
        sql += "SELECT     ISNULL(SUM(Amount), 0) "
        sql += "FROM         OrderCheckoutDetail "
        sql += String.Format("WHERE     (PaymentTypeId <> {0}) AND (OrderHeaderId = {1})", PaymentTypeWrapper.GetId(PaymentTypeKind.Charge), orderHeaderId)
        Return Convert.ToDouble(GetScaler(sql))
    End Function

    ' Method to get the total amount for a charge made on or before a given date
    Public Function GetPreviousAccountsReceivableChargePayments(ByVal OrderHeaderId As Integer, ByVal AsAtDate As Date) As Double

        Dim Amount As Double = 0.0
        Dim total As Decimal = 0

        Dim sql As String = "SELECT SUM(Amount) As TotalPayments FROM TransactionArDetail WHERE OrderHeaderId = " & OrderHeaderId
        sql += String.Format(" AND TransactionTypeId = {0}", TransactionTypeWrapper.GetId(TransactionTypeKind.Payment))
        sql += String.Format(" AND (TransactionDate <= {0}) ", AsAtDate.EndOfDay.ToSqlDateTime)

        Dim oReader As SqlDataReader = Me.GetReader(sql)
        If oReader.HasRows Then
            While oReader.Read
                Amount = System.Math.Abs(Field2Curr(oReader("TotalPayments")))
            End While
        End If
        oReader.Close()

        Return Amount

    End Function

    ' Method to get the total amount received for a charge from the order header

    Public Function GetOrderHeaderAmountReceivedFromAccountsReceivable(ByVal OrderHeaderId As Integer) As Double

        Dim Amount As Double
        Dim sql As String = "SELECT * FROM TransactionArHeader WHERE OrderHeaderId = " & OrderHeaderId
        sql += String.Format(" AND TransactionTypeId = {0}", TransactionTypeWrapper.GetId(TransactionTypeKind.Charge))
        Dim oReader As SqlDataReader = Me.GetReader(sql)
        If oReader.HasRows Then
            While oReader.Read
                ' GetTotalPaymentsOnCharge opens its own connection through GetReader. That lets
                ' it run while this outer reader is still open on a different connection.
                Dim RelatedTransID As Integer = Field2Long(oReader("Id"))
                ' Payments are counted through the end of today, since
                ' GetTotalPaymentsOnCharge applies no EndOfDay itself. They are stored as negative
                ' amounts, and Abs makes the amount received positive, as at the point of sale.
                Amount = System.Math.Abs(Me.GetTotalPaymentsOnCharge(RelatedTransID, Date.Today.EndOfDay))
            End While
        End If
        oReader.Close()

        Return Amount

    End Function

    ' Method to get the total amount of cash paid out
    Public Function GetTotalCashPaidOut(ByVal StartDate As Date, ByVal EndDate As Date) As Double
        Dim sql As String = "SELECT SUM(Amount) AS PaidOutAmount FROM PaidOuts "
        sql += " WHERE (SiteId = " & Me.SiteId & ") "
        sql += String.Format("AND (TransactionDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format("AND (TransactionDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)
        Dim Total As Double = 0
        Dim oReader As SqlDataReader = GetReader(sql)
        If oReader.HasRows Then
            While oReader.Read
                Total += Field2Curr(oReader("PaidOutAmount"))
            End While
        End If
        oReader.Close()
        Return Total
    End Function

    ' Method for checkout reports by type within a given period
    Public Function GetTotalCheckoutReceiptsAccountedFor(ByVal CheckoutType As PaymentTypeKind, _
                                                         ByVal StartDate As Date, _
                                                         ByVal EndDate As Date, _
                                                         ByVal CreditCardId As Integer) As Double

        Dim sql As String = String.Empty
        Dim Total As Double = 0

        If CheckoutType = PaymentTypeKind.CreditCard Then
            ' Checkouts at POS by type first
            sql = "SELECT     ISNULL(SUM(OrderCheckoutDetail.Amount), 0) "
            sql += "FROM         OrderHeader INNER JOIN "
            sql += "OrderCheckoutDetail ON OrderHeader.Id = OrderCheckoutDetail.OrderHeaderId "
            sql += String.Format("WHERE (OrderHeader.SiteID = {0}) ", SiteId)
            sql += String.Format(" AND (OrderCheckoutDetail.CreditCardId = {0}) ", CreditCardId)
            sql += String.Format(" AND (OrderCheckoutDetail.CheckoutDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
            sql += String.Format(" AND (OrderCheckoutDetail.CheckoutDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)

            ' ISNULL inside the query guarantees a number here, even when the range holds no
            ' checkouts.
            Total += Convert.ToDouble(GetScaler(sql))

            ' Add in any CC payments that have been made by BD
            sql = String.Empty
            sql = "SELECT     ISNULL(SUM(TransactionArHeader.Amount), 0) "
            sql += " FROM         TransactionArHeader "
            sql += String.Format(" WHERE (TransactionArHeader.SiteId = {0})", SiteId)
            sql += String.Format(" AND (TransactionArHeader.TransactionTypeId = {0}) ", TransactionTypeWrapper.GetId(TransactionTypeKind.Payment))
            sql += String.Format(" AND (TransactionArHeader.CreditCardId = {0}) ", CreditCardId)
            sql += String.Format(" AND (TransactionArHeader.TransactionDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
            sql += String.Format(" AND (TransactionArHeader.TransactionDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)

            Total += Convert.ToDouble(GetScaler(sql))

            ' Returning here keeps the credit card totals out of the PaymentTypeId queries below.
            Return Total
        End If

        ' Then cash, cheque or etransfer
        sql = "SELECT     ISNULL(SUM(OrderCheckoutDetail.Amount), 0) "
        sql += "FROM         OrderHeader INNER JOIN "
        sql += "OrderCheckoutDetail ON OrderHeader.Id = OrderCheckoutDetail.OrderHeaderId "
        sql += "WHERE (OrderHeader.SiteID = " & Me.SiteId & ") "
        sql += String.Format(" AND (OrderCheckoutDetail.PaymentTypeId = {0})", PaymentTypeWrapper.GetId(CheckoutType))
        sql += String.Format(" AND (OrderCheckoutDetail.CheckoutDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
        sql += String.Format(" AND (OrderCheckoutDetail.CheckoutDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)

        ' Counts POS checkout lines of this payment type, including Charge when that is the type
        ' requested.
        Total += Convert.ToDouble(GetScaler(sql))

        ' Then BD customer payments
        If Not CheckoutType = PaymentTypeKind.Charge Then
            sql = String.Empty
            sql += "SELECT     ISNULL(SUM(Amount), 0) "
            sql += "FROM TransactionArHeader INNER JOIN "
            sql += " TransactionTypes ON TransactionArHeader.TransactionTypeId = TransactionTypes.Id "
            ' The array holds a single id, so String.Join produces just that id and the IN list
            ' has one member.
            sql += String.Format("WHERE     (TransactionTypes.Id IN ({0})) ", String.Join(",", New Object() {TransactionTypeWrapper.GetId(TransactionTypeKind.Payment)}))
            sql += " AND     (TransactionArHeader.SiteID = " & SiteId & ") "
            sql += String.Format(" AND (PaymentTypeId = {0}) ", PaymentTypeWrapper.GetId(CheckoutType))
            sql += String.Format("AND (TransactionArHeader.TransactionDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime)
            sql += String.Format("AND (TransactionArHeader.TransactionDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime)

            ' Abs is applied only to the AR part, so that part is added as a positive amount
            ' whatever sign it is stored with.
            Total += System.Math.Abs(Convert.ToDouble(GetScaler(sql)))
        End If

        Return Total

    End Function

    ' Method to get all the service items labour detail for the Service Item History report
    Public Function GetServiceItemLabourDetail(ByVal ServiceItemId As Integer) As SqlDataReader
        Dim sql As String = "SELECT     OrderHeader.DocumentNumber, OrderHeader.DocumentDate, "
        sql += "OrderHeader.StatusId, OrderDetailServiceLabour.Description, "
        sql += "OrderDetailServiceLabour.Units, OrderDetailServiceLabour.LineTotal, "
        sql += "OrderDetailServiceItems.Counter, "
        sql += "OrderHeader.OrderDetailServiceItemId "
        sql += "FROM         OrderHeader INNER JOIN "
        sql += "OrderDetailServiceLabour ON OrderHeader.Id = OrderDetailServiceLabour.OrderHeaderId "
        sql += "INNER JOIN OrderDetailServiceItems ON OrderHeader.OrderDetailServiceItemId = OrderDetailServiceItems.Id "
        sql += String.Format(" WHERE (OrderDetailServiceItems.ServiceItemId = {0}) ", ServiceItemId)
        ' CStr on each enum member yields its numeric id for the IN list.
        sql += String.Format("AND (OrderHeader.StatusId in ({0})) ", String.Join(",", CStr(OrderStatus.Closed), CStr(OrderStatus.Open), CStr(OrderStatus.Sold)))
        Return Me.GetReader(sql)
    End Function

    ' Method to get all the service items stock detail for the Service Item History report
    Public Function GetServiceItemStockDetail(ByVal ServiceItemID As Integer) As SqlDataReader
        Dim sql As String = String.Empty
        sql = "SELECT     OrderHeader.DocumentNumber, OrderHeader.DocumentDate, "
        sql += "OrderHeader.StatusId, OrderDetailServiceItems.Counter, "
        sql += "OrderDetailStockItems.Description, OrderDetailStockItems.Units, "
        sql += "OrderDetailStockItems.LineTotal, "
        sql += "OrderHeader.OrderDetailServiceItemId "
        sql += "FROM         OrderHeader INNER JOIN "
        sql += "OrderDetailStockItems ON OrderHeader.Id = "
        sql += "OrderDetailStockItems.OrderHeaderId INNER JOIN "
        sql += "OrderDetailServiceItems ON OrderHeader.OrderDetailServiceItemId = "
        sql += "OrderDetailServiceItems.Id "
        sql += String.Format(" WHERE (OrderDetailServiceItems.ServiceItemId = {0}) ", ServiceItemID)
        sql += String.Format("AND (OrderHeader.StatusId in ({0})) ", String.Join(",", CStr(OrderStatus.Closed), CStr(OrderStatus.Open), CStr(OrderStatus.Sold)))
        Return Me.GetReader(sql)
    End Function

    ' Method to get the tax number from the company table 
    Public Function GetCompanyTaxNumber() As String
        Dim sql As String = "SELECT BusinessNumber FROM Company"
        Dim oReader As SqlDataReader = Me.GetReader(sql)
        Dim TaxNumber As String = String.Empty
        If oReader.HasRows Then
            While oReader.Read
                TaxNumber = Field2Str(oReader("BusinessNumber"))
            End While
        End If
        oReader.Close()
        Return TaxNumber
    End Function

    Public Function DateFilter(ByVal field As String, ByVal startDate As Date, ByVal endDate As Date) As String
        ' by default set inclusive as true
        Return DateFilter(field, startDate, endDate, True)
    End Function

    ''' <summary>
    ''' Returns a fragment with surrounding spaces so it can be concatenated into a WHERE clause.
    ''' With inclusive, the range widens to whole days: a start at 10:30 becomes midnight and the
    ''' end becomes end of day. Without it, the exact timestamps are compared, still using &gt;= and
    ''' &lt;=.
    ''' </summary>
    Public Function DateFilter(ByVal field As String, ByVal startDate As Date, ByVal endDate As Date, ByVal inclusive As Boolean) As String
        If inclusive Then
            Return String.Format(" (({0} >= {1}) AND ({0} <= {2})) ", field, startDate.StartOfDay.ToSqlDateTime, endDate.EndOfDay.ToSqlDateTime)
        Else
            Return String.Format(" (({0} >= {1}) AND ({0} <= {2})) ", field, startDate.ToSqlDateTime, endDate.ToSqlDateTime)
        End If
    End Function

    ''' <summary>
    ''' Each status is written as its integer id. For example, Sold and Closed become " (field in
    ''' (a,b)) " with their numeric values, in the order the statuses were passed.
    ''' </summary>
    Public Function StatusFilter(ByVal field As String, ByVal ParamArray status() As OrderStatus) As String
        Dim statusIds As New List(Of String)
        For Each item In status
            statusIds.Add(CInt(item).ToString)
        Next
        Return String.Format(" ({0} in ({1})) ", field, String.Join(",", statusIds))
    End Function
    ''' <summary>
    ''' Compares the given column with this instance's SiteId, which is inserted as text.
    ''' </summary>
    Public Function SiteFilter(ByVal field As String) As String
        Return String.Format(" ({0} = {1}) ", field, Me.SiteId)
    End Function

    ''' <summary>
    ''' The order must resolve through its customer to a tax profile. With no row, ExecuteScalar
    ''' returns Nothing, which Convert.ToString turns into an empty string. A NULL Tax1Name becomes
    ''' an empty string, which Tax1Defined treats as undefined.
    ''' </summary>
    Public Function GetTax1Name(ByVal orderHeaderId As Integer) As String

        ' confirm a valid connection string has been set
        If String.IsNullOrWhiteSpace(Me.ConnectionString) Then
            Throw New InvalidOperationException("Connection string has not been set")
        End If

        Dim sql As String = String.Empty
        sql += "SELECT    TaxProfiles.Tax1Name " & Environment.NewLine
        sql += "FROM         OrderHeader INNER JOIN " & Environment.NewLine
        sql += "                      OrderDetailCustomer ON OrderHeader.OrderDetailCustomerId = OrderDetailCustomer.Id INNER JOIN " & Environment.NewLine
        sql += "                      Customers ON OrderDetailCustomer.CustomerId = Customers.Id INNER JOIN " & Environment.NewLine
        sql += "                      TaxProfiles ON Customers.TaxProfileId = TaxProfiles.Id " & Environment.NewLine
        ' An INNER JOIN chain means an order missing its customer detail, customer or tax profile
        ' returns no row.
        sql += String.Format("WHERE     (OrderHeader.Id = {0})", orderHeaderId.ToString)


        Dim Connection As New SqlConnection(Me.ConnectionString)
        Connection.Open()

        Dim Command As New SqlCommand(sql, Connection)
        Dim taxName As String = Convert.ToString(Command.ExecuteScalar)
        ' The command and connection are released before returning, so nothing stays open after
        ' the scalar is read.
        Command.Dispose()
        Connection.Close()
        Connection.Dispose()

        Return taxName
    End Function

    ''' <summary>
    ''' Same query as GetTax1Name, applied to Tax2Name.
    ''' </summary>
    Public Function GetTax2Name(ByVal orderHeaderId As Integer) As String

        ' confirm a valid connection string has been set
        If String.IsNullOrWhiteSpace(Me.ConnectionString) Then
            Throw New InvalidOperationException("Connection string has not been set")
        End If

        Dim sql As String = String.Empty
        sql += "SELECT    TaxProfiles.Tax2Name " & Environment.NewLine
        sql += "FROM         OrderHeader INNER JOIN " & Environment.NewLine
        sql += "                      OrderDetailCustomer ON OrderHeader.OrderDetailCustomerId = OrderDetailCustomer.Id INNER JOIN " & Environment.NewLine
        sql += "                      Customers ON OrderDetailCustomer.CustomerId = Customers.Id INNER JOIN " & Environment.NewLine
        sql += "                      TaxProfiles ON Customers.TaxProfileId = TaxProfiles.Id " & Environment.NewLine
        ' The WHERE clause matches GetTax1Name, so both names come from the same tax profile row.
        sql += String.Format("WHERE     (OrderHeader.Id = {0})", orderHeaderId.ToString)


        Dim Connection As New SqlConnection(Me.ConnectionString)
        Connection.Open()

        Dim Command As New SqlCommand(sql, Connection)
        Dim taxName As String = Convert.ToString(Command.ExecuteScalar)
        Command.Dispose()
        Connection.Close()
        Connection.Dispose()

        Return taxName
    End Function

    ''' <summary>
    ''' Each call runs a query. A name made only of whitespace also counts as not defined.
    ''' </summary>
    Public Function Tax1Defined(ByVal orderHeaderId As Integer) As Boolean
        Return Not String.IsNullOrWhiteSpace(Me.GetTax1Name(orderHeaderId))
    End Function

    Public Function Tax2Defined(ByVal orderHeaderId As Integer) As Boolean
        Return Not String.IsNullOrWhiteSpace(Me.GetTax2Name(orderHeaderId))
    End Function

    ''' <summary>
    ''' The disclaimer is matched by the order's DocumentTypeId, not by the order itself. When
    ''' several disclaimer rows match, their texts are joined with a blank line between them.
    ''' </summary>
    Public Function GetDisclaimer(ByVal orderHeaderId As Integer) As String

        ' confirm a valid connection string has been set
        If String.IsNullOrWhiteSpace(Me.ConnectionString) Then
            Throw New InvalidOperationException("Connection string has not been set")
        End If

        Dim sql As String = String.Empty
        sql += "SELECT    Description " & Environment.NewLine
        sql += "FROM         Disclaimers INNER JOIN " & Environment.NewLine
        sql += "                      OrderHeader ON Disclaimers.DocumentTypeId = OrderHeader.DocumentTypeId " & Environment.NewLine
        sql += String.Format("WHERE     (OrderHeader.Id = {0})", orderHeaderId.ToString)


        Dim Connection As New SqlConnection(Me.ConnectionString)
        Connection.Open()

        Dim Command As New SqlCommand(sql, Connection)
        Dim disclaimer As String = String.Empty
        Dim oReader As SqlDataReader = Command.ExecuteReader
        If oReader.HasRows Then
            While oReader.Read
                ' The separator is added only once some text has accumulated, so the first
                ' non-blank description starts the result without leading newlines.
                If Not String.IsNullOrWhiteSpace(disclaimer) Then
                    disclaimer += Environment.NewLine
                    disclaimer += Environment.NewLine
                End If
                disclaimer += oReader.GetString(0)
            End While
        End If

        ' Closing the connection also ends the reader opened on it.
        Command.Dispose()
        Connection.Close()
        Connection.Dispose()

        Return disclaimer
    End Function

    ' Method to get order service item id based on order header id
    Public Function GetOrderServiceItemId(ByVal OrderHeaderId As Integer) As Integer

        ' confirm a valid connection string has been set
        If String.IsNullOrWhiteSpace(Me.ConnectionString) Then
            Throw New InvalidOperationException("Connection string has not been set")
        End If

        Dim sql As String = String.Empty

        sql += "SELECT     OrderDetailServiceItems.ServiceItemId "
        sql += "FROM         OrderDetailNeedAttention INNER JOIN "
        sql += "                      OrderHeader ON OrderDetailNeedAttention.OrderHeaderId = OrderHeader.Id INNER JOIN "
        sql += "                      OrderDetailServiceItems ON OrderHeader.OrderDetailServiceItemId = OrderDetailServiceItems.Id "
        sql += String.Format("WHERE     (OrderDetailNeedAttention.OrderHeaderId = {0}) ", OrderHeaderId)

        Dim Connection As New SqlConnection(Me.ConnectionString)
        Connection.Open()

        Dim Command As New SqlCommand(sql, Connection)
        Dim serviceItemId As Integer = CInt(Command.ExecuteScalar)
        Command.Dispose()
        Connection.Close()
        Connection.Dispose()

        Return serviceItemId
    End Function

End Class
