''' <summary>A report a site can pick, shown with a thumbnail and a description.</summary>
Public Interface ICoreReport
    ReadOnly Property Thumbnail As System.Drawing.Bitmap
    ReadOnly Property Description As String
End Interface

Namespace Global.MelriVio.Reporting

''' <summary>A customer invoice layout; OrderHeaderId picks the order it prints.</summary>
Public Interface ICustomerInvoice
    Inherits CoreReports.ICoreReport
    Property OrderHeaderId As Integer
End Interface

End Namespace
