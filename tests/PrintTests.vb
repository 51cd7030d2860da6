Imports CrystalDecisions.CrystalReports.Engine

''' <summary>The Print button hands the report its data and parameters.</summary>
Public Class PrintTests
    Inherits FormTest

    <Test>
    Public Sub PrintShowsDocumentInViewer()
        StartForm()
        SaveDocument("CUP01", 24, "PEN01", 5)
        Form.invdiscp.Text = "0"
        Dim report As ReportDocument = Nothing
        ' The callback runs on the ShowReport form that Print opens, so the report source is
        ' captured before that viewer is closed.
        Answer(Sub(f)
                   report = CType(DirectCast(f, ShowReport).CrystalReportViewer1.ReportSource, ReportDocument)
                   f.Close()
               End Sub)
        Click(Form.cmdPrint)
        Assert.IsInstanceOf(Of POPrntPUR)(report)
        ' The parameters are the company name, two zeros and the document key "PUR-1-000001":
        ' voucher type, branch 1 and document number, joined with hyphens.
        Assert.AreEqual({"Demo Trading Company", 0, 0, "PUR-1-000001"}, report.ParameterValues)
        Assert.AreEqual(2, report.DataSource.Rows.Count)
        Dim line As DataRow = report.DataSource.Rows(0)
        Assert.AreEqual({"CUP01", "Sunrise", 24D, 2D, 50D, 1200D}, {line("itemcode"), line("itembrand"), line("qty"), line("qtyc"), line("rate"), line("amount")})
        ' Printing leaves the purchase form open behind the closed viewer.
        Assert.IsFalse(Form.IsDisposed)
    End Sub

    <Test>
    Public Sub PrintIsOffWithoutThePrintRight()
        StartForm()
        SaveDocument("CUP01", 24)
        ' The form is rebuilt after the print right is cleared, so the new form starts with the
        ' right already off.
        Form.Dispose()
        sAlowPrnt = False
        Form = New POUpdtPUR
        Form.Show()
        Find("000001")
        Assert.IsTrue(Form.cmdEdt.Enabled)
        ' Edit stays on, so only Print depends on the print right.
        Assert.IsFalse(Form.cmdPrint.Enabled)
    End Sub
End Class
