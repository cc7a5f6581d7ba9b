Imports MelriVio.Data

Namespace Global.MelriVio.Reporting

''' <summary>
''' Base of the reports' parameter panels. ConnectionString and SiteId are set by ReportForm before
''' the panel is shown; the category lists are read through them.
''' </summary>
Public Class ParameterUserControl
    Inherits UserControl

    Public Event ParameterChanged As EventHandler

    Public Property ConnectionString As String
    Public Property SiteId As Integer

    Protected Overridable Sub OnParameterChanged(e As EventArgs)
        RaiseEvent ParameterChanged(Me, e)
    End Sub

    Public Overridable ReadOnly Property SelectedFilterDescription As String
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property SalesCategories As List(Of SalesCategory)
        Get
            Return CurrentSite.SalesCategories.Where(Function(p) Not p.Inactive).OrderBy(Function(p) p.Name).ToList()
        End Get
    End Property

    Public ReadOnly Property StockCategories As List(Of StockCategory)
        Get
            Return CurrentSite.StockCategories.OrderBy(Function(p) p.Name).ToList()
        End Get
    End Property

    Private ReadOnly Property CurrentSite As MelriVio.Data.Site
        Get
            Return New CompanyControls(ConnectionString, SiteId).CurrentSite
        End Get
    End Property

End Class

End Namespace
