' Keeps a voucher entry form's totals, stock figures and printout in step with its line grid and
' header fields. RefrTotal sums the grid into the total boxes and spreads any invoice-level
' discount over the rows; the discount text handlers rerun it only while AddMode is at least 1.
' GetStock and ShowStock read on-hand quantity from the year's transaction table, leaving out the
' voucher being edited, and ShowStock also fills pack details from the item master. cmdPrint_Click
' loads the stored voucher by branch, type and number into a Crystal report, while switching
' branch resets AddMode and CurRec and reloads through InitReco.
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    Friend WithEvents tnetamnt As System.Windows.Forms.TextBox
    Friend WithEvents tstaxamnt As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Counts the grid rows seen by the last RefrTotal pass; it is reset to 0 at the start of every
    ''' pass.
    ''' </summary>
    Dim mtranno As Integer

    ''' <summary>
    ''' Holds the rows last loaded by cmdPrint_Click, which become the report's data source.
    ''' </summary>
    Dim dtTable As DataTable

    ''' <summary>
    ''' Rebuilds the header totals from the grid and spreads the invoice discount onto each row.
    ''' Example: rows of amount 600 and 400 with line discounts 60 and 40, tax 50 and invdiscp 5
    ''' give invdisca round(900 × 5 / 100) = 45, net 1000 − 100 + 50 − 45 = 905, and row discounts
    ''' 27 and 18.
    ''' </summary>
    Private Sub RefrTotal()
        Dim i As Integer
        Dim amt, camnt, discper As Double
        Dim lineamt, linedisc As Double

        ' Any failing cell read or assignment skips to the next statement instead of stopping, so
        ' the totals can be left only partly updated.
        On Error Resume Next

        tamount.Text = 0
        tdiscamnt.Text = 0
        tstaxamnt.Text = 0
        tnetamnt.Text = 0
        nnetamnt.Text = 0
        mtranno = 0
        For i = 0 To DataGridView1.Rows.Count - 1
            mtranno = mtranno + 1
            tamount.Text = Val(tamount.Text) + Val(DataGridView1.Rows(i).Cells("amount").Value)
            tdiscamnt.Text = Val(tdiscamnt.Text) + Val(DataGridView1.Rows(i).Cells("discamnt").Value)
            tstaxamnt.Text = Val(tstaxamnt.Text) + Val(DataGridView1.Rows(i).Cells("staxamnt").Value)
        Next
        ' This first net still uses the old invdisca; it is worked out again once the percentage
        ' has been applied.
        tnetamnt.Text = Val(tamount.Text) - Val(tdiscamnt.Text) + Val(tstaxamnt.Text) - Val(invdisca.Text)
        If Val(invdiscp.Text) <> 0 Then
            amt = Val(tamount.Text) - Val(tdiscamnt.Text)
            camnt = 0
            ' The percentage applies to the amount after line discounts, before tax, and is
            ' rounded to whole units.
            camnt = Math.Round(amt * calcDiv(Val(invdiscp.Text), 100), 0)
            ' A changed value raises invdisca_TextChanged, which enters RefrTotal again while
            ' AddMode is at least 1; that inner pass finds the same percentage and amount.
            invdisca.Text = camnt
        End If
        tnetamnt.Text = Val(tamount.Text) - Val(tdiscamnt.Text) + Val(tstaxamnt.Text) - Val(invdisca.Text)
        If Val(invdisca.Text) = 0 And Val(invdiscp.Text) = 0 Then
            For i = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Rows(i).Cells("invdiscp").Value = 0
                DataGridView1.Rows(i).Cells("invdisca").Value = 0
            Next
        Else
            If Val(invdisca.Text) <> 0 Then
                ' The percentage is derived back from the amount, so an amount typed with no
                ' percentage still spreads over the rows, e.g. 45 against 900 gives 5.
                discper = calcDiv(Val(invdisca.Text), Val(tamount.Text) - Val(tdiscamnt.Text)) * 100
                For i = 0 To DataGridView1.Rows.Count - 1
                    DataGridView1.Rows(i).Cells("invdiscp").Value = discper
                    lineamt = Val(DataGridView1.Rows(i).Cells("amount").Value) - Val(DataGridView1.Rows(i).Cells("discamnt").Value)
                    linedisc = 0
                    ' Each row is rounded on its own, so the row values may not add up exactly to
                    ' the header amount.
                    linedisc = Math.Round(lineamt * calcDiv(discper, 100), 0)
                    DataGridView1.Rows(i).Cells("invdisca").Value = linedisc
                Next
            Else
                For i = 0 To DataGridView1.Rows.Count - 1
                    DataGridView1.Rows(i).Cells("invdiscp").Value = 0
                    DataGridView1.Rows(i).Cells("invdisca").Value = 0
                Next
            End If
        End If

        tnetamnt.Text = Val(tamount.Text) - Val(tdiscamnt.Text) + Val(tstaxamnt.Text) - Val(invdisca.Text)
        ' The figure in cartamnt is added on top of the net only here, outside the tax and
        ' discount sums.
        nnetamnt.Text = Val(tnetamnt.Text) + Val(cartamnt.Text)

        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Totals are recalculated only while AddMode is at least 1.
    ''' </summary>
    Private Sub cartamnt_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If AddMode < 1 Then
            Exit Sub
        Else
            RefrTotal()
        End If
    End Sub

    Private Sub ExitToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem2.Click
        Me.Close()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns the signed stock quantity (qty × drcrsign) of one item at one location, counting
    ''' uncancelled stock transactions up to the voucher date.
    ''' </summary>
    Private Function GetStock(ByVal mitemcode As String, ByVal mlocacode As Decimal) As Double
        Dim tstk As Double = 0
        Dim dtstk As DataTable
        Dim i As Integer
        mQuery = "select sum(isnull(a.qty,0)*isnull(a.drcrsign,0)) as costqty "
        mQuery = mQuery & "from ictran" & sYearTag & " a "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.stcktran=1 and a.itemcode='" & Replace(mitemcode, "'", "''") & "' "
        mQuery = mQuery & "and a.locacode=" & mlocacode & " "
        mQuery = mQuery & "and a.vochdate<='" & Format(vochdate.Value, sDtQuery) & "' "
        ' Leaves out the lines of the voucher on screen, so editing it does not count its own
        ' quantities against the stock.
        mQuery = mQuery & "and not(a.brancode=" & Val(brancode.Text) & " and a.vochtype='" & Replace(vochtype.Text, "'", "''") & "' and a.vochno='" & Replace(vochno.Text, "'", "''") & "') "
        dtstk = getdata(dsnCompType, dsnCompStr, mQuery)
        ' The ungrouped sum yields a single row, whose value is NULL when nothing matches, so tstk
        ' then stays 0.
        For i = 0 To dtstk.Rows.Count - 1
            If IsDBNull(dtstk.Rows(i).Item("costqty")) Then Continue For
            tstk = Val(dtstk.Rows(i).Item("costqty"))
        Next
        GetStock = tstk
    End Function
    ''' <summary>
    ''' Binds per-branch, per-location stock of the item in itemcode to GridStock, copies the figure
    ''' for the form's own branch and location into stockqty, then fills the pack fields from the
    ''' item master.
    ''' </summary>
    Private Sub ShowStock()
        Dim i As Integer = 0
        Dim dt, dtstk As DataTable

        mQuery = "select a.brancode,a.locacode,b.LocaDesc as StoreName,sum(isnull(a.qty,0)*isnull(a.drcrsign,0)) as Stock "
        mQuery = mQuery & "from (ictran" & sYearTag & " a left join icloca b on b.brancode=a.brancode and b.locacode=a.locacode) "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.stcktran=1 and a.itemcode='" & Replace(Trim(itemcode.Text), "'", "''") & "' "
        mQuery = mQuery & "and a.vochdate<='" & Format(vochdate.Value, sDtQuery) & "' "
        mQuery = mQuery & "and not(a.brancode=" & Val(brancode.Text) & " and a.vochtype='" & Replace(vochtype.Text, "'", "''") & "' and a.vochno='" & Replace(vochno.Text, "'", "''") & "') "
        mQuery = mQuery & "group by a.brancode,a.locacode,b.locadesc order by a.brancode,a.locacode "
        dtstk = getdata(dsnCompType, dsnCompStr, mQuery)
        GridStock.DataSource = dtstk
        GridStock.Refresh()
        With GridStock
            ' These names must match the column aliases in the query above, as the server returns
            ' them: PostgreSQL folds unquoted aliases to lower case.
            .Columns("brancode").Visible = False
            .Columns("locacode").Visible = False
            .Columns("storename").Width = 150
            .Columns("stock").Width = 100
        End With
        ' stockqty stays 0 when no row matches the current branch and location or its stock is
        ' NULL.
        stockqty.Text = 0
        For i = 0 To dtstk.Rows.Count - 1
            If Val(dtstk.Rows(i).Item("brancode")) = Val(brancode.Text) And Val(dtstk.Rows(i).Item("locacode")) = Val(locacode.Text) Then
                If IsDBNull(dtstk.Rows(i).Item("Stock")) Then
                    Continue For
                Else
                    stockqty.Text = Val(dtstk.Rows(i).Item("Stock"))
                End If

            End If
        Next
        '*************** Fetching Item Data From Master ***********
        '***********************************************************
        mQuery = "Select a.* "
        mQuery = mQuery & "from icitems" & sYearTag & " a "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
        mQuery = mQuery & "and a.itemcode='" & Replace(Trim(itemcode.Text), "'", "''") & "' "
        dt = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt.Rows.Count > 0 Then
            ' Leaves the pack fields unchanged when the master row has no item code.
            If IsDBNull(dt.Rows(0).Item("itemcode")) Then Exit Sub
            If IsDBNull(dt.Rows(0).Item("packsize")) Then
            Else
                packsize.Text = Val(dt.Rows(0).Item("packsize"))
            End If
            If IsDBNull(dt.Rows(0).Item("wtpunit")) Then
            Else
                wtpunit.Text = Val(dt.Rows(0).Item("wtpunit"))
            End If

            ' Errors in reading the packing unit are ignored, so the other pack fields already set
            ' are kept.
            On Error Resume Next
            If IsDBNull(dt.Rows(0).Item("pkngunit")) Then
            Else
                pkngunit.Text = Trim(dt.Rows(0).Item("pkngunit"))
            End If
            On Error GoTo 0
        End If
    End Sub

    Private Sub cmdSwBranch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSwBranch.Click
        Dim mSelected As String
        Dim dt As DataTable

        Dim curBranch As Integer
        Dim curBranchName As String
        ' Branch can be switched only outside add and edit mode.
        If AddMode <= 0 Then
            mSelected = ""
            mSelected = HelpShow("brancode", Me.Name, brancode.Text, "brancode", Val(brancode.Text), "")
            If Len(Trim(mSelected)) > 0 Then
                brancode.Text = mSelected
                curBranch = Val(brancode.Text)
                curBranchName = ""
                dt = GetADBranches(brancode.Text)
                If dt.Rows.Count > 0 Then
                    If IsDBNull(dt.Rows(0).Item("brandesc")) Then
                    Else
                        curBranchName = Trim(dt.Rows(0).Item("brandesc"))
                    End If
                End If
                cmdSwBranch.Text = curBranch & " - " & curBranchName
                ' VariantType.Empty is 0, so AddMode 0 also keeps the discount handlers from
                ' recalculating while InitReco reloads the form.
                AddMode = VariantType.Empty
                CurRec = VariantType.Empty
                InitReco()
            End If
        End If
    End Sub

    Private Sub cmdext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    Private Sub cmdprnt2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub invdiscp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles invdiscp.TextChanged
        If AddMode < 1 Then
            Exit Sub
        Else
            RefrTotal()
        End If
    End Sub

    Private Sub invdisca_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles invdisca.TextChanged
        If AddMode < 1 Then
            Exit Sub
        Else
            RefrTotal()
        End If
    End Sub

    ''' <summary>
    ''' Prints the stored voucher, not what is on screen: header, lines, party, salesperson, item
    ''' and brand come from the database by branch, type and number.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        TabControl1.SelectedTab = TabPage1
        Me.Cursor = Cursors.AppStarting
        Dim rptdoc As POPrntPUR
        Dim frm As ShowReport

        Dim pCompName As String
        Dim strQuery As String = "select a.vochtype,a.vochno,a.vochdate,a.refno,a.refdate,a.remarks,"
        strQuery = strQuery & "a.sinvtype,a.sinvno,a.sinvno as sorderno,a.sinvno as refno,"
        strQuery = strQuery & "a.prtyname as PrtyName,"
        strQuery = strQuery & "a.address as address1,a.address as prtyaddr,a.telno as PrtyTel,c.strno as PrtyGST,"
        strQuery = strQuery & "a.corrcode as PrtyCode,c.acctdesc as PrtyDesc,"
        strQuery = strQuery & "a.footer1,a.footer2,"
        strQuery = strQuery & "a.spercode,e.acctdesc as spername,a.cartamnt,"
        strQuery = strQuery & "b.tranno,b.locacode,b.itemcode,d.refitemcode,d.itemdesc,d.packsize,d.pkngunit,b.baseunit,"
        strQuery = strQuery & "g.branddesc as itembrand,isnull(b.qty,0) as qty,isnull(b.qtyc,0) as qtyc,isnull(b.qtyp,0) as qtyp,"
        strQuery = strQuery & "b.rate,b.amount,b.discpct,b.discamnt,b.staxpct,b.staxamnt,b.othramnt,b.netamnt,b.invdiscp,b.invdisca "
        ' Left joins keep a header with no lines as one row whose line fields are NULL.
        strQuery = strQuery & "from (((((glmast" & sYearTag & " a "
        strQuery = strQuery & "left join ictran" & sYearTag & " b on b.brancode=a.brancode and b.vochtype=a.vochtype and b.vochno=a.vochno) "
        strQuery = strQuery & "left join glaccts" & sYearTag & " c on c.brancode=a.brancode and c.acctcode=a.corrcode) "
        strQuery = strQuery & "left join icitems" & sYearTag & " d on d.itemcode=b.itemcode) "
        strQuery = strQuery & "left join glaccts" & sYearTag & " e on e.brancode=a.brancode and e.acctcode=a.spercode) "
        strQuery = strQuery & "left join icitembrands g on g.brandcode=d.brandcode) "
        strQuery = strQuery & "where a.brancode=" & Val(brancode.Text) & " "
        strQuery = strQuery & "and a.vochtype='" & Replace(vochtype.Text, "'", "''") & "' "
        strQuery = strQuery & "and a.vochno='" & Replace(vochno.Text, "'", "''") & "' "
        strQuery = strQuery & "order by b.tranno"
        dtTable = getdata(dsnCompType, dsnCompStr, strQuery)
        ' No matching header means nothing to print, so the cursor is restored before the message.
        If dtTable.Rows.Count <= 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
            Exit Sub
        End If

        Me.Cursor = Cursors.Default
        pCompName = Trim(scompnameprint)
        rptdoc = New POPrntPUR
        rptdoc.SetDataSource(dtTable)
        ' Parameters are set by position: company name, invoice discount percentage and amount,
        ' then a type-branch-number reference.
        rptdoc.SetParameterValue(0, pCompName)
        rptdoc.SetParameterValue(1, Val(invdiscp.Text))
        rptdoc.SetParameterValue(2, Val(invdisca.Text))
        rptdoc.SetParameterValue(3, Trim(vochtype.Text) & "-" & Trim(brancode.Text) & "-" & Trim(vochno.Text))
        frm = New ShowReport
        With frm
            .CrystalReportViewer1.ReportSource = rptdoc
            ' ShowDialog blocks until the viewer closes, so the form and report are disposed only
            ' after that.
            .ShowDialog()
            .Dispose()
        End With
        rptdoc.Dispose()
        Me.Cursor = Cursors.Default

    End Sub

End Class
