''' <summary>Issue 5: save, numbering, period check, ledger posting and cancel.</summary>
Public Class SaveTests
    Inherits FormTest

    <Test>
    Public Sub SaveNewPurchasePostsStockAndLedger()
        StartForm()
        NewDocument("CUP01", 24, "PEN01", 5)
        Form.cartcode.Text = "2101"
        Form.cartamnt.Text = "30"
        Form.remarks.Text = "first"
        Click(Form.cmdSav)
        Assert.AreEqual("000001", Form.vochno.Text)
        Assert.IsTrue(Form.cmdEdt.Enabled, String.Join(" / ", Messages))
        Dim head As DataRow = Rows("select * from glmast where vochtype='PUR'").Rows(0)
        Assert.AreEqual("ABC Traders", head("prtyname"))
        Assert.AreEqual(1200 + 50 + 30, head("salesamnt"))
        Dim lines As DataTable = Rows("select * from ictran where vochtype='PUR' order by tranno")
        Assert.AreEqual(2, lines.Rows.Count)
        Assert.AreEqual(1, lines.Rows(0)("drcrsign"))
        Assert.AreNotEqual("", lines.Rows(0)("batchid"))
        Dim ledger As DataTable = Rows("select sum(dramount) as dr, sum(cramount) as cr, count(*) as n from gltran where vochtype='PUR'")
        Assert.AreEqual(ledger.Rows(0)("dr"), ledger.Rows(0)("cr"))
        Assert.AreEqual(1280, ledger.Rows(0)("dr"))
    End Sub
End Class
