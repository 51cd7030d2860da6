' Builds the line grid of a voucher form and loads the saved lines of one voucher into it.
' PopulateDataGridView clears the rows and calls SetupGridView1 to rebuild all 23 columns. It then
' reads the voucher's transaction lines, with their store and item details joined in, and adds one
' grid row per line that has an item code. Rows are added by position, so the column order in
' SetupGridView1 must match the order of values in PopulateDataGridView's array. The form-level
' flags sQtyAlow, sQtyCAlow, sQtyPAlow and sStaxAlow control which columns are visible.
' Inv_Itembase decides whether the item code or the reference item code is the editable key.
Imports CrystalDecisions.Shared
Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates each column with its binding name, value type, width, format and editability, then
    ''' replaces the grid's columns in a fixed order. After the Inv_Itembase adjustment at the end,
    ''' every lavender column is read-only. White or default-coloured columns take input, apart from
    ''' the serial number and the button columns that are read-only.
    ''' </summary>
    Private Sub SetupGridView1()
        Dim tranno As New DataGridViewTextBoxColumn
        With tranno
            .HeaderText = "#."
            .Name = "tranno"
            .DataPropertyName = "tranno"
            .Width = 35
            ' This column displays a serial number. PopulateDataGridView fills it with the
            ' position of the line in the query result (row + 1), not with the tranno value stored
            ' in the table.
            .ValueType = GetType(System.Double)
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        Dim locacode As New DataGridViewTextBoxColumn
        With locacode
            .HeaderText = "Store Id"
            .Name = "locacode"
            .DataPropertyName = "locacode"
            .ValueType = GetType(System.String)
            .Width = 40
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ' This button column sits beside the store id and shows ">" as its header.
        ' PopulateDataGridView gives its cells an empty value when lines are loaded. Its binding
        ' name starts with an underscore, unlike the h_ names of the other two button columns.
        Dim h_locacode As New DataGridViewButtonColumn
        With h_locacode
            .HeaderText = ">"
            .Name = "h_locacode"
            .DataPropertyName = "_locacode"
            .Text = ">"
            .Width = 20
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ' Store name is display-only and is filled from the store table join in
        ' PopulateDataGridView.
        Dim locadesc As New DataGridViewTextBoxColumn
        With locadesc
            .HeaderText = "StoreName"
            .ValueType = GetType(System.String)
            .Name = "locadesc"
            .DataPropertyName = "locadesc"
            .Width = 75
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        Dim itemcode As New DataGridViewTextBoxColumn
        With itemcode
            .HeaderText = "ItemCode"
            .Name = "itemcode"
            .DataPropertyName = "itemcode"
            .ValueType = GetType(System.String)
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ' Button column paired with itemcode. Its ReadOnly setting here is overridden by the
        ' Inv_Itembase branch after the columns are added.
        Dim h_itemcode As New DataGridViewButtonColumn
        With h_itemcode
            .HeaderText = ">"
            .Text = ">"
            .Name = "h_itemcode"
            .DataPropertyName = "h_itemcode"
            .Width = 20
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ' This column's ReadOnly flag and white background are provisional. The Inv_Itembase
        ' branch at the end of this method resets both.
        Dim refitemcode As New DataGridViewTextBoxColumn
        With refitemcode
            .HeaderText = "Ref ItemCode"
            .ValueType = GetType(System.String)
            .Name = "refitemcode"
            .DataPropertyName = "refitemcode"
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.White
        End With

        Dim h_refitemcode As New DataGridViewButtonColumn
        With h_refitemcode
            .HeaderText = ">"
            .Text = ">"
            .Name = "h_refitemcode"
            .DataPropertyName = "h_refitemcode"
            .Width = 20
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ' Description and unit are display-only. They come from the item table join, so a line
        ' whose item is missing from that table shows a single space.
        Dim itemdesc As New DataGridViewTextBoxColumn
        With itemdesc
            .HeaderText = "Description"
            .ValueType = GetType(System.String)
            .Name = "itemdesc"
            .DataPropertyName = "itemdesc"
            .Width = 250
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.Lavender
        End With
        Dim pkngunit As New DataGridViewTextBoxColumn
        With pkngunit
            .HeaderText = "Unit"
            .ValueType = GetType(System.String)
            .Name = "pkngunit"
            .DataPropertyName = "pkngunit"
            .Width = 35
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        ' Quantity column, shown only when sQtyAlow is 1 or more. A hidden column still exists and
        ' still receives its value from the loaded row, because rows are added by position. A
        ' decimal value of 1234.5 displays as 1,234.5000. Typed input is limited to 15 characters.
        Dim qty As New DataGridViewNumericTextBoxColumn
        With qty
            .HeaderText = "Qty"
            .Name = "qty"
            .DataPropertyName = "qty"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
            .Visible = (sQtyAlow >= 1)
        End With

        ' Box quantity, shown only when sQtyCAlow is 1 or more. Its format shows whole numbers
        ' only, although AllowDecimal is set.
        Dim qtyc As New DataGridViewNumericTextBoxColumn
        With qtyc
            .HeaderText = "Box"
            .Name = "qtyc"
            .DataPropertyName = "qtyc"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0"
            .Visible = (sQtyCAlow >= 1)
        End With

        ' Pieces quantity, shown only when sQtyPAlow is 1 or more. It uses the same whole-number
        ' display format as the box column.
        Dim qtyp As New DataGridViewNumericTextBoxColumn
        With qtyp
            .HeaderText = "Pcs"
            .Name = "qtyp"
            .DataPropertyName = "qtyp"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0"
            .Visible = (sQtyPAlow >= 1)
        End With

        ' Rate is editable and is shown to four decimals. For example, a decimal 12.5 displays as
        ' 12.5000.
        Dim rate As New DataGridViewNumericTextBoxColumn
        With rate
            .HeaderText = "@Rate"
            .Name = "rate"
            .DataPropertyName = "rate"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
        End With

        ' Amount is read-only and lavender, so the grid only displays the value it is given. A
        ' decimal 1500 displays as 1,500.00.
        Dim amount As New DataGridViewNumericTextBoxColumn
        With amount
            .HeaderText = "Amount"
            .Name = "amount"
            .DataPropertyName = "amount"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        ' Line discount is held as both a percentage (four decimals) and an amount (two decimals).
        ' Both columns are editable.
        Dim discpct As New DataGridViewNumericTextBoxColumn
        With discpct
            .HeaderText = "Disc%"
            .Name = "discpct"
            .DataPropertyName = "discpct"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
        End With

        Dim discamnt As New DataGridViewNumericTextBoxColumn
        With discamnt
            .HeaderText = "Discount"
            .Name = "discamnt"
            .DataPropertyName = "discamnt"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
        End With

        ' The tax percentage and tax amount columns share the one flag sStaxAlow, so they are
        ' always shown or hidden together.
        Dim staxpct As New DataGridViewNumericTextBoxColumn
        With staxpct
            .HeaderText = "STax%"
            .Name = "staxpct"
            .DataPropertyName = "staxpct"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
            .Visible = (sStaxAlow >= 1)
        End With

        Dim staxamnt As New DataGridViewNumericTextBoxColumn
        With staxamnt
            .HeaderText = "SalesTax"
            .Name = "staxamnt"
            .DataPropertyName = "staxamnt"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
            .Visible = (sStaxAlow >= 1)
        End With

        ' Net amount is read-only and is shown to two decimals, like the other money columns.
        Dim netamnt As New DataGridViewNumericTextBoxColumn
        With netamnt
            .HeaderText = "NetAmount"
            .Name = "netamnt"
            .DataPropertyName = "netamnt"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
            .DefaultCellStyle.BackColor = Color.Lavender
        End With
        ' Invoice-level discount percentage and amount are read-only per line and are shown in
        ' lavender like the other non-editable values.
        Dim invdiscp As New DataGridViewNumericTextBoxColumn
        With invdiscp
            .HeaderText = "InvDisc%"
            .Name = "invdiscp"
            .DataPropertyName = "invdiscp"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
            .DefaultCellStyle.BackColor = Color.Lavender
        End With
        Dim invdisca As New DataGridViewNumericTextBoxColumn
        With invdisca
            .HeaderText = "InvDiscAmount"
            .AllowDecimal = True
            .Name = "invdisca"
            .DataPropertyName = "invdisca"
            .Width = 75
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
            .DefaultCellStyle.BackColor = Color.Lavender
        End With
        ' Batch id is read-only and uses the default alignment, because no
        ' DefaultCellStyle.Alignment is set for it.
        Dim batchid As New DataGridViewTextBoxColumn
        With batchid
            .HeaderText = "BatchId"
            .ValueType = GetType(System.String)
            .Name = "batchid"
            .DataPropertyName = "batchid"
            .Width = 250
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.BackColor = Color.Lavender
        End With
        ' Users cannot add or delete rows directly in the grid. Columns.Clear matters because
        ' PopulateDataGridView calls this method on every load, and without it each reload would
        ' append a second set of columns.
        With DataGridView1
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = True
            .Columns.Clear()
            ' The order of these Add calls fixes the column indexes 0 to 22. The string array in
            ' PopulateDataGridView fills cells in the same order, so inserting or moving a column
            ' here requires the same change there.
            .Columns.Add(tranno)
            .Columns.Add(locacode)
            .Columns.Add(h_locacode)
            .Columns.Add(locadesc)
            .Columns.Add(itemcode)
            .Columns.Add(h_itemcode)
            .Columns.Add(refitemcode)
            .Columns.Add(h_refitemcode)
            .Columns.Add(itemdesc)
            .Columns.Add(pkngunit)
            .Columns.Add(qty)
            .Columns.Add(qtyc)
            .Columns.Add(qtyp)
            .Columns.Add(rate)
            .Columns.Add(amount)
            .Columns.Add(discpct)
            .Columns.Add(discamnt)
            .Columns.Add(staxpct)
            .Columns.Add(staxamnt)
            .Columns.Add(netamnt)
            .Columns.Add(invdiscp)
            .Columns.Add(invdisca)
            .Columns.Add(batchid)
            .Refresh()

            ' Exactly one of the two code columns is editable. With "REFITEMCODE" the reference
            ' item code and its button take input and the item code turns lavender. Any other
            ' value does the reverse.
            If Inv_Itembase = "REFITEMCODE" Then
                .Columns("itemcode").ReadOnly = True
                .Columns("h_itemcode").ReadOnly = True
                .Columns("refitemcode").ReadOnly = False
                .Columns("h_refitemcode").ReadOnly = False
                .Columns("itemcode").DefaultCellStyle.BackColor = Color.Lavender
                .Columns("refitemcode").DefaultCellStyle.BackColor = Color.White
            Else
                .Columns("itemcode").ReadOnly = False
                .Columns("h_itemcode").ReadOnly = False
                .Columns("refitemcode").ReadOnly = True
                .Columns("h_refitemcode").ReadOnly = True

                .Columns("itemcode").DefaultCellStyle.BackColor = Color.White
                .Columns("refitemcode").DefaultCellStyle.BackColor = Color.Lavender
            End If

        End With
    End Sub
    ''' <summary>
    ''' Clears the rows and rebuilds the columns, then loads the lines of the voucher identified by
    ''' the branch, voucher type and voucher number boxes on the form.
    ''' </summary>
    Private Sub PopulateDataGridView()
        With DataGridView1
            .Rows.Clear()
        End With

        ' Rebuilding the columns here means the visibility flags and Inv_Itembase are applied
        ' again on every load.
        SetupGridView1()

        ' sYearTag is appended to the transaction table name, so the table read depends on that
        ' value. Left joins keep a line even when its store or item row is missing; the resulting
        ' nulls are replaced with defaults in the loop below.
        mQuery = "select a.*,b.locadesc,c.itemdesc,c.refitemcode,c.pkngunit "
        mQuery += "from ((ictran" & sYearTag & " a "
        mQuery += "left join icloca b on b.brancode=a.brancode and b.locacode=a.locacode) "
        mQuery += "left join icitems c on c.itemcode=a.itemcode) "
        ' Val reads only the leading number in the branch text. For example, "12A" becomes 12, and
        ' text with no leading digits becomes 0.
        mQuery += "where a.brancode=" & Val(brancode.Text) & " "
        ' Voucher type and number are trimmed, and each single quote is doubled so that it stays
        ' inside the SQL string literal. For example, AB'1 becomes 'AB''1'.
        mQuery += "and a.vochtype='" & Replace(Trim(vochtype.Text), "'", "''") & "' and a.vochno='" & Replace(Trim(vochno.Text), "'", "''") & "' "
        ' Sorting by tranno within the voucher keeps the grid rows in the stored line order.
        mQuery += "order by a.brancode,a.vochtype,a.vochno,a.tranno "
        Dim dt1 As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
        Dim row As Integer
        Dim r() As String

        ' A result row with a null item code is skipped. Because the serial number is row + 1 over
        ' all result rows, a skipped row leaves a gap: if the second of three rows is skipped, the
        ' grid shows 1 and 3.
        For row = 0 To dt1.Rows.Count() - 1
            If IsDBNull(dt1.Rows(row).Item("itemcode")) = False Then
                ' Each value is taken in grid column order. Nulls become 0 for store id and the
                ' numeric columns, a single space for store name, reference code, description and
                ' unit, and "" for item code and batch id. The three button cells get "". Because
                ' r is a String array, numbers are stored as text, not as Decimal values.
                r = {
                    row + 1,
                    IIf(IsDBNull(dt1.Rows(row).Item("locacode")) = True, 0, dt1.Rows(row).Item("locacode")),
                    "",
                    IIf(IsDBNull(dt1.Rows(row).Item("locadesc")) = True, " ", dt1.Rows(row).Item("locadesc")),
                    IIf(IsDBNull(dt1.Rows(row).Item("itemcode")) = True, "", dt1.Rows(row).Item("itemcode")),
                    "",
                    IIf(IsDBNull(dt1.Rows(row).Item("refitemcode")) = True, " ", dt1.Rows(row).Item("refitemcode")),
                    "",
                    IIf(IsDBNull(dt1.Rows(row).Item("itemdesc")) = True, " ", dt1.Rows(row).Item("itemdesc")),
                    IIf(IsDBNull(dt1.Rows(row).Item("pkngunit")) = True, " ", dt1.Rows(row).Item("pkngunit")),
                    IIf(IsDBNull(dt1.Rows(row).Item("qty")) = True, 0, dt1.Rows(row).Item("qty")),
                    IIf(IsDBNull(dt1.Rows(row).Item("qtyc")) = True, 0, dt1.Rows(row).Item("qtyc")),
                    IIf(IsDBNull(dt1.Rows(row).Item("qtyp")) = True, 0, dt1.Rows(row).Item("qtyp")),
                    IIf(IsDBNull(dt1.Rows(row).Item("rate")) = True, 0, dt1.Rows(row).Item("rate")),
                    IIf(IsDBNull(dt1.Rows(row).Item("amount")) = True, 0, dt1.Rows(row).Item("amount")),
                    IIf(IsDBNull(dt1.Rows(row).Item("discpct")) = True, 0, dt1.Rows(row).Item("discpct")),
                    IIf(IsDBNull(dt1.Rows(row).Item("discamnt")) = True, 0, dt1.Rows(row).Item("discamnt")),
                    IIf(IsDBNull(dt1.Rows(row).Item("staxpct")) = True, 0, dt1.Rows(row).Item("staxpct")),
                    IIf(IsDBNull(dt1.Rows(row).Item("staxamnt")) = True, 0, dt1.Rows(row).Item("staxamnt")),
                    IIf(IsDBNull(dt1.Rows(row).Item("netamnt")) = True, 0, dt1.Rows(row).Item("netamnt")),
                    IIf(IsDBNull(dt1.Rows(row).Item("invdiscp")) = True, 0, dt1.Rows(row).Item("invdiscp")),
                    IIf(IsDBNull(dt1.Rows(row).Item("invdisca")) = True, 0, dt1.Rows(row).Item("invdisca")),
                    IIf(IsDBNull(dt1.Rows(row).Item("batchid")) = True, "", dt1.Rows(row).Item("batchid"))
                    }

                ' Rows.Add fills the new row's cells by position from r, so the array must have
                ' one value per column, 23 in all.
                DataGridView1.Rows.Add(r)
            End If

        Next row
    End Sub
End Class
