' Builds the data behind a customer account statement Crystal report. Customers for the site are
' selected first, either from an explicit id list or as every active customer flagged to receive
' statements. Then, for each customer, a second query reads its charge, credit and AR debit
' transactions up to the cutoff and adds one row per transaction with its payments and resulting
' balance. The as-at date and sort order both come from the aged-list parameter control, which is
' read again when the report's date caption is set.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Windows.Forms
Imports MelriVio.Reporting

Namespace Customer
Public Class AccountStatements
    Inherits CompanyHeaderReportBase

    Private _Report As ReportDocument
    Private _ParameterControl As ParameterUserControl

    ''' <summary>
    ''' Customer ids to report on; an empty list means every active customer with statements
    ''' enabled.
    ''' </summary>
    Private _CustomerId As Generic.List(Of Integer)

    ''' <summary>
    ''' Created on first read and cached; a value assigned through the setter replaces the default
    ''' report document.
    ''' </summary>
    Public Overrides Property Report() As ReportDocument
        Get
            If _Report Is Nothing Then
                _Report = New AccountStatementsReport()
            End If

            Return _Report
        End Get
        Set(ByVal Value As ReportDocument)
            _Report = Value
        End Set
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Customer Account Statements"
        End Get
    End Property

    ''' <summary>
    ''' The concrete type created here must stay AgedListParameterUserControl, because GenerateData
    ''' and SetCustomReportFields cast to it with CType and would throw otherwise.
    ''' </summary>
    Public Overrides ReadOnly Property ParameterControl() As ParameterUserControl
        Get
            If _ParameterControl Is Nothing Then
                _ParameterControl = New AgedListParameterUserControl()
            End If

            Return _ParameterControl
        End Get
    End Property

    ''' <summary>
    ''' The getter never returns Nothing: assigning Nothing makes the next read create and keep a
    ''' fresh empty list.
    ''' </summary>
    Public Property CustomerId() As Generic.List(Of Integer)
        Get
            If _CustomerId Is Nothing Then
                _CustomerId = New Generic.List(Of Integer)
            End If

            Return _CustomerId
        End Get
        Set(ByVal value As Generic.List(Of Integer))
            _CustomerId = value
        End Set
    End Property


    Protected Overrides Sub GenerateDataTableStructure()

        ' Replaces any previous table on each call; GenerateData fills rows using these exact
        ' column names as keys.
        Data = New DataTable("CustomerAccountStatements")

        With Data.Columns
            .Add(New DataColumn("CustomerID", GetType(String)))
            .Add(New DataColumn("Amount", GetType(Double)))
            .Add(New DataColumn("TransactionDate", GetType(System.DateTime)))
            .Add(New DataColumn("TransactionType", GetType(String)))
            .Add(New DataColumn("Reference", GetType(String)))

            .Add(New DataColumn("LastName", GetType(String)))
            .Add(New DataColumn("FirstName", GetType(String)))
            .Add(New DataColumn("Address", GetType(String)))
            .Add(New DataColumn("City", GetType(String)))
            .Add(New DataColumn("Province", GetType(String)))
            .Add(New DataColumn("PostalCode", GetType(String)))
            .Add(New DataColumn("Phone1", GetType(String)))
            .Add(New DataColumn("Email", GetType(String)))

            ' Payments and InvoiceBalance hold values for a single transaction, not running totals
            ' for the customer.
            .Add(New DataColumn("Payments", GetType(Double)))
            .Add(New DataColumn("InvoiceBalance", GetType(Double)))

            .Add(New DataColumn("Description", GetType(String)))
        End With
    End Sub

    Protected Overrides Sub GenerateData()
        Dim Sql As String = String.Empty
        Dim Db As New SqlHelper(ConnectionString, SiteId)

        Sql = "SELECT     TOP (100) PERCENT Id, FirstName, LastName, Address, "
        Sql += "City, Province, PostalCode, Phone1, Email, Contact "
        Sql += "FROM Customers "
        Sql += "WHERE (Customers.SiteId = " & SiteId & ") "

        ' With no ids the Inactive and SendStatement flags decide who is included; with ids, e.g.
        ' {3, 7}, the clause becomes "AND (Id in (3,7)) " and those flags are not checked.
        If CustomerId.Count = 0 Then
            Sql += "AND (Inactive = 0) AND (SendStatement = 1) "
        Else
            Sql += String.Format("AND (Id in ({0})) ", String.Join(",", CustomerId.ToArray))
        End If


        Dim p As AgedListParameterUserControl = CType(ParameterControl, AgedListParameterUserControl)
        ' One cutoff value feeds both the transaction date filter and the payment totals, so every
        ' row and its payments are limited by the same moment.
        Dim asAt As DateTime = p.AsAt.LastDayOfMonth.EndOfDay


        ' Matching is case-insensitive on "Id"; any other text, including an empty string, falls
        ' through to sorting by last name.
        If p.OrderBy.Equals("Id", StringComparison.OrdinalIgnoreCase) Then
            Sql += "ORDER BY Id"
        Else
            Sql += "ORDER BY LastName"
        End If

        Using dr As SqlClient.SqlDataReader = Db.GetReader(Sql)

            If dr.HasRows Then
                While (dr.Read())
                    ' Reassigned for every transaction row before use, so no value carries over
                    ' from one row to the next.
                    Dim payments As Double
                    Sql = String.Empty
                    ' The right outer joins keep every transaction matched to its type even
                    ' without an order or service item; such rows get null Make, Model and
                    ' ModelYear.
                    Sql += "SELECT     TransactionArHeader.Id, TransactionArHeader.Amount, TransactionArHeader.TransactionDate, TransactionArHeader.Reference, TransactionArHeader.CustomerId, "
                    Sql += "                      ServiceItems.Make, ServiceItems.Model, ServiceItems.ModelYear, TransactionTypes.FriendlyName AS TransactionType "
                    Sql += "FROM         OrderDetailServiceItems INNER JOIN "
                    Sql += "                      ServiceItems ON OrderDetailServiceItems.ServiceItemId = ServiceItems.Id RIGHT OUTER JOIN "
                    Sql += "                      OrderHeader ON OrderDetailServiceItems.Id = OrderHeader.OrderDetailServiceItemId RIGHT OUTER JOIN "
                    Sql += "                      TransactionTypes INNER JOIN "
                    Sql += "                      TransactionArHeader ON TransactionTypes.Id = TransactionArHeader.TransactionTypeId ON OrderHeader.Id = TransactionArHeader.OrderHeaderId "
                    Sql += String.Format("WHERE     (TransactionArHeader.CustomerId = {0}) AND (TransactionArHeader.TransactionDate <= {1}) AND ", dr("ID"), asAt.EndOfDay.ToSqlDateTime)
                    ' Only these three transaction kinds appear on a statement; the ids are looked
                    ' up at run time and joined into the IN list.
                    Sql = Sql & String.Format("                      (TransactionTypes.Id IN ({0})) ", String.Join(",", New Object() {TransactionTypeWrapper.GetId(TransactionTypeKind.Charge), TransactionTypeWrapper.GetId(TransactionTypeKind.Credit), TransactionTypeWrapper.GetId(TransactionTypeKind.ArDebit)}))
                    Sql += "ORDER BY TransactionArHeader.TransactionDate"
                    Using dr1 As SqlClient.SqlDataReader = Db.GetReader(Sql)

                        If dr1.HasRows Then
                            While (dr1.Read())
                                ' Payments are totalled per transaction up to the same cutoff used
                                ' to select the transactions.
                                payments = Db.GetTotalPaymentsOnCharge(CInt(dr1("ID")), asAt)
                                Dim amount As Double = SqlWrapper.Field2Curr(dr1("Amount"))
                                ' The balance is a plain sum: an amount of 100 with a payments
                                ' total of -40 gives 60, while +40 would give 140.
                                Dim balance As Double = amount + payments
                                Dim newRow As DataRow = Data.NewRow()

                                ' Customer fields are copied onto every transaction row, so a
                                ' customer with no matching transactions adds no rows at all.
                                newRow.Item("CustomerID") = dr("ID")
                                newRow.Item("Amount") = SqlWrapper.Field2Curr(dr1("Amount"))
                                newRow.Item("TransactionDate") = SqlWrapper.Field2Date(dr1("TransactionDate"))
                                newRow.Item("TransactionType") = SqlWrapper.Field2Str(dr1("TransactionType"))
                                newRow.Item("Reference") = SqlWrapper.Field2Str(dr1("Reference"))

                                newRow.Item("LastName") = SqlWrapper.Field2Str(dr("LastName"))
                                newRow.Item("FirstName") = SqlWrapper.Field2Str(dr("FirstName"))
                                newRow.Item("Address") = SqlWrapper.Field2Str(dr("Address"))
                                newRow.Item("City") = SqlWrapper.Field2Str(dr("City"))
                                newRow.Item("Province") = SqlWrapper.Field2Str(dr("Province"))
                                newRow.Item("PostalCode") = SqlWrapper.Field2Str(dr("PostalCode"))
                                newRow.Item("Phone1") = SqlWrapper.Field2Str(dr("Phone1"))
                                newRow.Item("Email") = SqlWrapper.Field2Str(dr("Email"))

                                newRow.Item("Payments") = payments
                                newRow.Item("InvoiceBalance") = balance

                                ' Built as "ModelYear Make Model" from the joined service item;
                                ' when no item is joined, all three parts come from null fields.
                                newRow.Item("Description") = SqlWrapper.Field2Str(dr1("ModelYear")) & " " & SqlWrapper.Field2Str(dr1("Make")) & " " & SqlWrapper.Field2Str(dr1("Model"))
                                Data.Rows.Add(newRow)
                            End While
                        End If
                    End Using
                End While
            End If
        End Using

        ' The base step runs only after all rows have been added to Data.
        MyBase.GenerateData()
    End Sub


    Protected Overrides Sub SetCustomReportFields()
        Dim p As AgedListParameterUserControl = CType(ParameterControl, AgedListParameterUserControl)

        ' The report layout must contain a text object named "AsAtDateTextbox"; the caption shows
        ' the control's date in the long date format of the current culture.
        Dim t As TextObject = CType(Report.ReportDefinition.ReportObjects("AsAtDateTextbox"), TextObject)
        t.Text = String.Format("Statement date as at: {0}", p.AsAt.ToLongDateString)
    End Sub
End Class
End Namespace
