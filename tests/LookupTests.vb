''' <summary>Find, the account and carrier lookups, Switch Branch, grid lookups and Pick P/O.</summary>
Public Class LookupTests
    Inherits FormTest

    ''' <summary>
    ''' With two documents saved, the lookup holds more than one, so the screen must show the row
    ''' picked. A cancelled Find leaves the loaded document as it was.
    ''' </summary>
    <Test>
    Public Sub FindLoadsPickedDocumentAndCancelKeepsScreen()
        StartForm()
        SaveDocument("CUP01", 24)
        SaveDocument("PEN01", 5)
        Find("000001")
        Assert.AreEqual("000001", Form.vochno.Text)
        Assert.AreEqual("CUP01", Cell(0, "itemcode"))
        Answer(Sub(f) f.DialogResult = DialogResult.Cancel)
        Click(Form.cmdFind)
        Assert.AreEqual("000001", Form.vochno.Text)
    End Sub

    ''' <summary>
    ''' Codes 2001 and 2002 are suppliers; the party fields fill when focus leaves the code box,
    ''' whether the code came from the lookup button or from F2.
    ''' </summary>
    <Test>
    Public Sub SupplierLookupFillsAccountAndUnknownCodeIsRefused()
        StartForm()
        Click(Form.cmdNew)
        Pick("2002")
        Form.h_corrcode.PerformClick()
        ' The lookup only puts the code in the box; the name and address come when focus leaves
        ' it, raised here by reflection.
        Raise(Form.corrcode, "OnLostFocus", EventArgs.Empty)
        Assert.AreEqual("2002", Form.corrcode.Text)
        Assert.AreEqual("Crescent Supplies", Form.prtyname.Text)
        Assert.AreEqual("7 Canal View", Form.address.Text)
        Pick("2001")
        Raise(Form.corrcode, "OnKeyDown", New KeyEventArgs(Keys.F2))
        Raise(Form.corrcode, "OnLostFocus", EventArgs.Empty)
        Assert.AreEqual("ABC Traders", Form.prtyname.Text)
        Assert.AreEqual("042-111222", Form.telno.Text)
        ' The refusal is a message box, so its answer is queued before focus leaves the bad code;
        ' the refusal also clears the supplier's name.
        AnswerMsg(DialogResult.OK)
        Form.corrcode.Text = "9999"
        Raise(Form.corrcode, "OnLostFocus", EventArgs.Empty)
        AssertMessage("Invalid Code, Please re-enter correct one!")
        Assert.AreEqual("", Form.prtyname.Text)
    End Sub

    ''' <summary>
    ''' Carrier codes use the same lookup and fill the carrier's name when focus leaves the box.
    ''' </summary>
    <Test>
    Public Sub CarrierLookupFillsCartage()
        StartForm()
        Click(Form.cmdNew)
        Pick("2101")
        Form.h_cartcode.PerformClick()
        Raise(Form.cartcode, "OnLostFocus", EventArgs.Empty)
        Assert.AreEqual("2101", Form.cartcode.Text)
        Assert.AreEqual("Fast Cargo", Form.cartdesc.Text)
        ' The list starts at the code already typed, so OK alone keeps it.
        Answer(Sub(f) DirectCast(f, HelpForm).cmdOK.PerformClick())
        Raise(Form.cartcode, "OnKeyDown", New KeyEventArgs(Keys.F2))
        Assert.AreEqual("2101", Form.cartcode.Text)
    End Sub

    ''' <summary>
    ''' Typing City in the search finds branch 2; the switch clears the supplier, and it is turned
    ''' off once a new document starts.
    ''' </summary>
    <Test>
    Public Sub SwitchBranchReloadsForPickedBranch()
        StartForm()
        SaveDocument("CUP01", 24)
        Pick("City")
        Click(Form.cmdSwBranch)
        Assert.AreEqual("2 - City Branch", Form.cmdSwBranch.Text)
        Assert.AreEqual("2", Form.brancode.Text)
        Assert.AreEqual("", Form.corrcode.Text)
        Click(Form.cmdNew)
        Assert.IsFalse(Form.cmdSwBranch.Enabled)
    End Sub

    ''' <summary>
    ''' Each grid lookup is reached three ways: clicking the h_ button column, pressing F2 in the
    ''' code cell, or typing ? as the code. Each answer is queued before the action that opens its
    ''' lookup.
    ''' </summary>
    <Test>
    Public Sub GridLookupsFillTheLine()
        StartForm()
        Click(Form.cmdNew)
        Form.BAdd1.PerformClick()
        Dim grid As DataGridView = Form.DataGridView1
        Pick("Back")
        grid.CurrentCell = grid.Rows(0).Cells("h_locacode")
        ' Raising OnCellClick on the button column's cell stands in for the user's click on it.
        Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(grid.CurrentCell.ColumnIndex, 0))
        Assert.AreEqual("2", Cell(0, "locacode"))
        Assert.AreEqual("Back Store", Cell(0, "locadesc"))
        Pick("Tea Cup")
        grid.CurrentCell = grid.Rows(0).Cells("h_itemcode")
        Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(grid.CurrentCell.ColumnIndex, 0))
        Assert.AreEqual("CUP01", Cell(0, "itemcode"))
        Assert.AreEqual("Tea Cup", Cell(0, "itemdesc"))
        ' Picking an item also fills the unit, pack size 12 and rate 50, as typing CUP01 does.
        Assert.AreEqual("BOX", Cell(0, "pkngunit"))
        Assert.AreEqual("12", Form.packsize.Text)
        Assert.AreEqual(50, Val(Cell(0, "rate")))
        Pick("Ball Pen")
        grid.CurrentCell = grid.Rows(0).Cells("itemcode")
        Raise(grid, "OnKeyDown", New KeyEventArgs(Keys.F2))
        Assert.AreEqual("PEN01", Cell(0, "itemcode"))
        Assert.AreEqual("Ball Pen", Cell(0, "itemdesc"))
        Pick("Main")
        EditCell(0, "locacode", "?")
        Assert.AreEqual("Main Store", Cell(0, "locadesc"))
    End Sub

    ''' <summary>
    ''' Inv_Itembase is set after StartForm because LoadSettings there reads it again from
    ''' App.config. With REFITEMCODE the reference code is the key, and picking R-TILE01 fills the
    ''' line as TILE01.
    ''' </summary>
    <Test>
    Public Sub RefItemCodeLookupWhenSettingsMakeItTheKey()
        StartForm()
        Inv_Itembase = "REFITEMCODE"
        Click(Form.cmdNew)
        Form.BAdd1.PerformClick()
        Pick("R-TILE01")
        EditCell(0, "refitemcode", "?")
        Assert.AreEqual("TILE01", Cell(0, "itemcode"))
        Assert.AreEqual("SQM", Form.pkngunit.Text)
        Assert.AreEqual(17, Val(Cell(0, "staxpct")))
    End Sub

    ''' <summary>
    ''' The order lookup opens first and the Pick Document ? question second, so their answers are
    ''' queued in that order. Order 000001 brings supplier 2001, locked, cartage 25 and two lines
    ''' totalling 2200, so the net is 2225.
    ''' </summary>
    <Test>
    Public Sub PickOrderFillsDocumentOnYes()
        StartForm()
        Click(Form.cmdNew)
        Pick("000001")
        AnswerMsg(DialogResult.Yes)
        Form.pickPONO.PerformClick()
        AssertMessage("Pick Document ?")
        Assert.AreEqual("000001", Form.porno.Text)
        Assert.AreEqual("2001", Form.corrcode.Text)
        Assert.IsTrue(Form.corrcode.ReadOnly)
        Assert.AreEqual(25, Val(Form.cartamnt.Text))
        Assert.AreEqual(2, Form.DataGridView1.Rows.Count)
        Assert.AreEqual("Main Store", Cell(1, "locadesc"))
        Assert.AreEqual(2200, Val(Form.tamount.Text))
        Assert.AreEqual(2225, Val(Form.nnetamnt.Text))
        ' Picked lines stay editable: 12 cups at 50 are 600, and the total drops from 2200 to
        ' 1600, so the first line had been 1200 and the second is 1000.
        EditCell(0, "qty", "12")
        Assert.AreEqual(600, Val(Cell(0, "amount")))
        Assert.AreEqual(1600, Val(Form.tamount.Text))
    End Sub

    ''' <summary>
    ''' Answering No fills nothing.
    ''' </summary>
    <Test>
    Public Sub PickOrderAnsweredNoOrGoneLeavesDocumentEmpty()
        StartForm()
        Click(Form.cmdNew)
        Pick("000001")
        AnswerMsg(DialogResult.No)
        Form.pickPONO.PerformClick()
        Assert.AreEqual("", Form.porno.Text)
        Assert.AreEqual(0, Form.DataGridView1.Rows.Count)
        ' The order is cancelled while the lookup is open, so the picked number matches no open order.
        Answer(Sub(f)
                   Sql("update glmast set iscancel=1 where vochtype='POR'")
                   DirectCast(f, HelpForm).cmdOK.PerformClick()
               End Sub)
        ' The refusal message opens after the lookup closes, so its answer is queued second.
        AnswerMsg(DialogResult.OK)
        Form.pickPONO.PerformClick()
        AssertMessage("Invalid Quote/Estimate #, Please re-selected correct one!")
        Assert.AreEqual("", Form.porno.Text)
        ' After a refused pick the supplier box stays open for typing.
        Assert.IsFalse(Form.corrcode.ReadOnly)
    End Sub
End Class
