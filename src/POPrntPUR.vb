Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The purchase invoice report. The Print button sets its data and its parameters by position, in
''' the order declared here.
''' </summary>
Public Class POPrntPUR
    Inherits ReportClass

    Public Sub New()
        DeclareParameter("Company")
        DeclareParameter("Invoice Disc%")
        DeclareParameter("Invoice Discount")
        DeclareParameter("Document #")
    End Sub
End Class
