' Lets the user pull an existing purchase order or quote into the voucher being entered, and looks
' up the cart account code. pickPONO reads the chosen document's header from glmast, copies its
' party and discount fields, fills the party details from glaccts, then rebuilds the grid from
' that document's ictran lines. All queries are built in the shared mQuery, read tables suffixed
' with sYearTag, filter on the branch, and run through getdata. cmdCopy moves the form into add
' state, which the pick and help handlers require through AddMode >= 1.
Imports MySql.Data.MySqlClient
Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    Private Sub pickPONO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pickPONO.Click
        ' Picking is allowed only while adding or editing; in view mode the button does nothing.
        If AddMode >= 1 Then
            Dim sQuote, sQuoteType As String
            sQuote = ""
            sQuoteType = ""
            ' PUR and IMP vouchers pick from the PORDNO help list and read documents of vochtype
            ' POR; every other voucher type picks from squoteno and reads vochtype SQT.
            If vochtype.Text = "PUR" Or vochtype.Text = "IMP" Then
                sQuote = HelpShow("PORDNO", Me.Name, vochtype.Text, "refno", Val(brancode.Text), "")
            Else
                sQuote = HelpShow("squoteno", Me.Name, vochtype.Text, "refno", Val(brancode.Text), "")
            End If
            If vochtype.Text = "PUR" Or vochtype.Text = "IMP" Then
                sQuoteType = "POR"
            Else
                sQuoteType = "SQT"
            End If
            ' An empty result from HelpShow, such as a cancelled help window, leaves the form
            ' unchanged.
            If Len(Trim(sQuote)) > 0 Then
                porno.Text = sQuote
                Dim dt, dt1 As DataTable
                ' Confirms that the document exists in this branch and is not cancelled, treating
                ' a NULL iscancel as active; Val turns a non-numeric branch into 0.
                mQuery = "Select * from glmast" & sYearTag & " where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " "
                mQuery = mQuery & "and vochtype='" & sQuoteType & "' and vochno='" & MySqlHelper.EscapeString(porno.Text) & "' "
                dt = getdata(dsnCompType, dsnCompStr, mQuery)
                ' On a bad number the party code is unlocked again, so the user can still type a
                ' party by hand.
                If dt.Rows.Count <= 0 Then
                    MsgBox("Invalid Quote/Estimate #, Please re-selected correct one!")
                    porno.Text = ""
                    corrcode.ReadOnly = False
                    h_corrcode.Enabled = True
                    Exit Sub
                End If
                Dim mbox
                mbox = MsgBox("Pick Document ?", MsgBoxStyle.YesNo, "Question")
                ' Declining takes the same path as a bad number, so the form is left unlocked and
                ' unpicked.
                If mbox <> MsgBoxResult.Yes Then
                    porno.Text = ""
                    corrcode.ReadOnly = False
                    h_corrcode.Enabled = True
                    Exit Sub
                End If
                ' The party now comes from the picked document, so manual entry and its help
                ' button are shut off.
                corrcode.ReadOnly = True
                h_corrcode.Enabled = False
                ' Repeats the validation query unchanged, this time keeping the header row in dt1
                ' to copy its fields.
                mQuery = "Select * from glmast" & sYearTag & " where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " "
                mQuery = mQuery & "and vochtype='" & sQuoteType & "' and vochno='" & MySqlHelper.EscapeString(porno.Text) & "' "
                dt1 = getdata(dsnCompType, dsnCompStr, mQuery)
                If dt1.Rows.Count >= 1 Then
                    ' NULL columns become "" for the code and 0 for the amounts.
                    corrcode.Text = IIf(IsDBNull(dt1.Rows(0).Item("corrcode")) = True, "", dt1.Rows(0).Item("corrcode"))
                    cartamnt.Text = IIf(IsDBNull(dt1.Rows(0).Item("cartamnt")) = True, 0, dt1.Rows(0).Item("cartamnt"))
                    invdiscp.Text = IIf(IsDBNull(dt1.Rows(0).Item("invdiscp")) = True, 0, dt1.Rows(0).Item("invdiscp"))
                    invdisca.Text = IIf(IsDBNull(dt1.Rows(0).Item("invdisca")) = True, 0, dt1.Rows(0).Item("invdisca"))
                End If
                ' Uses the corrcode just copied; if the document had none, this looks up an empty
                ' code and the party fields keep their old values.
                mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & MySqlHelper.EscapeString(corrcode.Text) & "' "
                dt = getdata(dsnCompType, dsnCompStr, mQuery)
                If dt.Rows.Count >= 1 Then
                    prtyname.Text = IIf(IsDBNull(dt.Rows(0).Item("acctdesc")) = True, "", dt.Rows(0).Item("acctdesc"))
                    address.Text = IIf(IsDBNull(dt.Rows(0).Item("address")) = True, "", dt.Rows(0).Item("address"))
                    telno.Text = IIf(IsDBNull(dt.Rows(0).Item("telno")) = True, "", dt.Rows(0).Item("telno"))
                End If
                Dim rowcnt, glocacode As Integer
                Dim gLocaName As String
                glocacode = 0 : gLocaName = ""
                ' The lowest-numbered active location of the branch becomes the location of every
                ' picked line; the line's own locacode and locadesc selected below are not placed
                ' in the grid.
                mQuery = "Select * from icloca where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " order by locacode"
                dt = getdata(dsnCompType, dsnCompStr, mQuery)
                If dt.Rows.Count >= 1 Then
                    glocacode = IIf(IsDBNull(dt.Rows(0).Item("locacode")) = True, 0, dt.Rows(0).Item("locacode"))
                    gLocaName = IIf(IsDBNull(dt.Rows(0).Item("locadesc")) = True, "", dt.Rows(0).Item("locadesc"))
                End If
                ' The grid is emptied and rebuilt, so picking replaces any lines already entered
                ' rather than adding to them.
                DataGridView1.Rows.Clear()
                SetupGridView1()
                mQuery = "Select b.tranno,b.locacode,d.locadesc,b.itemcode,c.refitemcode,c.itemdesc,b.pkngunit,"
                mQuery = mQuery + "b.qty,b.qtyc,b.qtyp,b.rate,b.amount,"
                mQuery = mQuery + "b.discpct,b.discamnt,b.staxpct,b.staxamnt,b.netamnt,b.invdiscp,b.invdisca,b.batchid "
                mQuery = mQuery + "From ((ictran" & sYearTag & " b "
                mQuery = mQuery + "left join icitems" & sYearTag & " c on c.itemcode=b.itemcode) "
                mQuery = mQuery + "left join icloca d on d.brancode=b.brancode and d.locacode=b.locacode) "
                mQuery = mQuery + "where (b.iscancel is null or b.iscancel<=0) and b.brancode=" & Val(brancode.Text) & " "
                mQuery = mQuery & "and b.vochtype='" & sQuoteType & "' and b.vochno='" & MySqlHelper.EscapeString(porno.Text) & "' "
                mQuery = mQuery + "order by b.tranno "
                dt = getdata(dsnCompType, dsnCompStr, mQuery)
                ' Lines without an itemcode are skipped, but the serial uses rowcnt + 1, so gaps
                ' appear: if only the second of three lines lacks an item, the serials are 1 and
                ' 3.
                For rowcnt = 0 To dt.Rows.Count - 1
                    If IsDBNull(dt.Rows(rowcnt).Item("itemcode")) = False Then
                        ' Array positions must match the column order set by SetupGridView1;
                        ' positions 2, 5 and 7 are left blank, and NULL numbers become 0.
                        Dim row As String() = New String() {(rowcnt + 1), glocacode, "", gLocaName, IIf(IsDBNull(dt.Rows(rowcnt).Item("itemcode")) = True, " ", dt.Rows(rowcnt).Item("itemcode")), "", IIf(IsDBNull(dt.Rows(rowcnt).Item("refitemcode")) = True, " ", dt.Rows(rowcnt).Item("refitemcode")), "", IIf(IsDBNull(dt.Rows(rowcnt).Item("itemdesc")) = True, " ", dt.Rows(rowcnt).Item("itemdesc")), IIf(IsDBNull(dt.Rows(rowcnt).Item("pkngunit")) = True, " ", dt.Rows(rowcnt).Item("pkngunit")), IIf(IsDBNull(dt.Rows(rowcnt).Item("qty")) = True, 0, dt.Rows(rowcnt).Item("qty")), IIf(IsDBNull(dt.Rows(rowcnt).Item("qtyc")) = True, 0, dt.Rows(rowcnt).Item("qtyc")), IIf(IsDBNull(dt.Rows(rowcnt).Item("qtyp")) = True, 0, dt.Rows(rowcnt).Item("qtyp")), IIf(IsDBNull(dt.Rows(rowcnt).Item("rate")) = True, 0, dt.Rows(rowcnt).Item("rate")), IIf(IsDBNull(dt.Rows(rowcnt).Item("amount")) = True, 0, dt.Rows(rowcnt).Item("amount")), IIf(IsDBNull(dt.Rows(rowcnt).Item("discpct")) = True, 0, dt.Rows(rowcnt).Item("discpct")), IIf(IsDBNull(dt.Rows(rowcnt).Item("discamnt")) = True, 0, dt.Rows(rowcnt).Item("discamnt")), IIf(IsDBNull(dt.Rows(rowcnt).Item("staxpct")) = True, 0, dt.Rows(rowcnt).Item("staxpct")), IIf(IsDBNull(dt.Rows(rowcnt).Item("staxamnt")) = True, 0, dt.Rows(rowcnt).Item("staxamnt")), IIf(IsDBNull(dt.Rows(rowcnt).Item("netamnt")) = True, 0, dt.Rows(rowcnt).Item("netamnt")), IIf(IsDBNull(dt.Rows(rowcnt).Item("invdiscp")) = True, 0, dt.Rows(rowcnt).Item("invdiscp")), IIf(IsDBNull(dt.Rows(rowcnt).Item("invdisca")) = True, 0, dt.Rows(rowcnt).Item("invdisca")), IIf(IsDBNull(dt.Rows(rowcnt).Item("batchid")) = True, "", dt.Rows(rowcnt).Item("batchid"))}
                        DataGridView1.Rows.Add(row)
                    End If
                Next
                ' Called once, after every picked line has been added to the grid.
                RefrTotal()
            End If
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    ''' <summary>
    ''' When not in add mode (VariantType.Empty, 0), the voucher is relabelled **NEW**, given the
    ''' current date, and AddMode is set to VariantType.Null (1), which passes the AddMode &gt;= 1
    ''' checks. The fields are not cleared here, so the shown voucher becomes the base of a new one.
    ''' </summary>
    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        TabControl1.SelectedTab = TabPage1
        If AddMode = VariantType.Empty Then
            vochno.Text = "**NEW**"
            CurRec = VariantType.Empty
            vochdate.Value = Now()
            AddMode = VariantType.Null
        End If
        ActiForm()
    End Sub
    ''' <summary>
    ''' The raw branch text is passed here, while the queries use Val(brancode.Text).
    ''' </summary>
    Private Sub h_cartcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles h_cartcode.Click
        If AddMode >= 1 Then
            cartcode.Text = HelpShow("acctcode", Me.Name, cartcode.Text, "acctcode", brancode.Text, "")
            cartcode.Focus()
        End If
    End Sub

    Private Sub cartcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cartcode.KeyDown
        If AddMode >= 1 Then
            ' F2 opens the same account help list as the button beside the field.
            If (e.KeyCode = Keys.F2) Then
                cartcode.Text = HelpShow("acctcode", Me.Name, cartcode.Text, "acctcode", brancode.Text, "")
                cartcode.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The description is cleared first so a stale name never stays beside a changed code. The
    ''' lookup runs on every focus loss, but the error and refocus happen only in add mode; in view
    ''' mode an unknown code just leaves the description blank.
    ''' </summary>
    Private Sub cartcode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cartcode.LostFocus
        cartdesc.Text = ""
        If Len(Trim(cartcode.Text)) <> 0 Then
            Dim dt As DataTable
            mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & MySqlHelper.EscapeString(cartcode.Text) & "' "
            dt = getdata(dsnCompType, dsnCompStr, mQuery)
            If dt.Rows.Count >= 1 Then
                cartdesc.Text = IIf(IsDBNull(dt.Rows(0).Item("acctdesc")) = True, "", dt.Rows(0).Item("acctdesc"))
            ElseIf AddMode >= 1 Then
                MsgBox("Invalid Code, Please re-enter correct one!")
                cartcode.Focus()
            End If
        Else
            ' An empty code ends here with a blank description and no message.
            Exit Sub
        End If
    End Sub

End Class
