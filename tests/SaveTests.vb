''' <summary>Save, numbering, period check, ledger posting and cancel.</summary>
Public Class SaveTests
    Inherits FormTest

    Private Function Ledger(ByVal vochtype As String) As DataTable
        ' The result is ordered by tranno, so row indexes in the asserts follow posting order.
        Return Rows("select acctcode, dramount, cramount from gltran where vochtype=@p0 order by tranno", vochtype)
    End Function

    <Test>
    Public Sub SaveNewPurchasePostsStockAndLedger()
        StartForm()
        NewDocument("CUP01", 24, "PEN01", 5)
        Form.cartcode.Text = "2101"
        Form.cartamnt.Text = "30"
        Form.remarks.Text = "first"
        Click(Form.cmdSav)
        Assert.AreEqual("000001", Form.vochno.Text)
        Assert.IsTrue(Form.cmdEdt.Enabled)
        Assert.IsTrue(Form.corrcode.ReadOnly)
        Dim head As DataRow = Rows("select * from glmast where vochtype='PUR'").Rows(0)
        Assert.AreEqual({"2001", "ABC Traders", "12 Mall Road", "042-111222", "2101", "first"},
                        {head("corrcode"), head("prtyname"), head("address"), head("telno"), head("cartcode"), head("remarks")})
        ' Head total 1280 is the goods plus cartage: CUP01 24 × 50 = 1200, PEN01 5 lines worth 50,
        ' and cartage 30.
        Assert.AreEqual(1200 + 50 + 30, head("salesamnt"))
        Dim lines As DataTable = Rows("select * from ictran where vochtype='PUR' order by tranno")
        Assert.AreEqual(2, lines.Rows.Count)
        Assert.AreEqual({1, 1}, {lines.Rows(0)("drcrsign"), lines.Rows(1)("drcrsign")})
        ' Each stock line gets its own batchid, even within one document.
        Assert.AreNotEqual(lines.Rows(0)("batchid"), lines.Rows(1)("batchid"))
        Dim gl As DataTable = Ledger("PUR")
        ' The posting balances: 5001 is debited 1280, which equals 1250 credited to party 2001
        ' plus 30 credited to cartage account 2101.
        Assert.AreEqual({"5001", 1280D, 0D}, gl.Rows(0).ItemArray)
        Assert.AreEqual({"2001", 0D, 1250D}, gl.Rows(1).ItemArray)
        Assert.AreEqual({"2101", 0D, 30D}, gl.Rows(2).ItemArray)
        Assert.AreEqual(3, gl.Rows.Count)
    End Sub

    <Test>
    Public Sub SaveUnderYearTagKeepsDocumentInYearTables()
        StartForm()
        For Each t As String In {"glmast", "ictran", "gltran", "glaccts", "icloca", "icitems"}
            ' Each table is copied under a "_y" suffix with its columns, constraints and rows,
            ' using PostgreSQL "like ... including all", so the form can run against year tables.
            Sql("drop table if exists " & t & "_y; create table " & t & "_y (like " & t & " including all); insert into " & t & "_y select * from " & t)
        Next
        ' With the year tag set, the saved head is expected in glmast_y rather than glmast.
        sYearTag = "_y"
        SaveDocument("CUP01", 24)
        Assert.AreEqual({"2001", "ABC Traders"}, Rows("select corrcode, prtyname from glmast_y where vochtype='PUR'").Rows(0).ItemArray)
        Assert.AreEqual(1, Form.DataGridView1.Rows.Count)
        ' The copies are dropped so later tests start without year tables.
        Sql("drop table glmast_y, ictran_y, gltran_y, glaccts_y, icloca_y, icitems_y")
    End Sub

    <Test>
    Public Sub EditAndSaveAgainReplacesLinesAndPosting()
        StartForm()
        SaveDocument("TILE01", 10, "PEN01", 5)
        Click(Form.cmdEdt)
        EditCell(1, "qty", "8")
        Click(Form.cmdSav)
        Assert.AreEqual("000001", Form.vochno.Text)
        Assert.AreEqual(2, Rows("select * from ictran where vochtype='PUR'").Rows.Count)
        ' After the edit there are still 2 lines, so Save replaces the old lines instead of adding
        ' new ones.
        Assert.AreEqual(8, Rows("select qty from ictran where vochtype='PUR' and itemcode='PEN01'").Rows(0)(0))
        Dim gl As DataTable = Ledger("PUR")
        Assert.AreEqual(3, gl.Rows.Count)
        ' The reposted entries still balance: 203.45 + 20.99 = 224.44.
        Assert.AreEqual({"5001", 203.45D, 0D}, gl.Rows(0).ItemArray)
        Assert.AreEqual({"1401", 20.99D, 0D}, gl.Rows(1).ItemArray)
        Assert.AreEqual({"2001", 0D, 224.44D}, gl.Rows(2).ItemArray)
    End Sub

    <Test>
    Public Sub SaveIsRefusedWithReason()
        StartForm()
        ' Each key is the exact message expected for its case.
        Dim cases As New List(Of KeyValuePair(Of String, Action)) From {
            New KeyValuePair(Of String, Action)("Amount not exist", Sub() NewDocument("CUP01", 0)),
            New KeyValuePair(Of String, Action)("Invalid Party Code", Sub()
                                                                          NewDocument("CUP01", 1)
                                                                          Form.corrcode.Text = ""
                                                                      End Sub),
            New KeyValuePair(Of String, Action)("Invalid Cartage Code", Sub()
                                                                            NewDocument("CUP01", 1)
                                                                            ' A cartage amount with no cartage code is refused.
                                                                            Form.cartamnt.Text = "10"
                                                                        End Sub),
            New KeyValuePair(Of String, Action)("Invalid Date", Sub()
                                                                    NewDocument("CUP01", 1)
                                                                    ' One day past sYearEnd is outside the period.
                                                                    Form.vochdate.Value = sYearEnd.AddDays(1)
                                                                End Sub)}
        For Each c As KeyValuePair(Of String, Action) In cases
            c.Value.Invoke()
            ' The answer is queued before the click because the message box is modal.
            AnswerMsg(DialogResult.OK)
            Click(Form.cmdSav)
            AssertMessage(c.Key)
            ' A refused save writes no head row.
            Assert.AreEqual(0, Rows("select * from glmast where vochtype='PUR'").Rows.Count, c.Key)
            ' Undo clears the refused document so the next case starts fresh.
            Click(Form.cmdRev)
        Next
    End Sub

    <Test>
    Public Sub ImportIsStockInAndReturnIsStockOutWithReversedPosting()
        StartForm("IMP")
        Assert.AreEqual("000001", SaveDocument("CUP01", 2))
        Assert.AreEqual(1, Rows("select drcrsign from ictran where vochtype='IMP'").Rows(0)(0))
        ' Import debits stock account 5001 with 2 × 50 = 100.
        Assert.AreEqual({"5001", 100D, 0D}, Ledger("IMP").Rows(0).ItemArray)
        CloseForms()
        StartForm("PRT")
        Assert.AreEqual("000001", SaveDocument("CUP01", 2))
        ' A return takes stock out, sign -1, and reverses the import posting: 5001 is credited and
        ' party 2001 is debited.
        Assert.AreEqual(-1, Rows("select drcrsign from ictran where vochtype='PRT'").Rows(0)(0))
        Assert.AreEqual({"5001", 0D, 100D}, Ledger("PRT").Rows(0).ItemArray)
        Assert.AreEqual({"2001", 100D, 0D}, Ledger("PRT").Rows(1).ItemArray)
    End Sub

    <Test>
    Public Sub DeleteCancelsDocumentOnYesOnly()
        StartForm()
        SaveDocument("CUP01", 24)
        ' Answering No leaves iscancel at 0 and the document on screen.
        AnswerMsg(DialogResult.No)
        Click(Form.cmdDel)
        Assert.AreEqual(0, Rows("select iscancel from glmast where vochtype='PUR'").Rows(0)(0))
        Assert.AreEqual("000001", Form.vochno.Text)
        ' A refused save on another document leaves Delete working.
        NewDocument("CUP01", 0)
        AnswerMsg(DialogResult.OK)
        Click(Form.cmdSav)
        Click(Form.cmdRev)
        Find("000001")
        ' Two answers are queued in order: Yes for the confirmation, then OK for the success
        ' message.
        AnswerMsg(DialogResult.Yes)
        AnswerMsg(DialogResult.OK)
        Click(Form.cmdDel)
        AssertMessage("Are You Sure, Cancel this document ?")
        AssertMessage("Document Cancelled Seccessfully!")
        Dim head As DataRow = Rows("select * from glmast where vochtype='PUR'").Rows(0)
        Assert.AreEqual({1, "ADMIN"}, {head("iscancel"), head("cancuser")})
        ' The cancel timestamp must be within one minute of now.
        Assert.LessOrEqual(Math.Abs(DateDiff(DateInterval.Minute, CDate(head("cancdttm")), Now)), 1)
        Assert.AreEqual(1, Rows("select iscancel from ictran where vochtype='PUR'").Rows(0)(0))
        ' Cancelling removes the document's ledger entries, while the head and the lines stay with
        ' iscancel set to 1.
        Assert.AreEqual(0, Ledger("PUR").Rows.Count)
        Assert.AreEqual("", Form.vochno.Text)
        NewDocument("CUP01", 1)
        ' After the cancellation, CUP01 shows a stock of 0.
        Assert.AreEqual("0", Form.stockqty.Text)
    End Sub

    <Test>
    Public Sub NumbersFollowTypeAndBranch()
        StartForm()
        Sql("insert into glmast(brancode,vochtype,vochno) values(1,'PUR','000009'),(2,'PUR','000041'),(1,'IMP','000003')")
        ' Numbers run per type and branch: the highest number plus one, padded to six digits, so
        ' 000009 becomes 000010.
        Assert.AreEqual("000010", ChckGLVno(Today, "PUR", "1"))
        Assert.AreEqual("000042", ChckGLVno(Today, "PUR", "2"))
        ' PRT has no documents, so it starts at 000001, and IMP rows do not count toward it.
        Assert.AreEqual("000001", ChckGLVno(Today, "PRT", "1"))
    End Sub

    <Test>
    Public Sub PeriodHoldsBothEndsOfTheYear()
        LoadSettings({})
        ' The end check uses 23:00 on the last day, so the whole final day is inside the period,
        ' not just its midnight.
        Assert.IsTrue(ChckPerd(sYearBegin) And ChckPerd(sYearEnd.AddHours(23)))
        Assert.IsFalse(ChckPerd(sYearBegin.AddDays(-1)) Or ChckPerd(sYearEnd.AddDays(1)))
    End Sub
End Class
