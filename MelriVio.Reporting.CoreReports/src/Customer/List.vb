' Builds the customer list report, whose title and filter depend on the nullable AllowCharge and
' SendStatement properties set by the caller. GenerateData starts from every Customers row at the
' current SiteId. It narrows them by the active filter and sort order from
' ListParameterUserControl plus the two nullable flags, then fills a DataTable named CustomerList.
' SetCustomReportFields writes the title from Name and the postcode and province captions from
' resources before the base class sets its own fields.
Imports CrystalDecisions.CrystalReports.Engine
Imports MelriVio.Reporting

Namespace Customer
Public Class List
    Inherits CompanyHeaderReportBase '<-- change to BaseReport if you want FULL control of the layout

    Private _Report As ReportDocument
    Private _ParameterControl As ParameterUserControl

    Public Overrides Property Report() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Get
            If _Report Is Nothing Then _Report = New CustomerListReport
            Return _Report
        End Get
        Set(ByVal value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
            _Report = value
        End Set
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            ' AllowCharge is checked first, so when both flags are set the title is still "Charge
            ' List".
            If Me.AllowCharge IsNot Nothing Then Return "Charge List"
            If Me.SendStatement IsNot Nothing Then Return "Statement List"
            Return "Customer List"
        End Get
    End Property

    Public Overrides ReadOnly Property ParameterControl() As Reporting.ParameterUserControl
        Get
            If _ParameterControl Is Nothing Then _ParameterControl = New ListParameterUserControl
            Return _ParameterControl
        End Get
    End Property

    ''' <summary>
    ''' Use = True for the Statement list.
    ''' Use = False for the Omit Statement list.
    ''' Use null for all.
    ''' </summary>
    Public Property SendStatement As Boolean?

    ''' <summary>
    ''' Use = True for Allow Charge.
    ''' Use = False for Do Not Allow Charge.
    ''' Use null for all.
    ''' </summary>
    Public Property AllowCharge As Boolean?

    Protected Overrides Sub GenerateData()
        Dim selectSql As String

        selectSql = "SELECT * FROM Customers "
        selectSql += " WHERE (Customers.SiteId = @SiteId) "

        ' Conditions accumulate here and are joined with AND; for example Active, AllowCharge =
        ' True and SendStatement = Nothing give " Inactive = 0  AND  AllowCharge = 1 ".
        Dim whereClause = String.Empty
        Dim paramControl = CType(Me.ParameterControl, Customer.ListParameterUserControl)
        ' ActiveFilter.All matches neither case and adds no condition.
        Select Case paramControl.ActiveFilter
            Case MelriVio.ActiveFilter.Active
                whereClause += " Inactive = 0 "
            Case MelriVio.ActiveFilter.Inactive
                whereClause += " Inactive = 1 "
        End Select

        If AllowCharge IsNot Nothing Then
            ' AND is inserted only after an earlier condition, so the clause never starts with
            ' AND.
            If Not String.IsNullOrWhiteSpace(whereClause) Then whereClause += " AND "
            If AllowCharge = True Then
                whereClause += " AllowCharge = 1 "
            Else
                whereClause += " AllowCharge = 0 "
            End If
        End If

        If SendStatement IsNot Nothing Then
            If Not String.IsNullOrWhiteSpace(whereClause) Then whereClause += " AND "
            If SendStatement = True Then
                whereClause += " SendStatement = 1 "
            Else
                whereClause += " SendStatement = 0 "
            End If
        End If

        ' The extra conditions are appended with AND because the base WHERE already restricts
        ' SiteId.
        If Not String.IsNullOrWhiteSpace(whereClause) Then selectSql += " AND " & whereClause


        ' Same rule as the credit report: only "Id", ignoring case, sorts by Id; anything else
        ' sorts by LastName.
        If paramControl.OrderBy.Equals("Id", StringComparison.OrdinalIgnoreCase) = True Then
            selectSql += "ORDER BY ID"
        Else
            selectSql += "ORDER BY LastName"
        End If

        Dim conn As New System.Data.SqlClient.SqlConnection(ConnectionString)
        Try
            conn.Open()
            Data = New DataTable("CustomerList")
            Dim da As New SqlClient.SqlDataAdapter(selectSql, conn)
            da.SelectCommand.Parameters.AddWithValue("@SiteId", SiteId)

            da.Fill(Data)
        Finally
            conn.Close()
            conn.Dispose()
        End Try

        MyBase.GenerateData()
    End Sub

    Protected Overrides Sub SetCustomReportFields()

        ' The title follows Name, so it shows Charge List, Statement List or Customer List.
        SetTextObjectText("txtReportTitle", Me.Name)
        SetTextObjectText("PostCodeTextBox", My.Resources.PostCodeText)
        SetTextObjectText("ProvinceTextBox", My.Resources.ProvinceText)

        MyBase.SetCustomReportFields()
    End Sub
End Class

End Namespace
