' Validates and recalculates the current line of DataGridView1 after a cell is edited or the help
' key is pressed. Datagridupdate1 may first open a lookup or date picker for the current column,
' then branches on the current column's name. Location and item code columns are checked against
' master tables, and a match fills the description, packing unit, pack size, weight per unit and
' default rate and tax. Quantity columns convert between the total qty and its split into qtyc and
' qtyp, and money columns recompute amount, then discount, then tax, then net. The branches share
' data through form text boxes (packsize, wtpunit, locacode, itemcode, itemdesc) and form-level
' fields, and each path that does not exit early ends with RefrTotal.
Imports MySql.Data.MySqlClient
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works only on the grid's current row and cell. M_RowIndex is compared with the last row
    ''' index so that a found master row with a null code is not reported on the last row.
    ''' MIs_HelpKey opens the picker for the current column before the checks run. MIsEdit decides
    ''' whether an ITEMCODE or REFITEMCODE entry re-reads the item master; a "?" entry or an H_
    ''' column sets it to True inside the method.
    ''' </summary>
    Private Sub Datagridupdate1(ByVal M_RowIndex As Double, ByVal MIs_HelpKey As Boolean, ByVal MIsEdit As Boolean)
        ' Each code branch declares its own result tables and default rate and tax variables, so
        ' one branch's lookup results are never read by another branch.
        Dim oDsLo As DataTable
        Dim oDsLoc As DataTable
        Dim mTStaxPct As Double
        Dim mTRate As Double
        Dim oDsIc As DataTable
        Dim oDsIcr As DataTable
        Dim mTStaxPct1 As Double
        Dim mTRate1 As Double
        Dim oDsIc1 As DataTable
        Dim oDsIcr1 As DataTable
        Dim mTStaxPct2 As Double
        Dim mTRate2 As Double
        Dim oDsIc2 As DataTable
        Dim oDsIcr2 As DataTable
        Dim mTStaxPct3 As Double
        Dim mTRate3 As Double

        ' Work variables for converting between the total qty and its split into whole packs
        ' (qtyc) and leftover pieces (qtyp). The split uses the pack size and weight per unit held
        ' in the form's packsize and wtpunit text boxes.
        Dim mQty As Decimal
        Dim intPart As Decimal
        Dim mQtyC As Integer
        Dim mQtyP As Integer
        Dim mFraction As Decimal
        Dim mModeStr As String
        Dim mctnConv As Decimal
        Dim qty1 As Decimal
        Dim ctn1 As Decimal
        Dim pcs1 As Decimal
        Dim qtyp1 As Decimal
        Dim mWtpUnit As Decimal
        Dim frmPickDate As ADPickDate

        ' Guard for the whole method: if AddMode is below 1, the grid is read-only or it has no
        ' rows, no lookup, check, recalculation or RefrTotal runs. The message line is cleared
        ' first so that a message from an earlier cell does not linger.
        If AddMode >= 1 And DataGridView1.ReadOnly = False And DataGridView1.RowCount > 0 Then
            txtMessage.Text = " "
            ' Help-key path. It opens the lookup that matches the current column and writes the
            ' chosen value into the cell. This is a separate If, not an alternative to the column
            ' checks below, so the same call then falls through and validates the value the lookup
            ' returned.
            If MIs_HelpKey = True Then
                With DataGridView1
                    If UCase(.Columns.Item(.CurrentCell.ColumnIndex).Name) = "ACCTCODE" Then
                        ' Each lookup gets the numeric branch taken from brancode, and the value
                        ' HelpShow returns replaces the cell's contents.
                        DataGridView1.CurrentRow.Cells("acctcode").Value = HelpShow("acctcode", Me.Name, "", "acctcode", Val(brancode.Text), "")
                    ElseIf UCase(.Columns.Item(.CurrentCell.ColumnIndex).Name) = "REFDATE" Then
                        ' SelectPickDate is reset before the dialog opens, so only a date picked
                        ' in this dialog is written. The dialog is disposed as soon as it closes,
                        ' and the date is stored in the cell as yyyyMMdd text: four-digit year,
                        ' two-digit month and two-digit day, with no separators.
                        SelectPickDate = False
                        frmPickDate = New ADPickDate
                        frmPickDate.ShowDialog()
                        frmPickDate.Dispose()
                        If SelectPickDate = True Then
                            DataGridView1.CurrentRow.Cells("REFDATE").Value = Format(sPickDate, "yyyyMMdd")
                        End If
                    ElseIf UCase(.Columns.Item(.CurrentCell.ColumnIndex).Name) = "PROJCODE" Then
                        DataGridView1.CurrentRow.Cells("projcode").Value = HelpShow("projcode", Me.Name, "", "projcode", Val(brancode.Text), "")
                    ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "LOCACODE" Then
                        DataGridView1.CurrentRow.Cells("locacode").Value = HelpShow("locacode", Me.Name, "", "locacode", Val(brancode.Text), "")
                    ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then
                        DataGridView1.CurrentRow.Cells("itemcode").Value = HelpShow("itemcode", Me.Name, "", "itemcode", Val(brancode.Text), "")
                    ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "REFITEMCODE" Then
                        DataGridView1.CurrentRow.Cells("refitemcode").Value = HelpShow("refitemcode", Me.Name, "", "refitemcode", Val(brancode.Text), "")
                    ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "PKNGUNIT" Then
                        ' The packing-unit column calls the lookup with unitcode/unitdesc keys
                        ' rather than its own column name, unlike the other columns in this block.
                        DataGridView1.CurrentRow.Cells("pkngunit").Value = HelpShow("unitcode", Me.Name, "", "unitdesc", Val(brancode.Text), "")
                    ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "PCTRCODE" Then
                        DataGridView1.CurrentRow.Cells("PCTRCODE").Value = HelpShow("PCTRCODE", Me.Name, "", "PCTRCODE", Val(brancode.Text), "")

                    End If

                    ' Returns focus to the grid after any dialog that was opened above.
                    .Focus()

                End With

            End If
            With DataGridView1
                ' Location typed into the cell. A "?" opens the lookup instead of being checked.
                ' The code is compared as a number through Val, so non-numeric text is looked up
                ' as 0.
                If UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "LOCACODE" Then
                    If DataGridView1.CurrentRow.Cells("locacode").Value = "?" Then
                        DataGridView1.CurrentRow.Cells("locacode").Value = HelpShow("locacode", Me.Name, "", "locacode", Val(brancode.Text), "")
                    End If

                    ' icloca is a per-year table chosen through sYearTag. Rows marked cancelled or
                    ' inactive (non-null values above 0) are excluded, and the location must
                    ' belong to the branch in brancode.
                    mQuery = "Select * from icloca" & sYearTag & " "
                    mQuery = mQuery & "where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " "
                    mQuery = mQuery & "and (inactive is null or inactive<=0) "
                    mQuery = mQuery & "and locacode=" & Val(DataGridView1.CurrentRow.Cells("locacode").Value) & " "

                    oDsLo = getdata(dsnCompType, dsnCompStr, mQuery)

                    txtMessage.Text = " "
                    ' With no match, the error is shown and the cell reselected only if something
                    ' was typed, so an emptied cell is accepted silently. When rows are found,
                    ' only the first is read.
                    If oDsLo.Rows.Count <= 0 Then
                        If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 Then
                            txtMessage.Text = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True
                            Beep()
                        End If
                    Else
                        If IsDBNull(oDsLo.Rows(0).Item("locacode")) Then
                            ' A found row whose code is null is reported only away from the last
                            ' row. For example, with M_RowIndex 4 in a five-row grid the message
                            ' is held back.
                            If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 And M_RowIndex <> .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        Else
                            ' A null description from the master is written as an empty string
                            ' rather than DBNull.
                            DataGridView1.CurrentRow.Cells("locadesc").Value = IIf(IsDBNull(oDsLo.Rows(0).Item("locadesc")), "", oDsLo.Rows(0).Item("locadesc"))
                        End If

                    End If
                    ' The value in column index 1 and the description of the current row are kept
                    ' in the form-level fields mlocacode_defa and mlocadesc_defa, so they outlive
                    ' this call.
                    mlocacode_defa = DataGridView1(1, .CurrentCell.RowIndex).Value
                    mlocadesc_defa = DataGridView1.CurrentRow.Cells("locadesc").Value

                    ' The row's location, item code and description are copied into the form's
                    ' text boxes before ShowStock is called.
                    locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                    itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                    itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                    ShowStock()
                ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "H_LOCACODE" Then
                    DataGridView1.CurrentRow.Cells("locacode").Value = HelpShow("locacode", Me.Name, "", "locacode", Val(brancode.Text), "")
                    mQuery = "Select * from icloca" & sYearTag & " "
                    mQuery = mQuery & "where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " "
                    mQuery = mQuery & "and (inactive is null or inactive<=0) "
                    mQuery = mQuery & "and locacode=" & Val(DataGridView1.CurrentRow.Cells("locacode").Value) & " "

                    oDsLoc = getdata(dsnCompType, dsnCompStr, mQuery)

                    txtMessage.Text = " "
                    If oDsLoc.Rows.Count <= 0 Then
                        If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 Then
                            txtMessage.Text = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True
                            Beep()
                        End If
                    Else
                        If IsDBNull(oDsLoc.Rows(0).Item("locacode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 And M_RowIndex <> .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        Else
                            DataGridView1.CurrentRow.Cells("locadesc").Value = IIf(IsDBNull(oDsLoc.Rows(0).Item("locadesc")), "", oDsLoc.Rows(0).Item("locadesc"))
                        End If

                    End If
                    mlocacode_defa = DataGridView1(1, .CurrentCell.RowIndex).Value
                    mlocadesc_defa = DataGridView1.CurrentRow.Cells("locadesc").Value

                    locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                    itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                    itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                    ShowStock()

                ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then
                    ' A "?" in the item code opens the lookup and sets MIsEdit, so the master is
                    ' read even if the caller passed False. With neither, this branch skips the
                    ' lookup and only recalculates the amounts below.
                    If DataGridView1.CurrentRow.Cells("itemcode").Value = "?" Then
                        DataGridView1.CurrentRow.Cells("itemcode").Value = HelpShow("itemcode", Me.Name, "", "itemcode", Val(brancode.Text), "")
                        MIsEdit = True
                    End If

                    If MIsEdit = True Then

                        ' Item codes are matched as text. Each single quote is doubled so the code
                        ' stays inside the SQL string literal, e.g. AB'1 is sent as 'AB''1'.
                        mQuery = "Select a.* "
                        mQuery = mQuery & "from icitems" & sYearTag & " a "
                        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                        mQuery = mQuery & "and a.itemcode='" & Replace(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value), "'", "''") & "' "

                        oDsIc = getdata(dsnCompType, dsnCompStr, mQuery)

                        txtMessage.Text = " "
                        ' The description and reference code are blanked before the result is
                        ' checked. An unknown code therefore leaves no details from the previously
                        ' chosen item in the row.
                        DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                        DataGridView1.CurrentRow.Cells("refitemcode").Value = ""

                        If oDsIc.Rows.Count <= 0 Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        Else
                            ' As for locations, a matched row with a null item code is reported
                            ' only when the current row is not the last one.
                            If IsDBNull(oDsIc.Rows(0).Item("itemcode")) Then
                                If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 And M_RowIndex <> .Rows.Count - 1 Then
                                    txtMessage.Text = "Invalid Code, please enter a valid one!"
                                    .CurrentCell.Selected = True
                                    Beep()
                                End If
                            Else
                                ' Each field is first reset to empty and then filled only when the
                                ' master value is not null, so a null in the master leaves the
                                ' cell blank.
                                DataGridView1.CurrentRow.Cells("refitemcode").Value = ""
                                If IsDBNull(oDsIc.Rows(0).Item("refitemcode")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("refitemcode").Value = Trim(oDsIc.Rows(0).Item("refitemcode"))
                                End If
                                DataGridView1.CurrentRow.Cells("itemdesc").Value = ""
                                If IsDBNull(oDsIc.Rows(0).Item("itemdesc")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("itemdesc").Value = Trim(oDsIc.Rows(0).Item("itemdesc"))
                                End If
                                ' The packing unit goes both to the cell and to the pkngunit text
                                ' box. A null unit in the master leaves the cell's previous unit
                                ' in place.
                                If IsDBNull(oDsIc.Rows(0).Item("pkngunit")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("pkngunit").Value = Trim(oDsIc.Rows(0).Item("pkngunit"))
                                    pkngunit.Text = Trim(oDsIc.Rows(0).Item("pkngunit"))
                                End If

                                ' packsize and wtpunit are stored only in the form's text boxes,
                                ' not in the row. The QTY, QTYC and QTYP branches read them from
                                ' there, so those branches use whatever was last written to the
                                ' boxes, such as by the most recent item lookup here.
                                If IsDBNull(oDsIc.Rows(0).Item("packsize")) Then
                                Else
                                    packsize.Text = Val(oDsIc.Rows(0).Item("packsize"))
                                End If
                                If IsDBNull(oDsIc.Rows(0).Item("wtpunit")) Then
                                Else
                                    wtpunit.Text = Val(oDsIc.Rows(0).Item("wtpunit"))
                                End If
                                ' The default rate and tax start at 0, so an item with no
                                ' icitemrate row for this branch gets 0 for both. icitemrate is
                                ' named without the year suffix and is filtered by branch as well
                                ' as item code.
                                mTStaxPct = 0.0
                                mTRate = 0.0
                                mQuery = "select * from icitemrate a "
                                mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.brancode=" & Val(brancode.Text) & " "
                                mQuery = mQuery & "and a.itemcode='" & Replace(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value), "'", "''") & "' "

                                oDsIcr = getdata(dsnCompType, dsnCompStr, mQuery)
                                If oDsIcr.Rows.Count <= 0 Then

                                Else
                                    ' prprice becomes the default rate and staxpct the default tax
                                    ' percentage. A null in either keeps the 0 set above.
                                    If IsDBNull(oDsIcr.Rows(0).Item("prprice")) Then

                                    Else
                                        mTRate = Val(oDsIcr.Rows(0).Item("prprice"))
                                    End If
                                    If IsDBNull(oDsIcr.Rows(0).Item("staxpct")) Then

                                    Else
                                        mTStaxPct = Val(oDsIcr.Rows(0).Item("staxpct"))
                                    End If
                                End If


                                ' Defaults only fill gaps. A staxpct or rate that is already
                                ' non-zero in the row is kept, so choosing an item again does not
                                ' overwrite a typed price. A blank or 0 value is replaced by the
                                ' branch default, e.g. a rate of 0 becomes a prprice of 150.
                                If Not IsDBNull(DataGridView1.CurrentRow.Cells("staxpct").Value) And Val(DataGridView1.CurrentRow.Cells("staxpct").Value) <> 0 Then
                                Else
                                    DataGridView1.CurrentRow.Cells("staxpct").Value = mTStaxPct
                                End If
                                If Not IsDBNull(DataGridView1.CurrentRow.Cells("rate").Value) And Val(DataGridView1.CurrentRow.Cells("rate").Value) <> 0 Then
                                Else
                                    DataGridView1.CurrentRow.Cells("rate").Value = mTRate
                                End If

                            End If
                        End If
                    End If
                    ' The amount chain runs even when no lookup happened, and its order matters
                    ' because each line reads the cell written just above it. Example: qty 10 and
                    ' rate 150 give amount 1500; discpct 5 gives discamnt 75, rounded to whole
                    ' units; staxpct 17 on 1500 minus 75 gives 242.25; netamnt is 1500 minus 75
                    ' plus 242.25, or 1667.25; invdiscp 2 gives invdisca 30.
                    DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    ' invdisca is worked out on the gross amount, before the line discount, and is
                    ' not part of netamnt. In this branch it is rounded to whole units.
                    DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)

                    ' The header text boxes are refreshed from the row, possibly now showing the
                    ' looked-up description, before ShowStock is called.
                    locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                    itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                    itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                    ShowStock()
                ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "H_ITEMCODE" Then

                    ' H_ITEMCODE always opens the item lookup and sets MIsEdit just above the
                    ' test, so the master read below always runs in this branch. The steps
                    ' otherwise match the ITEMCODE branch, using oDsIc1, oDsIcr1 and their own
                    ' default variables.
                    DataGridView1.CurrentRow.Cells("itemcode").Value = HelpShow("itemcode", Me.Name, "", "itemcode", Val(brancode.Text), "")
                    MIsEdit = True
                    If MIsEdit = True Then
                        mQuery = "Select a.* "
                        mQuery = mQuery & "from icitems" & sYearTag & " a "
                        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                        mQuery = mQuery & "and a.itemcode='" & Replace(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value), "'", "''") & "' "

                        oDsIc1 = getdata(dsnCompType, dsnCompStr, mQuery)

                        txtMessage.Text = " "
                        DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                        DataGridView1.CurrentRow.Cells("refitemcode").Value = ""

                        If oDsIc1.Rows.Count <= 0 Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        Else
                            If IsDBNull(oDsIc1.Rows(0).Item("itemcode")) Then
                                If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 And M_RowIndex <> .Rows.Count - 1 Then
                                    txtMessage.Text = "Invalid Code, please enter a valid one!"
                                    .CurrentCell.Selected = True
                                    Beep()
                                End If
                            Else
                                DataGridView1.CurrentRow.Cells("refitemcode").Value = ""
                                ' The reference code, description, unit, pack size and weight per
                                ' unit are copied exactly as in the ITEMCODE branch, with nulls
                                ' leaving blanks or earlier values.
                                If IsDBNull(oDsIc1.Rows(0).Item("refitemcode")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("refitemcode").Value = Trim(oDsIc1.Rows(0).Item("refitemcode"))
                                End If
                                DataGridView1.CurrentRow.Cells("itemdesc").Value = ""
                                If IsDBNull(oDsIc1.Rows(0).Item("itemdesc")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("itemdesc").Value = Trim(oDsIc1.Rows(0).Item("itemdesc"))
                                End If
                                If IsDBNull(oDsIc1.Rows(0).Item("pkngunit")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("pkngunit").Value = Trim(oDsIc1.Rows(0).Item("pkngunit"))
                                    pkngunit.Text = Trim(oDsIc1.Rows(0).Item("pkngunit"))
                                End If

                                If IsDBNull(oDsIc1.Rows(0).Item("packsize")) Then
                                Else
                                    packsize.Text = Val(oDsIc1.Rows(0).Item("packsize"))
                                End If
                                If IsDBNull(oDsIc1.Rows(0).Item("wtpunit")) Then
                                Else
                                    wtpunit.Text = Val(oDsIc1.Rows(0).Item("wtpunit"))
                                End If
                                mTStaxPct1 = 0.0
                                mTRate1 = 0.0
                                mQuery = "select * from icitemrate a "
                                ' The branch default rate and tax come from icitemrate for this
                                ' branch and item. They are applied below only where the row's own
                                ' staxpct or rate is blank or 0.
                                mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.brancode=" & Val(brancode.Text) & " "
                                mQuery = mQuery & "and a.itemcode='" & Replace(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value), "'", "''") & "' "

                                oDsIcr1 = getdata(dsnCompType, dsnCompStr, mQuery)
                                If oDsIcr1.Rows.Count <= 0 Then

                                Else
                                    If IsDBNull(oDsIcr1.Rows(0).Item("prprice")) Then

                                    Else
                                        mTRate1 = Val(oDsIcr1.Rows(0).Item("prprice"))
                                    End If
                                    If IsDBNull(oDsIcr1.Rows(0).Item("staxpct")) Then

                                    Else
                                        mTStaxPct1 = Val(oDsIcr1.Rows(0).Item("staxpct"))
                                    End If
                                End If


                                If Not IsDBNull(DataGridView1.CurrentRow.Cells("staxpct").Value) And Val(DataGridView1.CurrentRow.Cells("staxpct").Value) <> 0 Then
                                Else
                                    DataGridView1.CurrentRow.Cells("staxpct").Value = mTStaxPct1
                                End If
                                If Not IsDBNull(DataGridView1.CurrentRow.Cells("rate").Value) And Val(DataGridView1.CurrentRow.Cells("rate").Value) <> 0 Then
                                Else
                                    DataGridView1.CurrentRow.Cells("rate").Value = mTRate1
                                End If

                            End If
                        End If
                    End If
                    DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)

                    locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                    itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                    itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                    ShowStock()

                ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "REFITEMCODE" Then
                    ' REFITEMCODE works the other way round. The item master is searched by
                    ' refitemcode, itemcode is filled from the match, and the rate is then looked
                    ' up by that itemcode. As with item codes, "?" opens the lookup and forces the
                    ' read.
                    If DataGridView1.CurrentRow.Cells("refitemcode").Value = "?" Then
                        DataGridView1.CurrentRow.Cells("refitemcode").Value = HelpShow("refitemcode", Me.Name, "", "refitemcode", Val(brancode.Text), "")
                        MIsEdit = True
                    End If

                    If MIsEdit = True Then
                        mQuery = "Select a.* "
                        mQuery = mQuery & "from icitems" & sYearTag & " a "
                        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                        ' If several active items share the reference code, only the first row
                        ' returned is used.
                        mQuery = mQuery & "and a.refitemcode='" & Replace(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value), "'", "''") & "' "
                        oDsIc2 = getdata(dsnCompType, dsnCompStr, mQuery)

                        txtMessage.Text = " "
                        DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                        ' itemcode is cleared first, so an unmatched reference code leaves the row
                        ' without an item code. In that case the rate lookup further down is not
                        ' reached, and the chain below recalculates with the row's existing rate.
                        DataGridView1.CurrentRow.Cells("itemcode").Value = ""

                        If oDsIc2.Rows.Count <= 0 Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        Else
                            ' Here the null test is on the matched row's refitemcode, with the
                            ' same exception for the last row.
                            If IsDBNull(oDsIc2.Rows(0).Item("refitemcode")) Then
                                If Len(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value)) > 0 And M_RowIndex <> .Rows.Count - 1 Then
                                    txtMessage.Text = "Invalid Code, please enter a valid one!"
                                    .CurrentCell.Selected = True
                                    Beep()
                                End If
                            Else
                                DataGridView1.CurrentRow.Cells("itemcode").Value = ""
                                If IsDBNull(oDsIc2.Rows(0).Item("itemcode")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("itemcode").Value = Trim(oDsIc2.Rows(0).Item("itemcode"))
                                End If
                                DataGridView1.CurrentRow.Cells("itemdesc").Value = ""
                                If IsDBNull(oDsIc2.Rows(0).Item("itemdesc")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("itemdesc").Value = Trim(oDsIc2.Rows(0).Item("itemdesc"))
                                End If
                                If IsDBNull(oDsIc2.Rows(0).Item("pkngunit")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("pkngunit").Value = Trim(oDsIc2.Rows(0).Item("pkngunit"))
                                    pkngunit.Text = Trim(oDsIc2.Rows(0).Item("pkngunit"))
                                End If

                                If IsDBNull(oDsIc2.Rows(0).Item("packsize")) Then
                                Else
                                    packsize.Text = Val(oDsIc2.Rows(0).Item("packsize"))
                                End If
                                If IsDBNull(oDsIc2.Rows(0).Item("wtpunit")) Then
                                Else
                                    wtpunit.Text = Val(oDsIc2.Rows(0).Item("wtpunit"))
                                End If
                                mTStaxPct2 = 0.0
                                mTRate2 = 0.0
                                mQuery = "select * from icitemrate a "
                                mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.brancode=" & Val(brancode.Text) & " "
                                ' The rate lookup keys on the itemcode just copied from the
                                ' matched item, not on the reference code.
                                mQuery = mQuery & "and a.itemcode='" & Replace(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value), "'", "''") & "' "

                                oDsIcr2 = getdata(dsnCompType, dsnCompStr, mQuery)
                                If oDsIcr2.Rows.Count <= 0 Then

                                Else
                                    If IsDBNull(oDsIcr2.Rows(0).Item("prprice")) Then

                                    Else
                                        mTRate2 = Val(oDsIcr2.Rows(0).Item("prprice"))
                                    End If
                                    If IsDBNull(oDsIcr2.Rows(0).Item("staxpct")) Then

                                    Else
                                        mTStaxPct2 = Val(oDsIcr2.Rows(0).Item("staxpct"))
                                    End If
                                End If


                                If Not IsDBNull(DataGridView1.CurrentRow.Cells("staxpct").Value) And Val(DataGridView1.CurrentRow.Cells("staxpct").Value) <> 0 Then
                                Else
                                    DataGridView1.CurrentRow.Cells("staxpct").Value = mTStaxPct2
                                End If
                                If Not IsDBNull(DataGridView1.CurrentRow.Cells("rate").Value) And Val(DataGridView1.CurrentRow.Cells("rate").Value) <> 0 Then
                                Else
                                    DataGridView1.CurrentRow.Cells("rate").Value = mTRate2
                                End If

                            End If
                        End If
                    End If

                    DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)

                    locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                    itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                    itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                    ShowStock()
                ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "H_REFITEMCODE" Then
                    ' H_REFITEMCODE always opens the lookup and re-reads the item. It reuses
                    ' oDsIc2 and oDsIcr2 from the REFITEMCODE branch, which are reassigned before
                    ' being read, but keeps its own defaults mTRate3 and mTStaxPct3.
                    DataGridView1.CurrentRow.Cells("refitemcode").Value = HelpShow("refitemcode", Me.Name, "", "refitemcode", Val(brancode.Text), "")
                    MIsEdit = True
                    If MIsEdit = True Then
                        mQuery = "Select a.* "
                        mQuery = mQuery & "from icitems" & sYearTag & " a "
                        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                        mQuery = mQuery & "and a.refitemcode='" & Replace(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value), "'", "''") & "' "
                        oDsIc2 = getdata(dsnCompType, dsnCompStr, mQuery)

                        txtMessage.Text = " "
                        DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                        DataGridView1.CurrentRow.Cells("itemcode").Value = ""

                        If oDsIc2.Rows.Count <= 0 Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        Else
                            If IsDBNull(oDsIc2.Rows(0).Item("refitemcode")) Then
                                If Len(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value)) > 0 And M_RowIndex <> .Rows.Count - 1 Then
                                    txtMessage.Text = "Invalid Code, please enter a valid one!"
                                    .CurrentCell.Selected = True
                                    Beep()
                                End If
                            Else
                                DataGridView1.CurrentRow.Cells("itemcode").Value = ""
                                If IsDBNull(oDsIc2.Rows(0).Item("itemcode")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("itemcode").Value = Trim(oDsIc2.Rows(0).Item("itemcode"))
                                End If
                                DataGridView1.CurrentRow.Cells("itemdesc").Value = ""
                                If IsDBNull(oDsIc2.Rows(0).Item("itemdesc")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("itemdesc").Value = Trim(oDsIc2.Rows(0).Item("itemdesc"))
                                End If
                                If IsDBNull(oDsIc2.Rows(0).Item("pkngunit")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("pkngunit").Value = Trim(oDsIc2.Rows(0).Item("pkngunit"))
                                    pkngunit.Text = Trim(oDsIc2.Rows(0).Item("pkngunit"))
                                End If

                                If IsDBNull(oDsIc2.Rows(0).Item("packsize")) Then
                                Else
                                    packsize.Text = Val(oDsIc2.Rows(0).Item("packsize"))
                                End If
                                If IsDBNull(oDsIc2.Rows(0).Item("wtpunit")) Then
                                Else
                                    wtpunit.Text = Val(oDsIc2.Rows(0).Item("wtpunit"))
                                End If
                                mTStaxPct3 = 0.0
                                mTRate3 = 0.0
                                mQuery = "select * from icitemrate a "
                                mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.brancode=" & Val(brancode.Text) & " "
                                mQuery = mQuery & "and a.itemcode='" & Replace(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value), "'", "''") & "' "

                                oDsIcr2 = getdata(dsnCompType, dsnCompStr, mQuery)
                                If oDsIcr2.Rows.Count <= 0 Then

                                Else
                                    If IsDBNull(oDsIcr2.Rows(0).Item("prprice")) Then

                                    Else
                                        mTRate3 = Val(oDsIcr2.Rows(0).Item("prprice"))
                                    End If
                                    If IsDBNull(oDsIcr2.Rows(0).Item("staxpct")) Then

                                    Else
                                        mTStaxPct3 = Val(oDsIcr2.Rows(0).Item("staxpct"))
                                    End If
                                End If


                                If Not IsDBNull(DataGridView1.CurrentRow.Cells("staxpct").Value) And Val(DataGridView1.CurrentRow.Cells("staxpct").Value) <> 0 Then
                                Else
                                    DataGridView1.CurrentRow.Cells("staxpct").Value = mTStaxPct3
                                End If
                                If Not IsDBNull(DataGridView1.CurrentRow.Cells("rate").Value) And Val(DataGridView1.CurrentRow.Cells("rate").Value) <> 0 Then
                                Else
                                    DataGridView1.CurrentRow.Cells("rate").Value = mTRate3
                                End If

                            End If
                        End If
                    End If

                    DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)

                    locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                    itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                    itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                    ShowStock()
                ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "QTY" Then
                    ' A negative quantity stores its message in mErrMessage and leaves the cell
                    ' selected. Exit Sub then skips the split, the amount chain and RefrTotal.
                    If Val(DataGridView1.CurrentRow.Cells("qty").Value) < 0 Then
                        mErrMessage = "Negative Quantity is not allowed!"
                        .CurrentCell.Selected = True
                        Beep()
                        Exit Sub
                    Else
                        ' qty is split into whole packs and leftover pieces according to the row's
                        ' packing unit, upper-cased for the match. A unit not listed in the Select
                        ' Case leaves intPart and mFraction at their 0 starting values, so qtyc
                        ' and qtyp both become 0.
                        mModeStr = Trim(DataGridView1.CurrentRow.Cells("pkngunit").Value)
                        mQty = 0.0
                        mQty = Val(DataGridView1.CurrentRow.Cells("QTY").Value)
                        mctnConv = 0.0
                        mWtpUnit = 0.0
                        mctnConv = Val(packsize.Text)
                        mWtpUnit = Val(wtpunit.Text)
                        mFraction = 0.0
                        intPart = 0.0
                        qty1 = 0.0
                        qtyp1 = 0.0
                        qtyp1 = calcDiv(mWtpUnit, mctnConv)

                        Select Case UCase(mModeStr)
                            Case "SQM"
                                ' SQM divides qty by wtpunit, the quantity one pack holds, rounds
                                ' the result to 3 decimals, and turns the fractional pack into
                                ' pieces through packsize. With wtpunit 1.44, packsize 8 and qty
                                ' 3.6: 3.6 / 1.44 = 2.5, so qtyc is 2 and qtyp is 0.5 × 8 = 4.
                                qty1 = mQty
                                intPart = Math.Round(calcDiv(qty1, mWtpUnit), 3)
                                mFraction = intPart - Int(intPart)
                                mFraction = Math.Round(mFraction * mctnConv, 3)
                                intPart = Int(intPart)
                            Case "PCS"
                                ' PCS and SET put the whole quantity into pieces and leave qtyc at
                                ' 0, e.g. qty 30 gives qtyc 0 and qtyp 30.
                                qty1 = 0.0
                                intPart = 0.0
                                mFraction = mQty
                            Case "SET"
                                qty1 = 0.0
                                intPart = 0.0
                                mFraction = mQty
                            Case "BOX"
                                qty1 = 0.0
                                ' For BOX, qtyc is the whole part of qty / packsize and qtyp
                                ' the leftover pieces, e.g. packsize 12 and qty 30 give 2.5, so
                                ' qtyc 2 and qtyp 0.5 × 12 = 6.
                                intPart = Math.Round(calcDiv(mQty, mctnConv), 3)
                                mFraction = intPart - Int(intPart)
                                mFraction = Math.Round(mFraction * mctnConv, 3)
                                intPart = Int(intPart)
                        End Select

                        ' Both results go into Integer variables. intPart is already whole, but a
                        ' fractional piece count is rounded by VB's conversion, which takes halves
                        ' to the even number, e.g. 4.5 becomes 4 and 5.5 becomes 6.
                        mQtyC = intPart
                        mQtyP = mFraction

                        DataGridView1.CurrentRow.Cells("qtyc").Value = mQtyC
                        DataGridView1.CurrentRow.Cells("qtyp").Value = mQtyP
                        ' The amount chain reruns from the new qty. Here and in the later money
                        ' branches invdisca keeps 2 decimals, while the code-column branches round
                        ' it to whole units.
                        DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                        DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                        DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                        DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                        DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)


                    End If
                ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "QTYC" Then
                    ' The QTYC and QTYP branches run identical code and rebuild qty from qtyc and
                    ' qtyp, reversing the QTY split. qty1 starts as the current qty, so for a unit
                    ' not listed the quantity is written back unchanged.
                    mModeStr = Trim(DataGridView1.CurrentRow.Cells("pkngunit").Value)
                    qty1 = 0.0
                    qty1 = Val(DataGridView1.CurrentRow.Cells("QTY").Value)
                    ctn1 = Val(DataGridView1.CurrentRow.Cells("QTYC").Value)
                    pcs1 = Val(DataGridView1.CurrentRow.Cells("QTYP").Value)

                    mctnConv = 0.0
                    mWtpUnit = 0.0
                    mctnConv = Val(packsize.Text)
                    mWtpUnit = Val(wtpunit.Text)

                    mQty = 0.0
                    qtyp1 = 0.0
                    qtyp1 = calcDiv(mWtpUnit, mctnConv)

                    Select Case UCase(mModeStr)
                        Case "SQM"
                            ' SQM: qty is packs times wtpunit plus pieces times wtpunit/packsize.
                            ' With wtpunit 1.44, packsize 8, qtyc 2 and qtyp 4: 2 × 1.44 + 4 ×
                            ' 0.18 = 3.6, which matches the split example in the QTY branch.
                            qty1 = (ctn1 * mWtpUnit) + (pcs1 * qtyp1)
                        Case "PCS"
                            ' PCS, SET and BOX all compute qtyc × packsize + qtyp, e.g. packsize
                            ' 12, qtyc 2 and qtyp 6 give 30. For PCS and SET a qtyc typed by the
                            ' user is therefore counted in packs, even though the QTY split always
                            ' sets it to 0 for those units.
                            qty1 = Val(ctn1) * mctnConv
                            qty1 = qty1 + pcs1
                        Case "SET"
                            qty1 = Val(ctn1) * mctnConv
                            qty1 = qty1 + pcs1
                        Case "BOX"
                            qty1 = Val(ctn1) * mctnConv
                            qty1 = qty1 + pcs1
                    End Select
                    ' The rebuilt qty is written back, and the money chain reruns from amount in
                    ' the same order as elsewhere.
                    DataGridView1.CurrentRow.Cells("QTY").Value = qty1
                    DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)
                ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "QTYP" Then
                    mModeStr = Trim(DataGridView1.CurrentRow.Cells("pkngunit").Value)
                    qty1 = 0.0
                    qty1 = Val(DataGridView1.CurrentRow.Cells("QTY").Value)
                    ctn1 = Val(DataGridView1.CurrentRow.Cells("QTYC").Value)
                    pcs1 = Val(DataGridView1.CurrentRow.Cells("QTYP").Value)

                    mctnConv = 0.0
                    mWtpUnit = 0.0
                    mctnConv = Val(packsize.Text)
                    mWtpUnit = Val(wtpunit.Text)

                    mQty = 0.0
                    qtyp1 = 0.0
                    qtyp1 = calcDiv(mWtpUnit, mctnConv)

                    Select Case UCase(mModeStr)
                        Case "SQM"
                            qty1 = (ctn1 * mWtpUnit) + (pcs1 * qtyp1)
                        Case "PCS"
                            qty1 = Val(ctn1) * mctnConv
                            qty1 = qty1 + pcs1
                        Case "SET"
                            qty1 = Val(ctn1) * mctnConv
                            qty1 = qty1 + pcs1
                        Case "BOX"
                            qty1 = Val(ctn1) * mctnConv
                            qty1 = qty1 + pcs1
                    End Select
                    DataGridView1.CurrentRow.Cells("QTY").Value = qty1
                    DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)
                ElseIf DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name.ToUpper = "RATE" Then
                    ' A negative rate stores its message in mErrMessage, reselects the cell and
                    ' leaves through Exit Sub before recalculation and RefrTotal. Any other rate
                    ' reruns the whole amount chain.
                    If Val(DataGridView1.CurrentRow.Cells("rate").Value) < 0 Then
                        mErrMessage = "Negative Rate is not allowed!"
                        .CurrentCell.Selected = True
                        Beep()
                        Exit Sub
                    Else
                        DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                        DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                        DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                        DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                        DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)
                    End If
                ElseIf DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name.ToUpper = "AMOUNT" Then

                ElseIf DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name.ToUpper = "DISCPCT" Then
                    ' A new discpct reruns the chain from discamnt onward. amount itself is not
                    ' recomputed from qty and rate.
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)
                ElseIf DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name.ToUpper = "DISCAMNT" Then
                    ' A typed discamnt is kept as entered, and tax and net are recomputed on
                    ' amount minus it. For example, amount 1500, discamnt 100 and staxpct 17 give
                    ' staxamnt 238 and netamnt 1638.
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)
                ElseIf DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name.ToUpper = "STAXPCT" Then
                    ' A new staxpct recomputes staxamnt on the discounted amount, then netamnt.
                    ' amount and discamnt stay as they are.
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)
                ElseIf DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name.ToUpper = "STAXAMNT" Then
                    ' A typed staxamnt is kept, and netamnt is rebuilt from it. For example,
                    ' amount 1500, discamnt 75 and staxamnt 250 give netamnt 1675. invdisca is
                    ' also refreshed from amount.
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)
                ElseIf DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name.ToUpper = "NETAMNT" Then

                End If
            End With

            ' RefrTotal runs after every path that does not exit early. This includes the help-key
            ' path and columns that match none of the branches above.
            RefrTotal()

        End If

    End Sub


End Class
