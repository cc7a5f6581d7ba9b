' Builds the account history report for one customer by filling a DataTable with three kinds of
' rows: a balance-forward row ("BF"), receivable transactions in the chosen date range ("AR"), and
' point-of-sale payment totals for orders checked out in that range ("POS"). GenerateData writes
' into Me.Data by the column names that GenerateDataTableStructure creates, so the structure must
' exist before data is generated. The date range is read from the parameter control, and
' CustomerId must be set by the caller. SetCustomReportFields copies the control's filter
' description into a text object on the report document.
Imports CrystalDecisions.CrystalReports.Engine
Imports MelriVio.ExtensionMethods

Namespace Customer
    ''' <summary>
    ''' Rows are appended in phase order (BF, then AR sorted by date, then POS order by order), so
    ''' the table as a whole is not merged into one date order here.
    ''' </summary>
    Public Class AccountHistory
        Inherits CompanyHeaderReportBase

#Region " Declarations "

        ''' <summary>
        ''' Every query filters on this value, and nothing in this class sets it, so a caller that
        ''' never assigns it queries customer 0.
        ''' </summary>
        Private _CustomerId As Integer
        ''' <summary>
        ''' Created on first read of Report; assigning Nothing through the setter makes the next
        ''' read build a fresh AccountHistoryReport.
        ''' </summary>
        Private _Report As CrystalDecisions.CrystalReports.Engine.ReportDocument
        ''' <summary>
        ''' Only the ParameterControl getter assigns this field, and only with an
        ''' AccountHistoryParameterUserControl, which is why the DirectCast calls in GenerateData
        ''' and SetCustomReportFields succeed.
        ''' </summary>
        Private _ParameterControl As ParameterUserControl

#End Region

#Region " Properties "

        Public Property CustomerId() As Integer
            Get
                Return _CustomerId
            End Get
            Set(ByVal Value As Integer)
                _CustomerId = Value
            End Set
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Account History"
            End Get
        End Property

        Public Overrides Property Report() As CrystalDecisions.CrystalReports.Engine.ReportDocument
            Get
                If Me._Report Is Nothing Then
                    Me._Report = New AccountHistoryReport
                End If
                Return Me._Report
            End Get
            Set(ByVal Value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
                Me._Report = Value
            End Set
        End Property

        ''' <summary>
        ''' Lazily built once and then reused, so the dates the user picked stay in place across
        ''' repeated report runs.
        ''' </summary>
        Public Overrides ReadOnly Property ParameterControl() As ParameterUserControl
            Get
                If Me._ParameterControl Is Nothing Then
                    Me._ParameterControl = New AccountHistoryParameterUserControl
                End If
                Return Me._ParameterControl
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Replaces Me.Data with a new empty table named "CustomerHistory", discarding any earlier
        ''' rows. Only POS rows fill PosAmount, and only BF and AR rows fill Amount, so each row
        ''' leaves the other amount column as DBNull. DataRow.Item by name throws if a column is
        ''' missing, so the names added here must match the ones used in GenerateData.
        ''' </summary>
        Protected Overrides Sub GenerateDataTableStructure()

            Me.Data = New DataTable("CustomerHistory")

            'these elements serve as connections to the customers active account
            Dim tidColumn As New System.Data.DataColumn("TransactionID", GetType(System.Int32))
            Dim oidColumn As New System.Data.DataColumn("OrderHeaderID", GetType(System.Int32))
            Dim tranCodeColumn As New System.Data.DataColumn("TransactionCode", GetType(System.String))
            Dim customeridColumn As New System.Data.DataColumn("CustomerID", GetType(System.Int32))
            Dim tranDateColumn As New System.Data.DataColumn("TransactionDate", GetType(System.DateTime))
            Dim tranTypeColumn As New System.Data.DataColumn("TransactionType", GetType(System.String))
            Dim posAmountColumn As New System.Data.DataColumn("PosAmount", GetType(System.Double))
            Dim amountColumn As New System.Data.DataColumn("Amount", GetType(System.Double))
            Dim methodOfPaymentColumn As New System.Data.DataColumn("MethodOfPayment", GetType(System.String))
            Dim refColumn As New System.Data.DataColumn("Reference", GetType(System.String))
            Dim servDescColumn As New System.Data.DataColumn("ServiceDescription", GetType(System.String))
            Dim lastnameColumn As New System.Data.DataColumn("LastName", GetType(System.String))
            Dim firstnameColumn As New System.Data.DataColumn("FirstName", GetType(System.String))

            Me.Data.Columns.Add(tidColumn)
            Me.Data.Columns.Add(oidColumn)
            Me.Data.Columns.Add(tranCodeColumn)
            Me.Data.Columns.Add(customeridColumn)
            Me.Data.Columns.Add(tranDateColumn)
            Me.Data.Columns.Add(tranTypeColumn)
            Me.Data.Columns.Add(posAmountColumn)
            Me.Data.Columns.Add(amountColumn)
            Me.Data.Columns.Add(methodOfPaymentColumn)
            Me.Data.Columns.Add(refColumn)
            Me.Data.Columns.Add(servDescColumn)
            Me.Data.Columns.Add(lastnameColumn)
            Me.Data.Columns.Add(firstnameColumn)

        End Sub

        ''' <summary>
        ''' Runs three queries in sequence through one SqlHelper. Each reader is closed after its
        ''' loop, and the POS phase nests two readers inside the order-id reader. Base GenerateData
        ''' is called only once all rows are in Me.Data.
        ''' </summary>
        Protected Overrides Sub GenerateData()
            Dim helper As New SqlHelper(Me.ConnectionString, Me.SiteId)


            ' The control already stores StartDate at start of day and EndDate at end of day; the
            ' StartOfDay and EndOfDay calls below apply the same conversions again.
            Dim parameters As AccountHistoryParameterUserControl = DirectCast(Me.ParameterControl, AccountHistoryParameterUserControl)

            Dim startDate As DateTime = parameters.StartDate
            Dim endDate As DateTime = parameters.EndDate

            'step 0:  get current balance forward 
            Dim sql As String = String.Empty

            ' The balance forward sums every account transaction dated before the StartOfDay of the
            ' start date. Grouping by name gives one row per customer name pair.
            sql = "SELECT SUM(dbo.TransactionArHeader.Amount) AS BalanceForward, dbo.Customers.FirstName, dbo.Customers.LastName "
            sql &= "FROM dbo.TransactionArHeader INNER JOIN "
            sql &= "dbo.Customers ON dbo.TransactionArHeader.CustomerId = dbo.Customers.Id "
            ' SiteId and CustomerId are numbers formatted straight into the SQL text.
            sql &= String.Format("WHERE (Customers.SiteId = {0}) AND (CustomerId = {1}) ", Me.SiteId, Me.CustomerId)
            ' The strict "<" pairs with the ">=" of the transaction query, so a transaction at
            ' exactly the start boundary is counted once, in the detail rows and not in the
            ' balance.
            sql &= String.Format("AND (TransactionDate < {0}) ", startDate.StartOfDay.ToSqlDateTime)
            sql &= "GROUP BY dbo.Customers.FirstName, dbo.Customers.LastName "

            ' The balance-forward display name fills ServiceDescription, TransactionType,
            ' MethodOfPayment and Reference on the BF row.
            Dim balanceForwardName As String = TransactionTypeWrapper.GetItem(TransactionTypeKind.BalanceForward).DisplayName
            Dim reader As SqlClient.SqlDataReader = helper.GetReader(sql)
            If reader.HasRows = True Then
                Do While reader.Read = True

                    'step 1: if balance forward amount is not zero, add it to the report dataset
                    If SqlWrapper.Field2Curr(reader.Item("BalanceForward")) <> 0 Then
                        ' A sum of zero adds no row, for example a 100.00 charge offset by a
                        ' -100.00 payment. With no earlier transactions at all, the grouped query
                        ' returns no row, so no BF row is added either.
                        Dim r As DataRow = Me.Data.NewRow

                        ' Zeros stand in for the IDs because this row is a sum of many
                        ' transactions, not a single one.
                        r.Item("TransactionID") = 0
                        r.Item("OrderHeaderID") = 0
                        r.Item("TransactionCode") = "BF"
                        r.Item("CustomerID") = Me.CustomerId
                        r.Item("ServiceDescription") = balanceForwardName
                        ' The row's date comes from a separate helper call, not from the summed
                        ' query.
                        r.Item("TransactionDate") = helper.GetCustomerBalanceForwardDate(Me.CustomerId, startDate)
                        r.Item("TransactionType") = balanceForwardName
                        r.Item("Amount") = SqlWrapper.Field2Curr(reader.Item("BalanceForward"))
                        r.Item("MethodOfPayment") = balanceForwardName
                        r.Item("Reference") = balanceForwardName
                        r.Item("FirstName") = SqlWrapper.Field2Str(reader.Item("FirstName"))
                        r.Item("LastName") = SqlWrapper.Field2Str(reader.Item("LastName"))
                        Me.Data.Rows.Add(r)

                    End If
                Loop

                sql = String.Empty
            End If
            ' The reader is closed before the next GetReader call reuses the helper.
            reader.Close()

            sql = String.Empty

            ' The inner joins to TransactionTypes and PaymentTypes drop transactions without a
            ' matching type row. The left joins keep transactions that have no credit card, order
            ' or service item.
            sql &= "SELECT     TOP (100) PERCENT TransactionArHeader.Id, TransactionArHeader.Amount, TransactionArHeader.TransactionDate,  "
            sql &= "                      TransactionTypes.FriendlyName AS TransactionType, TransactionArHeader.OrderHeaderId, TransactionArHeader.Reference, TransactionArHeader.CustomerId,  "
            sql &= "                      ServiceItems.Make, ServiceItems.Model, ServiceItems.ModelYear, ServiceItems.PlateNumber, Customers.FirstName, Customers.LastName,  "
            sql &= "                      CreditCards.Name AS CreditCardName, PaymentTypes.FriendlyName AS MethodOfPayment "
            sql &= "FROM         Customers INNER JOIN "
            sql &= "                      TransactionArHeader ON Customers.Id = TransactionArHeader.CustomerId INNER JOIN "
            sql &= "                      TransactionTypes ON TransactionArHeader.TransactionTypeId = TransactionTypes.Id INNER JOIN "
            sql &= "                      PaymentTypes ON TransactionArHeader.PaymentTypeId = PaymentTypes.Id LEFT OUTER JOIN "
            sql &= "                      CreditCards ON TransactionArHeader.CreditCardId = CreditCards.Id LEFT OUTER JOIN "
            ' This is a nested join: OrderHeader is left-joined to OrderDetailServiceItems first,
            ' and the ON clause that follows links that group to TransactionArHeader. A
            ' transaction with no order still appears, with null vehicle fields.
            sql &= "                      OrderHeader LEFT OUTER JOIN "
            sql &= "                      OrderDetailServiceItems ON OrderHeader.OrderDetailServiceItemId = OrderDetailServiceItems.Id ON  "
            sql &= "                      TransactionArHeader.OrderHeaderId = OrderHeader.Id LEFT OUTER JOIN "
            sql &= "                      ServiceItems ON OrderDetailServiceItems.ServiceItemId = ServiceItems.Id "
            sql &= String.Format("WHERE (TransactionArHeader.SiteId = {0})", Me.SiteId)
            sql &= String.Format(" AND (TransactionArHeader.CustomerId = {0})", Me.CustomerId)
            ' The range is inclusive at both ends. When start and end are the same day, the query
            ' covers that whole day.
            sql &= String.Format(" AND (TransactionArHeader.TransactionDate >= {0})", startDate.StartOfDay.ToSqlDateTime)
            sql &= String.Format(" AND (TransactionArHeader.TransactionDate <= {0})", endDate.EndOfDay.ToSqlDateTime)
            sql &= "ORDER BY TransactionArHeader.TransactionDate"

            Dim r1 As SqlClient.SqlDataReader = helper.GetReader(sql)
            If r1.HasRows Then
                Do While r1.Read = True
                    Dim r As System.Data.DataRow = Me.Data.NewRow
                    r.Item("TransactionID") = SqlWrapper.Field2Long(r1.Item("ID"))
                    r.Item("OrderHeaderID") = SqlWrapper.Field2Long(r1.Item("OrderHeaderID"))
                    r.Item("TransactionCode") = "AR"
                    r.Item("CustomerID") = Me.CustomerId
                    ' Builds "ModelYear Make Model" joined by single spaces from the service item
                    ' tied to the order.
                    r.Item("ServiceDescription") = SqlWrapper.Field2Str(r1.Item("ModelYear") & " " & SqlWrapper.Field2Str(r1.Item("Make")) & " " & SqlWrapper.Field2Str(r1.Item("Model")))
                    r.Item("TransactionDate") = SqlWrapper.Field2Date(r1.Item("TransactionDate"))
                    ' The friendly name from TransactionTypes is copied as-is, without a
                    ' SqlWrapper conversion.
                    r.Item("TransactionType") = r1.Item("TransactionType")
                    r.Item("Amount") = SqlWrapper.Field2Curr(r1.Item("Amount"))

                    Dim pType As String = SqlWrapper.Field2Str(r1.Item("MethodOfPayment"))
                    ' For a "CreditCard" payment type, the row shows the card's name when one is
                    ' joined and "Credit Card" otherwise. Any other type shows its friendly name,
                    ' for example "Cash".
                    Select Case pType
                        Case "CreditCard"
                            If SqlWrapper.Field2Str(r1.Item("CreditCardName")).ToString.Length > 0 Then
                                r.Item("MethodOfPayment") = SqlWrapper.Field2Str(r1.Item("CreditCardName"))
                            Else
                                r.Item("MethodOfPayment") = "Credit Card"
                            End If
                        Case Else
                            r.Item("MethodOfPayment") = SqlWrapper.Field2Str(r1.Item("MethodOfPayment"))
                    End Select

                    r.Item("Reference") = SqlWrapper.Field2Str(r1.Item("Reference"))
                    r.Item("FirstName") = SqlWrapper.Field2Str(r1.Item("FirstName"))
                    r.Item("LastName") = SqlWrapper.Field2Str(r1.Item("LastName"))
                    Me.Data.Rows.Add(r)
                Loop
            End If
            r1.Close()


            'step 3: retrieve pos payments (grouped by paymentTypeId, orderHeaderId)
            sql = String.Empty
            ' Order ids come from checkout lines dated in the range. This query has no SiteId
            ' filter; the site check is applied per order in the order-info query.
            sql = "SELECT DISTINCT OrderHeaderId " & _
                "FROM OrderCheckoutDetail "
            sql &= String.Format("WHERE (CustomerId = {0}) ", Me.CustomerId)
            sql &= String.Format("AND (CheckoutDate >= {0}) ", startDate.StartOfDay.ToSqlDateTime)
            sql &= String.Format("AND (CheckoutDate <= {0}) ", endDate.EndOfDay.ToSqlDateTime)
            Dim orderids As SqlClient.SqlDataReader = helper.GetReader(sql)
            If orderids.HasRows Then
                Do While orderids.Read
                    'for each order, get the order Info
                    sql = "SELECT     OrderHeader.Id, OrderHeader.DocumentNumber, " & _
                             "OrderHeader.DocumentDate, Customers.FirstName, Customers.LastName, " & _
                             "ServiceItems.Make, ServiceItems.Model, ServiceItems.ModelYear, ServiceItems.PlateNumber " & _
                             "FROM         OrderHeader INNER JOIN " & _
                             "OrderDetailCustomer ON OrderHeader.OrderDetailCustomerId = OrderDetailCustomer.Id INNER JOIN " & _
                             "Customers ON OrderDetailCustomer.CustomerId = Customers.Id LEFT OUTER JOIN " & _
                             "ServiceItems INNER JOIN " & _
                             "OrderDetailServiceItems ON ServiceItems.Id = OrderDetailServiceItems.ServiceItemId ON  " & _
                             "OrderHeader.OrderDetailServiceItemId = OrderDetailServiceItems.Id "
                    ' If the order belongs to another site, this query returns no rows, and the
                    ' order adds no POS rows.
                    sql &= "WHERE (OrderHeader.SiteId = " & Me.SiteId & ") "
                    sql += "AND (OrderHeader.Id = " & orderids.Item("OrderHeaderId") & ")"


                    ' The orderids reader stays open while this reader and the PosAmounts reader
                    ' are opened. Each inner reader is closed after its loop.
                    Dim orderinfo As SqlClient.SqlDataReader = helper.GetReader(sql)
                    If orderinfo.HasRows = True Then
                        Do While orderinfo.Read = True
                            'for each order, get the pos amounts (grouped by amount, methodOfPayment)
                            sql = String.Empty

                            ' Sums every checkout line of the order, with no date filter, grouped
                            ' by payment type, original payment type, card name and type name. An
                            ' order paid 40.00 in cash and 60.00 by card yields two POS rows, one
                            ' of 40.00 and one of 60.00.
                            sql += "SELECT     SUM(OrderCheckoutDetail.Amount) AS PosAmount, PaymentTypeId, OriginalPaymentTypeId, CreditCards.Name, PaymentTypes.FriendlyName AS CheckoutType "
                            sql += "FROM         OrderCheckoutDetail INNER JOIN "
                            sql += "                      PaymentTypes ON OrderCheckoutDetail.PaymentTypeId = PaymentTypes.Id LEFT OUTER JOIN "
                            sql += "                      CreditCards ON OrderCheckoutDetail.CreditCardId = CreditCards.Id "
                            sql += "WHERE (OrderCheckoutDetail.OrderHeaderId = " & orderinfo.Item("Id") & ") "
                            sql += "GROUP BY PaymentTypeId, OriginalPaymentTypeId, CreditCards.Name, OrderCheckoutDetail.OrderHeaderId, PaymentTypes.FriendlyName"

                            Dim PosAmounts As SqlClient.SqlDataReader = helper.GetReader(sql)
                            If PosAmounts.HasRows Then
                                Do While PosAmounts.Read = True
                                    ' A group is skipped if either its current or its original
                                    ' payment type is CreditCardLater. A line that started as
                                    ' CreditCardLater and was later changed to another type is
                                    ' still left out.
                                    If (Not SqlWrapper.Field2Long(PosAmounts.Item("PaymentTypeId")) = PaymentTypeWrapper.GetId(PaymentTypeKind.CreditCardLater)) And Not (SqlWrapper.Field2Long(PosAmounts.Item("OriginalPaymentTypeId")) = PaymentTypeWrapper.GetId(PaymentTypeKind.CreditCardLater)) Then

                                        Dim r3 As System.Data.DataRow = Me.Data.NewRow
                                        ' POS rows have no receivable transaction, so the order Id
                                        ' fills both ID columns.
                                        r3.Item("TransactionID") = orderinfo.Item("Id")
                                        r3.Item("OrderHeaderID") = orderinfo.Item("Id")
                                        r3.Item("TransactionCode") = "POS"
                                        r3.Item("CustomerID") = Me.CustomerId
                                        r3.Item("ServiceDescription") = SqlWrapper.Field2Str(orderinfo.Item("ModelYear") & " " & SqlWrapper.Field2Str(orderinfo.Item("Make")) & " " & SqlWrapper.Field2Str(orderinfo.Item("Model")))
                                        ' The row is dated by the order's DocumentDate, while
                                        ' selection used CheckoutDate, so the two dates can
                                        ' differ.
                                        r3.Item("TransactionDate") = SqlWrapper.Field2Date(orderinfo.Item("DocumentDate"))
                                        r3.Item("TransactionType") = "Pos Payment"
                                        r3.Item("Reference") = SqlWrapper.Field2Str(orderinfo.Item("DocumentNumber"))
                                        r3.Item("PosAmount") = SqlWrapper.Field2Curr(PosAmounts.Item("PosAmount"))
                                        r3.Item("FirstName") = SqlWrapper.Field2Str(orderinfo.Item("FirstName"))
                                        r3.Item("LastName") = SqlWrapper.Field2Str(orderinfo.Item("LastName"))

                                        Dim p3Type As String = SqlWrapper.Field2Str(PosAmounts.Item("CheckoutType"))
                                        ' Same card-name rule as the AR rows, applied to the
                                        ' checkout type name.
                                        Select Case p3Type
                                            Case "CreditCard"
                                                If SqlWrapper.Field2Str(PosAmounts.Item("Name")).ToString.Length > 0 Then
                                                    r3.Item("MethodOfPayment") = SqlWrapper.Field2Str(PosAmounts.Item("Name"))
                                                Else
                                                    r3.Item("MethodOfPayment") = "Credit Card"
                                                End If
                                            Case Else
                                                r3.Item("MethodOfPayment") = SqlWrapper.Field2Str(PosAmounts.Item("CheckoutType"))
                                        End Select

                                        Me.Data.Rows.Add(r3)
                                    End If
                                Loop
                            End If
                            PosAmounts.Close()
                        Loop
                    End If
                    orderinfo.Close()

                Loop
            End If
            orderids.Close()

            ' Runs after all three row sets have been added.
            MyBase.GenerateData()

        End Sub

        Protected Overrides Sub SetCustomReportFields()
            'Set CustomerHistory filter fields on the report
            Dim parameters As AccountHistoryParameterUserControl = DirectCast(Me.ParameterControl, AccountHistoryParameterUserControl)

            ' The report definition must contain an object named "txtReportInfo". DirectCast
            ' throws if that object is not a TextObject.
            Dim reportInfo As TextObject = DirectCast(Me.Report.ReportDefinition.ReportObjects("txtReportInfo"), TextObject)
            reportInfo.Text = parameters.SelectedFilterDescription

        End Sub

#End Region

    End Class
End Namespace
