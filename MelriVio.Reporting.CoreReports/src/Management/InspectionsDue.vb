' Produces the Inspections Due report data. GenerateData reads the due date and include flag from
' the parameter panel and builds one SQL query. The query lists active customers with active
' service items whose inspection falls on the chosen day. It fills Data and then hands over to the
' base class. Report and ParameterControl are created lazily on first access and reused after
' that.
Imports MelriVio.ExtensionMethods
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine

Namespace Management

    Public Class InspectionsDue

        Inherits CompanyHeaderReportBase

        Private _Report As ReportDocument
        Private _ParameterControl As ParameterUserControl

        ''' <summary>
        ''' A document assigned through the setter replaces the lazily built InspectionsDueReport;
        ''' if Nothing is assigned, the next read rebuilds it.
        ''' </summary>
        Public Overrides Property Report() As CrystalDecisions.CrystalReports.Engine.ReportDocument
            Get
                If _Report Is Nothing Then
                    _Report = New InspectionsDueReport
                End If
                Return _Report
            End Get
            Set(ByVal value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
                _Report = value
            End Set
        End Property

        ''' <summary>
        ''' The private field is only ever set here, so the control returned is always an
        ''' InspectionsDueParameterUserControl.
        ''' </summary>
        Public Overrides ReadOnly Property ParameterControl() As ParameterUserControl
            Get
                If _ParameterControl Is Nothing Then
                    _ParameterControl = New InspectionsDueParameterUserControl()
                End If
                Return _ParameterControl
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Inspections Due"
            End Get
        End Property

        Protected Overrides Sub SetCustomReportFields()

            Dim txtDescription As TextObject = Report.ReportDefinition.ReportObjects("DescriptionTextbox")

        End Sub

        Protected Overrides Sub GenerateData()

            ' The implicit narrowing from ParameterUserControl succeeds because the getter only
            ' ever creates this derived type.
            Dim pc As InspectionsDueParameterUserControl = ParameterControl

            Dim s As New SqlHelper(Me.ConnectionString, Me.SiteId)

            ' COALESCE returns FirstName when it is not NULL, otherwise LastName; a customer with
            ' only LastName "Smith" gets Name "Smith".
            Dim sql As String = "SELECT     TOP (100) PERCENT COALESCE (Customers.FirstName, Customers.LastName) AS Name, "

            sql &= "Customers.FirstName, Customers.LastName, Customers.Address, Customers.City, "
            sql &= "Customers.Province, Customers.PostalCode, Customers.Phone1, "
            sql &= "Customers.Phone1Type, Customers.Phone2, Customers.Phone2Type, "
            sql &= "Customers.Phone3, Customers.Phone3Type, "
            sql &= "Customers.Contact, Customers.Email, ServiceItems.Make, ServiceItems.Model, "
            sql &= "ServiceItems.ModelYear, "
            sql &= "ServiceItems.PlateNumber, ServiceItems.SerialNumber, ServiceItems.InspectionDue, "
            sql &= "ServiceItems.LastServiced, ServiceItems.Counter "
            ' The LEFT JOIN is followed by WHERE tests on ServiceItems columns, and NULL fails
            ' those comparisons. As a result, customers with no service item never appear.
            sql &= "FROM         Customers LEFT OUTER JOIN "
            sql &= "ServiceItems ON Customers.Id = ServiceItems.CustomerId "
            sql &= "WHERE (Customers.SiteId = " & SiteId & ") "

            ' Together with the next line, this bounds InspectionDue between the StartOfDay and
            ' EndOfDay values of the one picked date.
            sql &= String.Format("AND (ServiceItems.InspectionDue >= {0}) ", pc.DueDate.StartOfDay.ToSqlDateTime)
            sql &= String.Format("AND (ServiceItems.InspectionDue <= {0}) ", pc.DueDate.EndOfDay.ToSqlDateTime)
            sql &= "And (Customers.Inactive = 0) "
            sql &= "And (ServiceItems.Inactive = 0) "
            ' Items serviced since they came due are listed only when the panel's Include is ticked.
            If Not pc.Include Then
                ' For an item due on day D: if it was never serviced or last serviced before D, it
                ' is kept. If it was serviced on or after D, it is dropped.
                sql &= "And (ServiceItems.LastServiced IS NULL OR ServiceItems.LastServiced < ServiceItems.InspectionDue) "
            End If


            sql &= "ORDER BY Customers.LastName, Customers.FirstName"


            ' A new table replaces any data from a previous run, so repeated generation never
            ' appends rows.
            Me.Data = New DataTable("InspectionsDue")
            Dim sqlConn As New SqlClient.SqlConnection(Me.ConnectionString)
            Dim da As New SqlClient.SqlDataAdapter(sql, sqlConn)
            ' Fill opens the closed connection itself and closes it again after reading. The
            ' explicit Close below then only guards the Dispose.
            da.Fill(Me.Data)

            sqlConn.Close()
            sqlConn.Dispose()

            ' The base step runs last, once Data holds the query result.
            MyBase.GenerateData()

        End Sub

    End Class
End Namespace
