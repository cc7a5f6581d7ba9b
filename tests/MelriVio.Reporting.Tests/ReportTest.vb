Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports MelriVio.Reporting

''' <summary>
''' Base of the report tests: one database per run, provisioned by the program's own Database.CheckDatabase,
''' and a new site per test (Database.ProvisionSite) that the test fills with the rows it checks.
''' </summary>
Public MustInherit Class ReportTest

    ''' <summary>
    ''' Guards the lazy set-up in Cs, so concurrent test constructors create only one database.
    ''' </summary>
    Private Shared ReadOnly Lock As New Object
    Private Shared _Cs As String
    Protected ReadOnly SiteId As Integer

    ''' <summary>
    ''' The first access builds a connection string to a new catalog named r plus a 32-digit guid.
    ''' The server comes from MELRIVIO_TEST_SERVER, or the local default when that is unset.
    ''' CheckDatabase then creates it. Every later access returns the same string, so all tests of a
    ''' run share one database.
    ''' </summary>
    Protected Shared ReadOnly Property Cs As String
        Get
            SyncLock Lock
                If _Cs Is Nothing Then
                    Dim server = If(Environment.GetEnvironmentVariable("MELRIVIO_TEST_SERVER"), "127.0.0.1,1433")
                    _Cs = String.Format("Data Source={0};Initial Catalog=r{1:N};User ID=sa;Password=x", server, Guid.NewGuid())
                    Database.CheckDatabase(_Cs)
                End If
                Return _Cs
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Each test instance gets its own freshly provisioned site with a unique name, so rows
    ''' inserted by one test are kept apart by SiteId.
    ''' </summary>
    Protected Sub New()
        ' Provisioning reads the region of the user's culture, as at start-up.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-CA")
        ' Reading Cs before ProvisionSite ensures the database exists first. ProvisionSite takes
        ' no connection string here, so it depends on that having happened.
        Dim c = Cs
        SiteId = Database.ProvisionSite("Site " & Guid.NewGuid().ToString("N"), "Company").Id
        ' What start-up sets for the current site.
        TransactionTypeWrapper.ConnectionString = c : TransactionTypeWrapper.SiteId = SiteId
        PaymentTypeWrapper.ConnectionString = c : PaymentTypeWrapper.SiteId = SiteId
        EditionWrapper.ConnectionString = c
        Core.ConnectionString = c
    End Sub

    ''' <summary>Inserts a row (column, value pairs; a later pair wins) and returns its identity.</summary>
    Protected Function Ins(table As String, ParamArray pairs() As Object) As Integer
        ' Keys compare without case, so a later pair for the same column replaces the earlier one
        ' even when cased differently. For example, Customer("X", "FirstName", "Bob") inserts Bob,
        ' not Ann.
        Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        ' Pairs must alternate column and value, with an even count.
        For i = 0 To pairs.Length - 1 Step 2
            values(CStr(pairs(i))) = pairs(i + 1)
        Next
        Using cnn As New SqlConnection(Cs)
            cnn.Open()
            ' Table and column names go into the SQL text, while the values are bound as @p0, @p1
            ' and so on. SCOPE_IDENTITY returns the identity the insert created, and CInt turns
            ' the scalar into an Integer.
            Dim cmd As New SqlCommand(String.Format("INSERT INTO {0} ({1}) VALUES ({2}); SELECT SCOPE_IDENTITY()", table, String.Join(", ", values.Keys),
                                                    String.Join(", ", values.Keys.Select(Function(n, i) "@p" & i))), cnn)
            ' Dictionary Keys and Values enumerate in matching order, so numbering parameters by
            ' the current count lines each value up with its column.
            For Each v In values.Values
                cmd.Parameters.AddWithValue("@p" & cmd.Parameters.Count, v)
            Next
            Return CInt(cmd.ExecuteScalar())
        End Using
    End Function

    Protected Function Scalar(sql As String) As Object
        Using cnn As New SqlConnection(Cs)
            cnn.Open()
            Return New SqlCommand(sql.Replace("@SiteId", CStr(SiteId)), cnn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>Runs the report's own data generation as ReportForm does.</summary>
    Protected Function Run(Of T As ReportBase)(report As T) As T
        ' Gives the report this run's database and this test's site before generating, and returns
        ' the same instance so calls can chain.
        report.ConnectionString = Cs
        report.SiteId = SiteId
        report.Generate(Nothing)
        Return report
    End Function

    ''' <summary>What a user does on the parameter panel: pick a date or a list entry.</summary>
    Protected Shared Sub Pick(panel As Control, name As String, value As Object)
        ' Find searches nested controls and takes the first match. Any control that is not a
        ' DateTimePicker is treated as a ComboBox, and its value is used as the selected index.
        Dim c = panel.Controls.Find(name, True)(0)
        If TypeOf c Is DateTimePicker Then CType(c, DateTimePicker).Value = CDate(value) Else CType(c, ComboBox).SelectedIndex = CInt(value)
    End Sub

    Protected Shared Function Text(report As ReportBase, name As String, Optional subreport As String = Nothing) As String
        ' Reads a text object from the main report, or from the named subreport when one is given.
        Dim doc = If(subreport Is Nothing, report.Report, report.Report.Subreports(subreport))
        Return CType(doc.ReportDefinition.ReportObjects(name), CrystalDecisions.CrystalReports.Engine.TextObject).Text
    End Function

    Protected Shared Function Rows(table As DataTable) As DataRow()
        Return table.Rows.Cast(Of DataRow).ToArray()
    End Function

    Protected Shared Function Col(table As DataTable, name As String) As Object()
        Return table.Rows.Cast(Of DataRow).Select(Function(r) r(name)).ToArray()
    End Function

    Protected Function Customer(last As String, ParamArray more() As Object) As Integer
        ' Every customer is first-named Ann, so names format as "last, Ann". Pairs in more can
        ' override this.
        Return Ins("Customers", New Object() {"SiteId", SiteId, "FirstName", "Ann", "LastName", last}.Concat(more).ToArray())
    End Function

    Protected Function ServiceItem(customerId As Integer, ParamArray more() As Object) As Integer
        ' The Ford F150 2010 defaults are what the make and description assertions expect.
        Return Ins("ServiceItems", New Object() {"SiteId", SiteId, "CustomerId", customerId, "Make", "Ford", "Model", "F150", "ModelYear", 2010}.Concat(more).ToArray())
    End Function

    ''' <summary>An order of the customer and service item, with its detail links.</summary>
    Protected Function Order(customerId As Integer, serviceItemId As Integer, ParamArray more() As Object) As Integer
        ' The customer and service-item link rows are inserted first, because the header refers to
        ' both. DocumentDate defaults to 9:00 today unless more overrides it.
        Dim odc = Ins("OrderDetailCustomer", "CustomerId", customerId)
        Dim odsi = Ins("OrderDetailServiceItems", "ServiceItemId", serviceItemId, "Counter", 1234)
        Return Ins("OrderHeader", New Object() {"SiteId", SiteId, "OrderDetailCustomerId", odc, "OrderDetailServiceItemId", odsi,
                   "CustomerName", "Ann", "DocumentDate", Date.Today.AddHours(9)}.Concat(more).ToArray())
    End Function

    Protected Function Category(name As String, ParamArray more() As Object) As Integer
        Return Ins("SalesCategories", New Object() {"SiteId", SiteId, "Name", name}.Concat(more).ToArray())
    End Function

    Protected Function StockCategory(name As String) As Integer
        ' FriendlyName is set to the same text as Name.
        Return Ins("StockCategories", "SiteId", SiteId, "Name", name, "FriendlyName", name)
    End Function

    Protected Function TypeId(kind As TransactionTypeKind) As Integer
        ' Resolves the kind through the wrapper that the constructor pointed at this site.
        Return TransactionTypeWrapper.GetId(kind)
    End Function

End Class
