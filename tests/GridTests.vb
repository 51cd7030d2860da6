Imports System.Reflection

''' <summary>The numeric columns, line arithmetic, unit split, stock panel and totals.</summary>
Public Class GridTests
    Inherits FormTest

    ''' <summary>
    ''' CUP01 costs 50 a unit and PEN01 costs 10, so 24 cups and 5 pens total 1250; deleting the
    ''' current line, the cups, leaves 50.
    ''' </summary>
    <Test>
    Public Sub AddRowTakesLastStoreAndDelRowUpdatesTotals()
        StartForm()
        NewDocument("CUP01", 24)
        EditCell(0, "locacode", "2")
        ' The added line takes the next line number and the store of the line above it, here the 2
        ' just typed.
        Form.BAdd1.PerformClick()
        Assert.AreEqual(2, Val(Cell(1, "tranno")))
        Assert.AreEqual("2", Cell(1, "locacode"))
        Assert.AreEqual("Back Store", Cell(1, "locadesc"))
        EditCell(1, "itemcode", "PEN01")
        EditCell(1, "qty", "5")
        Assert.AreEqual(1250, Val(Form.tamount.Text))
        Form.DataGridView1.CurrentCell = Form.DataGridView1.Rows(0).Cells("qty")
        Form.BDel1.PerformClick()
        Assert.AreEqual(1, Form.DataGridView1.Rows.Count)
        Assert.AreEqual(50, Val(Form.tamount.Text))
    End Sub

    <Test>
    Public Sub StoreAndItemCodesFillOrAreRefused()
        StartForm()
        NewDocument("TILE01", 0)
        Assert.AreEqual("Main Store", Cell(0, "locadesc"))
        Assert.AreEqual("Floor Tile 60x60", Cell(0, "itemdesc"))
        Assert.AreEqual("SQM", Cell(0, "pkngunit"))
        Assert.AreEqual("8", Form.packsize.Text)
        Assert.AreEqual("1.44", Form.wtpunit.Text)
        Assert.AreEqual(12.345, Val(Cell(0, "rate")))
        Assert.AreEqual(17, Val(Cell(0, "staxpct")))
        ' A store or item code with no match writes the refusal to the status box; a refused item
        ' also clears the line's description.
        EditCell(0, "locacode", "9")
        Assert.AreEqual("Invalid Code, please enter a valid one!", Form.txtMessage.Text)
        EditCell(0, "itemcode", "NOPE")
        Assert.AreEqual("Invalid Code, please enter a valid one!", Form.txtMessage.Text)
        Assert.AreEqual("", Trim(Cell(0, "itemdesc")))
    End Sub

    ''' <summary>
    ''' Quantity splits into whole boxes and leftover pieces: 30 cups at 12 a box are 2 boxes and 6;
    ''' 10 SQM of tile at 1.44 a box are 6 boxes and 1.36 SQM, which at 0.18 a piece is 7.56, shown
    ''' as 8; PEN01 gives no boxes.
    ''' </summary>
    <TestCase("PEN01", "7", 0, 7)>
    <TestCase("CUP01", "30", 2, 6)>
    <TestCase("TILE01", "10", 6, 8)>
    Public Sub QtySplitsIntoBoxAndPcsByUnit(ByVal item As String, ByVal qty As String, ByVal box As Integer, ByVal pcs As Integer)
        StartForm()
        NewDocument(item, qty)
        Assert.AreEqual(box, Val(Cell(0, "qtyc")))
        Assert.AreEqual(pcs, Val(Cell(0, "qtyp")))
    End Sub

    ''' <summary>
    ''' This is the reverse split: 3 boxes and 6 cups are 3×12+6 = 42, and 6 boxes and 8 tiles are
    ''' 6×1.44+8×0.18 = 10.08 SQM; the amount follows the rebuilt quantity at the line's rate.
    ''' </summary>
    <TestCase("CUP01", "3", "6", 42)>
    <TestCase("TILE01", "6", "8", 10.08)>
    Public Sub BoxAndPcsRebuildQty(ByVal item As String, ByVal box As String, ByVal pcs As String, ByVal qty As Double)
        StartForm()
        NewDocument(item, 1)
        EditCell(0, "qtyc", box)
        EditCell(0, "qtyp", pcs)
        Assert.AreEqual(qty, Val(Cell(0, "qty")), 0.0001)
        Assert.AreEqual(Math.Round(qty * Val(Cell(0, "rate")), 2), Val(Cell(0, "amount")), 0.001)
    End Sub

    ''' <summary>
    ''' Net is amount less discount plus tax, with tax taken on the discounted amount: 10 × 12.345 =
    ''' 123.45, 5% off is 6.1725, kept as 6, 17% of 117.45 is 19.97, net 137.42. A typed discount or
    ''' tax amount takes the place of its percentage.
    ''' </summary>
    <Test>
    Public Sub RateDiscountAndTaxEditsRecomputeTheLine()
        StartForm()
        NewDocument("TILE01", 10)
        EditCell(0, "discpct", "5")
        Assert.AreEqual({123.45, 6, 19.97, 137.42}, {Val(Cell(0, "amount")), Val(Cell(0, "discamnt")), Val(Cell(0, "staxamnt")), Val(Cell(0, "netamnt"))})
        ' On a rate change the 5% is taken again, 10 of 200, so the percentage, not the old
        ' discount amount, sets the new discount.
        EditCell(0, "rate", "20")
        Assert.AreEqual({200, 10, 32.3, 222.3}, {Val(Cell(0, "amount")), Val(Cell(0, "discamnt")), Val(Cell(0, "staxamnt")), Val(Cell(0, "netamnt"))})
        EditCell(0, "discamnt", "50")
        Assert.AreEqual({25.5, 175.5}, {Val(Cell(0, "staxamnt")), Val(Cell(0, "netamnt"))})
        EditCell(0, "staxpct", "10")
        Assert.AreEqual({15, 165}, {Val(Cell(0, "staxamnt")), Val(Cell(0, "netamnt"))})
        EditCell(0, "staxamnt", "1")
        Assert.AreEqual(151, Val(Cell(0, "netamnt")))
        Assert.AreEqual(151, Val(Form.nnetamnt.Text))
    End Sub

    ''' <summary>
    ''' A negative quantity or rate is not taken: the amount stays 2 × 50 = 100, and so does the
    ''' document total.
    ''' </summary>
    <Test>
    Public Sub NegativeQtyOrRateKeepsTheAmounts()
        StartForm()
        NewDocument("CUP01", 2)
        EditCell(0, "qty", "-5")
        Assert.AreEqual(100, Val(Cell(0, "amount")))
        EditCell(0, "rate", "-1")
        Assert.AreEqual(100, Val(Cell(0, "amount")))
        Assert.AreEqual(100, Val(Form.tamount.Text))
    End Sub

    ''' <summary>
    ''' The stock panel counts saved stock for the item per store but leaves out the document on
    ''' screen, so editing the saved 24 cups shows 0, not 24.
    ''' </summary>
    <Test>
    Public Sub StockPanelCountsOtherDocumentsOnly()
        StartForm()
        SaveDocument("CUP01", 24)
        NewDocument("CUP01", 6)
        Assert.IsTrue(Form.GridStock.Visible)
        Assert.AreEqual(1, CType(Form.GridStock.DataSource, DataTable).Rows.Count)
        Assert.AreEqual("Main Store", Form.GridStock.Rows(0).Cells("storename").Value)
        Assert.AreEqual("24", Form.stockqty.Text)
        ' The unsaved second document is dropped before the first is loaded again for editing.
        Click(Form.cmdRev)
        Find("000001")
        Click(Form.cmdEdt)
        EditCell(0, "qty", "24")
        Assert.AreEqual("0", Form.stockqty.Text)
    End Sub

    ''' <summary>
    ''' Each line is 50 pens at 10. After 100 off the first line, 5% of the 900 left is 45, shared
    ''' by line value as 20 and 25; net is 900 − 45 = 855, and 30 of cartage makes 885.
    ''' </summary>
    <Test>
    Public Sub InvoiceDiscountSpreadsOverLinesAndCartageAddsToNet()
        StartForm()
        NewDocument("PEN01", 50, "PEN01", 50)
        EditCell(0, "discamnt", "100")
        Form.invdiscp.Text = "5"
        Assert.AreEqual(45, Val(Form.invdisca.Text))
        Assert.AreEqual(855, Val(Form.tnetamnt.Text))
        Assert.AreEqual(20, Val(Cell(0, "invdisca")))
        Assert.AreEqual(25, Val(Cell(1, "invdisca")))
        Form.cartamnt.Text = "30"
        Assert.AreEqual(885, Val(Form.nnetamnt.Text))
    End Sub

    ''' <summary>
    ''' Only digits, minus, point and backspace reach the qty editor; a letter or a space is marked
    ''' handled and dropped.
    ''' </summary>
    <Test>
    Public Sub NumericColumnTakesOnlyNumberKeys()
        StartForm()
        NewDocument("CUP01", 1)
        Dim grid As DataGridView = Form.DataGridView1
        grid.CurrentCell = grid.Rows(0).Cells("qty")
        grid.BeginEdit(True)
        ' OnKeyPress is invoked on the editing control by reflection, so the column's key filter
        ' runs as it would for a real key.
        Dim keyPress As MethodInfo = grid.EditingControl.GetType().GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each key As Char In "5-." & ChrW(8) & "a "
            Dim e As New KeyPressEventArgs(key)
            keyPress.Invoke(grid.EditingControl, {e})
            Assert.AreEqual("5-.".IndexOf(key) < 0 And key <> ChrW(8), e.Handled, "key " & AscW(key))
        Next
        grid.CancelEdit()
    End Sub
End Class
