' Gathers the data for one service item's history report. GenerateData loads the item's
' ServiceItems row into Data, then appends its stock and labour lines to MySubreportTable1, and
' SetSubreportDataSource binds that table to OrderDetailSubreport. ServiceItemId has to be set
' before GenerateData runs. GenerateDataTableStructure must also have created MySubreportTable1
' first, or adding rows fails on a Nothing table. SetCustomReportFields puts caption text from
' EditionWrapper on the report before passing control to the base class.
Imports CrystalDecisions.CrystalReports.Engine
Imports MelriVio.Reporting

Namespace ServiceItem
    Public Class ServiceItemHistory
        Inherits CompanyHeaderReportBase

        ''' <summary>
        ''' Stays 0 until it is assigned, so an unset item makes the header query look for Id = 0.
        ''' </summary>
        Dim _ServiceItemId As Int32
        Dim _Report As ReportDocument
        Dim _MySubreportTable1 As DataTable
        Dim _ParameterControl As ParameterUserControl

        Public Property ServiceItemId() As Int32
            Get
                Return _ServiceItemId
            End Get
            Set(ByVal value As Int32)
                _ServiceItemId = value
            End Set
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Service History"
            End Get
        End Property

        ''' <summary>
        ''' The getter creates a ServiceItemHistoryReport on the first read and keeps returning it.
        ''' Assigning Nothing makes the next read build a new one.
        ''' </summary>
        Public Overrides Property Report() As ReportDocument
            Get
                If _Report Is Nothing Then
                    _Report = New ServiceItemHistoryReport
                End If
                Return _Report
            End Get
            Set(ByVal value As ReportDocument)
                _Report = value
            End Set
        End Property

        Public Property MySubreportTable1() As DataTable
            Get
                Return _MySubreportTable1
            End Get
            Set(ByVal value As DataTable)
                _MySubreportTable1 = value
            End Set
        End Property

        Protected Overrides Sub GenerateDataTableStructure()
            ' Replaces any previous table, so lines added earlier are dropped and the table starts
            ' empty.
            Me.MySubreportTable1 = Me.BuildServiceItemHistoryDetail
        End Sub

        Protected Overrides Sub GenerateData()
            Dim mySqlHelper As New SqlHelper(connectionString, siteId)

            Dim sql As String = String.Empty
            Dim conn As SqlClient.SqlConnection
            Dim adapter As SqlClient.SqlDataAdapter

            ' ServiceItemId is an Int32, so it is appended as a plain number; for example, 42
            ' yields WHERE Id = 42.
            sql = "SELECT * FROM ServiceItems WHERE Id = " & ServiceItemId
            Me.Data = New DataTable("ServiceItems")
            conn = New SqlClient.SqlConnection(Me.ConnectionString)
            adapter = New SqlClient.SqlDataAdapter(sql, conn)
            ' Fill opens the closed connection for the query and closes it again afterwards. Data
            ' receives the item's header row, or no rows when no Id matches.
            adapter.Fill(Me.Data)
            conn.Close()
            conn.Dispose()

            ' History lines are gathered after the header row and before the base class does its
            ' own data work.
            Me.GenerateServiceItemHistory()

            MyBase.GenerateData()
        End Sub

        ''' <summary>
        ''' Builds an empty table whose column names match the ones GenerateServiceItemHistory
        ''' writes to. A column renamed here would make those row assignments throw.
        ''' </summary>
        Private Function BuildServiceItemHistoryDetail() As DataTable
            ' Columns are added as DocumentNumber, DocumentDate, Counter, Description, Units,
            ' LineTotal.
            Dim mydatatable As New DataTable("ServiceItemHistory")

            Dim documentNumberColumn As New DataColumn("DocumentNumber", GetType(System.String))
            Dim documentDateColumn As New DataColumn("DocumentDate", GetType(System.DateTime))
            Dim counterColumn As New DataColumn("Counter", GetType(System.Int32))
            Dim descriptionColumn As New DataColumn("Description", GetType(System.String))
            Dim unitsColumn As New DataColumn("Units", GetType(System.Double))
            Dim lineTotalColumn As New DataColumn("LineTotal", GetType(System.Double))


            With mydatatable
                .Columns.Add(documentNumberColumn)
                .Columns.Add(documentDateColumn)
                .Columns.Add(counterColumn)
                .Columns.Add(descriptionColumn)
                .Columns.Add(unitsColumn)
                .Columns.Add(lineTotalColumn)
            End With

            Return mydatatable
        End Function

        Private Sub GenerateServiceItemHistory()
            Dim mySqlHelper As New SqlHelper(connectionString, SiteId)

            Dim sql As String = String.Empty
            Dim reader As SqlClient.SqlDataReader

            reader = mySqlHelper.GetServiceItemStockDetail(Me.ServiceItemId)
            ' Stock lines are appended first, so the table holds every stock line before any
            ' labour line, with each group in the reader's order.
            If reader.HasRows Then
                While reader.Read
                    Dim row As DataRow = Me.MySubreportTable1.NewRow
                    row("DocumentNumber") = SqlWrapper.Field2Str(reader("DocumentNumber"))
                    ' The date is stored without conversion; a DBNull is accepted because new
                    ' DataColumns allow nulls by default.
                    row("DocumentDate") = reader("DocumentDate")
                    row("Counter") = SqlWrapper.Field2Long(reader("Counter"))
                    row("Description") = SqlWrapper.Field2Str(reader("Description"))
                    row("Units") = SqlWrapper.Field2Curr(reader("Units"))
                    row("LineTotal") = SqlWrapper.Field2Curr(reader("LineTotal"))
                    Me.MySubreportTable1.Rows.Add(row)
                End While
            End If
            ' Closed before the variable is reused for the labour reader.
            reader.Close()

            ' Labour lines use the same column mapping as the stock lines above.
            reader = mySqlHelper.GetServiceItemLabourDetail(Me.ServiceItemId)
            If reader.HasRows Then
                While reader.Read
                    Dim row As DataRow = Me.MySubreportTable1.NewRow
                    row("DocumentNumber") = SqlWrapper.Field2Str(reader("DocumentNumber"))
                    row("DocumentDate") = reader("DocumentDate")
                    row("Counter") = SqlWrapper.Field2Long(reader("Counter"))
                    row("Description") = SqlWrapper.Field2Str(reader("Description"))
                    row("Units") = SqlWrapper.Field2Curr(reader("Units"))
                    row("LineTotal") = SqlWrapper.Field2Curr(reader("LineTotal"))
                    Me.MySubreportTable1.Rows.Add(row)
                End While
            End If
            reader.Close()
        End Sub

        Protected Overrides Sub SetCustomReportFields()
            MyBase.SetTextObjectText("PlateNumberTextbox", EditionWrapper.GetLabel(ValueKind.PlateNumber))
            MyBase.SetTextObjectText("SerialNumberTextbox", EditionWrapper.GetLabel(ValueKind.SerialNumber))
            ' The counter caption lives in OrderDetailSubreport, so its label is set there rather
            ' than on the main report.
            MyBase.SetTextObjectText("CounterTextbox", EditionWrapper.GetLabel(ValueKind.ServiceItem), "OrderDetailSubreport")
            MyBase.SetCustomReportFields()
        End Sub

        Protected Overrides Sub SetSubreportDataSource()
            ' Points the subreport at the filled history table before the base class does its own
            ' binding.
            MyBase.UpdateSubReportDataSource("OrderDetailSubreport", MySubreportTable1)
            MyBase.SetSubreportDataSource()
        End Sub

    End Class
End Namespace
