''' <summary>Start, view, Previous/Next, New, Edit/Undo, Copy and Close.</summary>
Public Class StartTests
    Inherits FormTest

    <Test>
    Public Sub StartShowsToolbarByRights()
        StartForm()
        Assert.IsTrue(Form.cmdNew.Enabled)
        ' Nothing is loaded yet, so Edit, Delete and Print are off.
        Assert.IsFalse(Form.cmdEdt.Enabled Or Form.cmdDel.Enabled Or Form.cmdPrint.Enabled)
        ' The branch button shows the branch code and name.
        Assert.AreEqual("1 - Head Office", Form.cmdSwBranch.Text)
        Assert.AreEqual("PUR", Form.vochtype.Text)
    End Sub

    <Test>
    Public Sub PreviousAndNextStepThroughSavedDocuments()
        StartForm()
        SaveDocument("CUP01", 24)
        SaveDocument("PEN01", 5, "CUP01", 12)
        Click(Form.cmdPrev)
        ' Previous moves back from the newest saved document.
        Assert.AreEqual("000001", Form.vochno.Text)
        Assert.AreEqual("2001", Form.corrcode.Text)
        Assert.AreEqual("ABC Traders", Form.prtyname.Text)
        Assert.AreEqual(1, Form.DataGridView1.Rows.Count)
        Assert.AreEqual(1200, Val(Form.tamount.Text))
        Click(Form.cmdPrev)
        ' Previous on the first document stays on it.
        Assert.AreEqual("000001", Form.vochno.Text)
        Click(Form.cmdNext)
        Assert.AreEqual("000002", Form.vochno.Text)
        Assert.AreEqual(2, Form.DataGridView1.Rows.Count)
        ' The net amount is 650: PEN01 5 × 10 = 50 plus CUP01 12 × 50 = 600.
        Assert.AreEqual(650, Val(Form.nnetamnt.Text))
        Click(Form.cmdNext)
        ' Next on the last document stays on it.
        Assert.AreEqual("000002", Form.vochno.Text)
        Assert.IsTrue(Form.cmdEdt.Enabled And Form.cmdDel.Enabled And Form.cmdPrint.Enabled)
    End Sub

    <Test>
    Public Sub CancelledDocumentShowsCancelledAndLocksEditing()
        StartForm()
        SaveDocument("CUP01", 24)
        ' A null iscancel counts as not cancelled.
        Sql("update glmast set iscancel=null")
        Find("000001")
        Assert.IsFalse(Form.isCancel.Visible)
        Assert.IsTrue(Form.cmdEdt.Enabled)
        Sql("update glmast set iscancel=1")
        Find("000001")
        Assert.IsTrue(Form.isCancel.Visible)
        Assert.IsFalse(Form.cmdEdt.Enabled Or Form.cmdDel.Enabled Or Form.cmdPrint.Enabled)
        ' A cancelled document can still be copied.
        Assert.IsTrue(Form.cmdCopy.Enabled)
    End Sub

    <Test>
    Public Sub NewShowsBlankDocument()
        StartForm()
        Click(Form.cmdNew)
        ' "**NEW**" holds the number field until Save assigns a number.
        Assert.AreEqual("**NEW**", Form.vochno.Text)
        Assert.AreEqual(Today, Form.vochdate.Value.Date)
        Assert.AreEqual("", Form.corrcode.Text)
        Assert.IsFalse(Form.corrcode.ReadOnly)
        ' In New mode the line buttons, Save and Undo are on, and navigation is off.
        Assert.IsTrue(Form.BAdd1.Enabled And Form.BDel1.Enabled And Form.cmdSav.Enabled And Form.cmdRev.Enabled)
        Assert.IsFalse(Form.cmdNew.Enabled Or Form.cmdEdt.Enabled Or Form.cmdPrev.Enabled Or Form.cmdCopy.Enabled)
    End Sub

    <Test>
    Public Sub EditThenUndoRestoresSavedDocument()
        StartForm()
        SaveDocument("CUP01", 24)
        Click(Form.cmdEdt)
        Assert.IsFalse(Form.corrcode.ReadOnly)
        ' The PO pick button is off while a saved document is being edited.
        Assert.IsFalse(Form.pickPONO.Enabled)
        Form.remarks.Text = "changed"
        EditCell(0, "qty", "36")
        Click(Form.cmdRev)
        ' Undo reloads the saved document, which had no remarks.
        Assert.AreEqual("", Form.remarks.Text)
        Assert.AreEqual(24, Val(Cell(0, "qty")))
        Assert.IsTrue(Form.corrcode.ReadOnly)
        Assert.IsTrue(Form.cmdEdt.Enabled)
    End Sub

    <Test>
    Public Sub CopyMakesNewDocumentFromSavedOne()
        StartForm()
        SaveDocument("CUP01", 24, "PEN01", 5)
        ' The saved document is back-dated, so the test can show that Copy resets the date to
        ' today.
        Sql("update glmast set vochdate=current_date-1")
        Find("000001")
        Click(Form.cmdCopy)
        Assert.AreEqual("**NEW**", Form.vochno.Text)
        Assert.AreEqual(Today, Form.vochdate.Value.Date)
        Assert.AreEqual("2001", Form.corrcode.Text)
        Assert.AreEqual(2, Form.DataGridView1.Rows.Count)
        Click(Form.cmdSav)
        ' The copy is saved as a new document with the next number, not over 000001.
        Assert.AreEqual("000002", Form.vochno.Text)
        Assert.AreEqual(2, Rows("select * from ictran where vochtype='PUR' and vochno='000002'").Rows.Count)
    End Sub

    <Test>
    Public Sub CloseButtonAndExitMenusCloseTheProgram()
        ' Each pass opens a fresh form and closes it through a different exit control.
        For i As Integer = 0 To 2
            StartForm()
            Dim items() As ToolStripItem = {Form.cmdExt, Form.ExitToolStripMenuItem, Form.ExitToolStripMenuItem2}
            items(i).PerformClick()
            ' DoEvents lets the queued close finish before IsDisposed is checked.
            Application.DoEvents()
            Assert.IsTrue(Form.IsDisposed)
        Next
    End Sub
End Class
