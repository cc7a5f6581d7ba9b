Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms
Imports MelriVio.Data

Namespace Global.MelriVio.Reporting

''' <summary>
''' Base of every report: holds the connection, site and mail settings, the report's data table and
''' its Crystal document. Generate runs the steps in the order the reports rely on.
''' </summary>
Public Class ReportBase

    ''' <summary>
    ''' Backing field for the overridable Report property. A subclass that overrides Report with its
    ''' own field, as List does, leaves this one unused.
    ''' </summary>
    Private _Report As ReportDocument
    ''' <summary>
    ''' Filled by CurrentSite on its first read and reused after that, so later changes to
    ''' ConnectionString or SiteId do not refresh it.
    ''' </summary>
    Private _CurrentSite As Site

    Public Property ConnectionString As String
    Public Property SiteId As Integer
    Public Property SendToPrinter As Boolean
    Public Property EmailSubject As String
    Public Property Filename As String
    Public Property RecipientEmailAddress As String
    Public Property EmailBody As String
    ''' <summary>
    ''' Subclasses fill this in GenerateData, and Generate then binds it to the Crystal document.
    ''' </summary>
    Public Property Data As DataTable

    Public Overridable Property Report As ReportDocument
        Get
            Return _Report
        End Get
        Set(value As ReportDocument)
            _Report = value
        End Set
    End Property

    Public Overridable ReadOnly Property Name As String
        Get
            ' By default this is the runtime class name, so a subclass that does not override it
            ' shows its class name in ReportForm's title.
            Return Me.GetType().Name
        End Get
    End Property

    ''' <summary>Nothing when the report takes no parameters.</summary>
    Public Overridable ReadOnly Property ParameterControl As ParameterUserControl
        Get
            ' ReportForm treats Nothing as "no panel" and runs the report as soon as the form is
            ' shown.
            Return Nothing
        End Get
    End Property

    Protected ReadOnly Property CurrentSite As Site
        Get
            ' The Site is loaded once per report instance.
            If _CurrentSite Is Nothing Then _CurrentSite = New CompanyControls(ConnectionString, SiteId).CurrentSite
            Return _CurrentSite
        End Get
    End Property

    ''' <summary>
    ''' Builds the report: table structure, data, data source, subreports, custom fields, then
    ''' parameters (viewer may be Nothing).
    ''' </summary>
    Public Sub Generate(viewer As CrystalReportViewer)
        ' The order matters. GenerateData fills the columns the structure step defines.
        ' SetDataSource must see the filled Data. The later steps change a document that is
        ' already bound.
        GenerateDataTableStructure()
        GenerateData()
        ' Report is read through the overridable property, so a subclass's lazily created document
        ' is the one that gets bound.
        Report.SetDataSource(Data)
        SetSubreportDataSource()
        SetCustomReportFields()
        SetParameters(viewer)
    End Sub

    ''' <summary>
    ''' Each hook below does nothing unless a subclass overrides it.
    ''' </summary>
    Protected Overridable Sub GenerateDataTableStructure()
    End Sub

    Protected Overridable Sub GenerateData()
    End Sub

    Protected Overridable Sub SetSubreportDataSource()
    End Sub

    Protected Overridable Sub SetCustomReportFields()
    End Sub

    Public Overridable Sub SetParameters(viewer As CrystalReportViewer)
    End Sub

    Protected Sub UpdateSubReportDataSource(subreportName As String, table As DataTable)
        ' The subreport name must match a subreport in the .rpt layout.
        Report.Subreports(subreportName).SetDataSource(table)
    End Sub

    ''' <summary>The named picture object of a subreport, or Nothing when the layout has none.</summary>
    Protected Function FindBlobObject(objectName As String, subreportName As String) As BlobFieldObject
        For Each obj As ReportObject In Report.Subreports(subreportName).ReportDefinition.ReportObjects
            ' Returns at the first name match. TryCast gives Nothing when that object is not a
            ' picture, so callers get Nothing both when there is no match and when the type is
            ' wrong.
            If obj.Name = objectName Then Return TryCast(obj, BlobFieldObject)
        Next
        Return Nothing
    End Function

    Protected Sub SetTextObjectText(name As String, text As String)
        ' CType throws when the named object is not a TextObject.
        CType(Report.ReportDefinition.ReportObjects(name), TextObject).Text = text
    End Sub

    Protected Sub SetTextObjectText(name As String, text As String, subreportName As String)
        CType(Report.Subreports(subreportName).ReportDefinition.ReportObjects(name), TextObject).Text = text
    End Sub

    Protected Sub SetTextObjectVisible(name As String, visible As Boolean)
        ' Suppression is the inverse of visibility, so visible True clears EnableSuppress.
        Report.ReportDefinition.ReportObjects(name).ObjectFormat.EnableSuppress = Not visible
    End Sub

    Protected Sub SetFieldObjectVisible(name As String, visible As Boolean)
        Report.ReportDefinition.ReportObjects(name).ObjectFormat.EnableSuppress = Not visible
    End Sub

    Protected Sub SetSectionVisible(name As String, visible As Boolean)
        Report.ReportDefinition.Sections(name).SectionFormat.EnableSuppress = Not visible
    End Sub

    Protected Sub SetParameterValue(name As String, value As Object, viewer As CrystalReportViewer)
        Report.SetParameterValue(name, value)
    End Sub

    Protected Function GetDocumentType(orderHeaderId As Integer) As OrderDocumentType
        Using cnn As New SqlConnection(ConnectionString)
            ' Each call opens its own connection, and GetDocumentTypeDescription may call this
            ' twice for one order.
            cnn.Open()
            Dim cmd As New SqlCommand("SELECT DocumentTypeId FROM OrderHeader WHERE Id = @Id", cnn)
            cmd.Parameters.AddWithValue("@Id", orderHeaderId)
            ' When no order has that Id, ExecuteScalar returns Nothing and CInt turns it into 0.
            ' The result is then enum value 0 instead of an error.
            Return CType(CInt(cmd.ExecuteScalar()), OrderDocumentType)
        End Using
    End Function

    ''' <summary>The site's name for the order's document type; the repair order text for a technician copy.</summary>
    Protected Function GetDocumentTypeDescription(orderHeaderId As Integer, Optional technicianCopy As Boolean = False) As String
        ' Only the first DocumentTypes row supplies the texts. A technician copy returns before
        ' any query runs.
        Dim texts As DocumentType = CurrentSite.DocumentTypes.FirstOrDefault()
        If technicianCopy Then Return texts.RepairOrderText
        Select Case GetDocumentType(orderHeaderId)
            Case OrderDocumentType.Estimate : Return texts.EstimateText
            Case OrderDocumentType.Order : Return texts.OrderText
            Case OrderDocumentType.Invoice : Return texts.InvoiceText
            Case OrderDocumentType.Credit : Return texts.CreditText
        End Select
        ' For a type outside the four cases, this queries again and returns the enum's name. An
        ' undefined value yields its digits.
        Return GetDocumentType(orderHeaderId).ToString()
    End Function

    Protected Function GetDisclaimer(orderHeaderId As Integer) As String
        Return New CoreReports.SqlHelper(ConnectionString, SiteId).GetDisclaimer(orderHeaderId)
    End Function

    ''' <summary>
    ''' The customer invoice layout a site names: reportType or reportName is the class name (full or
    ''' short) of an invoice report of this library.
    ''' </summary>
    Public Shared Function GetInvoiceReport(reportType As String, reportName As String) As ReportBase
        ' Types are checked in GetTypes order, and the first match wins. A type matches when
        ' either argument equals its full or short name, ignoring case. It must have a public
        ' parameterless constructor and derive from ReportBase, or the creation or the cast fails.
        For Each t As Type In GetType(ReportBase).Assembly.GetTypes()
            If GetType(ICustomerInvoice).IsAssignableFrom(t) AndAlso Not t.IsInterface AndAlso
                (String.Equals(t.FullName, reportType, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(t.Name, reportType, StringComparison.OrdinalIgnoreCase) OrElse
                 String.Equals(t.FullName, reportName, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(t.Name, reportName, StringComparison.OrdinalIgnoreCase)) Then
                Return CType(Activator.CreateInstance(t), ReportBase)
            End If
        Next
        ' Reached only when no ICustomerInvoice type matches either name.
        Throw New ArgumentException(String.Format("The invoice report '{0}' ({1}) was not found.", reportName, reportType))
    End Function

End Class

End Namespace
