Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Saves the voucher on screen in stages: it checks the fields, writes or refreshes the glmast
	''' header row, replaces the ictran lines and then calls GenrGLLink. Each database stage runs
	''' only while mErrMessage is empty, and any stage that fails shows its message and exits,
	''' leaving the earlier stages already written.
	''' </summary>
	Private Sub cmdsav_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSav.Click
		Dim TblCorrs As System.Data.DataTable

        ' Party name, address and phone are reloaded from the account before validation, so the
        ' header saves the account's current details rather than whatever was typed. If the code
        ' is not found, the fields keep their on-screen values.
        mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & Replace(corrcode.Text, "'", "''") & "' "
        TblCorrs = getdata(dsnCompType, dsnCompStr, mQuery)
        If TblCorrs.Rows.Count >= 1 Then
            prtyname.Text = IIf(IsDBNull(TblCorrs.Rows(0).Item("acctdesc")) = True, "", TblCorrs.Rows(0).Item("acctdesc"))
            address.Text = IIf(IsDBNull(TblCorrs.Rows(0).Item("address")) = True, "", TblCorrs.Rows(0).Item("address"))
            telno.Text = IIf(IsDBNull(TblCorrs.Rows(0).Item("telno")) = True, "", TblCorrs.Rows(0).Item("telno"))
        End If


        ' Totals are refreshed first so that the zero-amount check below reads tamount as it
        ' stands after the latest grid edits.
        RefrTotal()
        misErrors = 0
        ' Each check runs only while no earlier check has failed, so at most one warning is shown
        ' per attempt, in this order: date, amount, lines, party code, cartage code.
        If misErrors <= 0 And IsDBNull(vochdate.Value) Then
            MsgBox("Date not properly entered!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Val(tamount.Text) = 0 Then
            MsgBox("Amount not exist, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If

        If misErrors <= 0 And DataGridView1.Rows.Count <= 0 Then
            MsgBox("No Child Transactions exist, save will not process further", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If


        If misErrors <= 0 And Len(Trim(corrcode.Text)) <= 0 Then
            MsgBox("Invalid Party Code, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        ' A cartage code is required only when a cartage amount is entered. A blank code with an
        ' amount of 0 passes.
        If misErrors <= 0 And (Len(Trim(cartcode.Text)) <= 0 And Val(cartamnt.Text) <> 0) Then
            MsgBox("Invalid Cartage Code, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If

        If misErrors > 0 Then
            vochdate.Focus()
            Exit Sub
        End If



        If misErrors > 0 Then
            vochdate.Focus()
            Exit Sub
        End If

		txtMessage.Text = ""
		misErrors = 0
		mErrMessage = ""

        ' A false result from ChckPerd stops the save before anything is written. The error count
        ' and message are reset on both sides of this check.
        If ChckPerd(vochdate.Value) = False Then
            MsgBox("Invalid Date", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors > 0 Then
            Exit Sub
        End If

        txtMessage.Text = ""
        misErrors = 0
        mErrMessage = ""

        ' A blank or "**NEW**" number gets its real number from ChckGLVno before any row is
        ' written. Every later statement then keys on this same branch, type and number.
        If Len(Trim(vochno.Text)) <= 0 Or vochno.Text = "**NEW**" Then
            vochno.Text = ChckGLVno(vochdate.Value, vochtype.Text, brancode.Text)
        End If
        ' The criteria are passed without "where" to check_tranexist. When the header already
        ' exists, the insert is skipped and the update below overwrites it.
        mQuery = "brancode=" & Val(brancode.Text) & " and  vochtype='" & Replace(Trim(vochtype.Text), "'", "''") & "' "
        mQuery = mQuery & "and vochno='" & Replace(Trim(vochno.Text), "'", "''") & "' "
		If check_tranexist(dsnCompType, dsnCompStr, "glmast" & sYearTag, mQuery) = True Then
		Else
			'Insert New Info
			mQuery = "Insert Into glmast" & sYearTag & "(brancode,vochtype,vochno,"
			mQuery = mQuery & "iscancel,cancuser,cancdttm,entruser,entrdttm) "
			mQuery = mQuery & "Values(" & Val(brancode.Text) & ",'" & Replace(vochtype.Text, "'", "''") & "',"
			mQuery = mQuery & "'" & Replace(Trim(vochno.Text), "'", "''") & "',"

			' The new header starts with only its key, an uncancelled flag, blank cancellation
			' fields and the entering user and time. Every other column is filled by the update
			' that follows.
			mQuery = mQuery & "0,'','','" & sUserId & "','" & Format(Now(), "yyyyMMdd HH:mm") & "'"
			mQuery = mQuery & ")"
			mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
			If Len(Trim(mErrMessage)) <= 0 Then
				' CurRec becomes VariantType.Null (1) only after a fresh header is inserted. Edits
				' of an existing voucher leave it unchanged here.
				CurRec = VariantType.Null
			Else
				MsgBox(mQuery & " - " & mErrMessage)
				Exit Sub
			End If
		End If

		If Len(Trim(mErrMessage)) <= 0 Then
			mQuery = "Update glmast" & sYearTag & " Set "
			' The date goes in as yyyy/MM/dd text, for example 2 March becomes the pattern
			' yyyy/03/02.
			mQuery = mQuery & "vochdate='" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
			mQuery = mQuery & "squoteno='',"
            ' Free-text fields have single quotes removed, so "O'Neil" is saved as "ONeil". Code
            ' fields have quotes doubled instead, so they keep their exact value.
            mQuery = mQuery & "porno='" & Trim(Replace(porno.Text, "'", "")) & "',"
            mQuery = mQuery & "corrcode='" & Replace(corrcode.Text, "'", "''") & "',"
            mQuery = mQuery & "corrdesc='" & Trim(Replace(prtyname.Text, "'", "")) & "',"
            mQuery = mQuery & "prtyname='" & Trim(Replace(prtyname.Text, "'", "")) & "',"
            mQuery = mQuery & "address='" & Trim(Replace(address.Text, "'", "")) & "',"
            mQuery = mQuery & "telno='" & Trim(Replace(telno.Text, "'", "")) & "',"
            mQuery = mQuery & "cartcode='" & Replace(cartcode.Text, "'", "''") & "',"
            ' Val turns a blank or non-numeric box into 0, so these numeric columns never receive
            ' empty SQL.
            mQuery = mQuery & "cartamnt=" & Val(cartamnt.Text) & ","
            mQuery = mQuery & "invdisca=" & Val(invdisca.Text) & ","
            mQuery = mQuery & "invdiscp=" & Val(invdiscp.Text) & ","
            mQuery = mQuery & "remarks='" & Trim(Replace(remarks.Text, "'", "")) & "',"
			mQuery = mQuery & "vochseqno=21,"
            ' salesamnt takes the net total shown in nnetamnt, as computed by RefrTotal above.
            mQuery = mQuery & "salesamnt=" & Val(nnetamnt.Text) & ","
            mQuery = mQuery & "iscancel=0,cancuser='',cancdttm='',"
            mQuery = mQuery & "updtuser='" & sUserId & "',"
            mQuery = mQuery & "updtdttm='" & Format(Now(), "yyyy/MM/dd HH:mm") & "' "

            ' The update matches the same branch, type and number that were checked or inserted
            ' above.
            mQuery = mQuery & "where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and "
            mQuery = mQuery & "brancode=" & Val(brancode.Text) & " "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If

        If Len(Trim(mErrMessage)) <= 0 Then
            ' Old lines are first only flagged iscancel=1, and they are deleted after the new
            ' lines are inserted. If the insert fails, the method exits with the old lines still
            ' present but flagged.
            mQuery = "update ictran" & sYearTag & " set iscancel=1 "
            mQuery = mQuery & "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and "
            mQuery = mQuery & "vochno='" & Replace(vochno.Text, "'", "''") & "' and "
            mQuery = mQuery & "brancode=" & Val(brancode.Text) & " "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If

		Dim tix As Integer
		Dim sqlstrinsert, tbatchid As String
		sqlstrinsert = ""
        tbatchid = ""
        If Len(Trim(mErrMessage)) <= 0 Then
            mtranno = 0
            ' All line inserts are collected into one semicolon-separated batch in sqlstrinsert
            ' and run together after the loop.
            For tix = 0 To DataGridView1.Rows.Count - 1
                ' Grid rows whose item code cell holds DBNull produce no insert.
                If IsDBNull(DataGridView1.Rows(tix).Cells("itemcode").Value) Then
                    Continue For
                End If

                ' The saved tranno is the grid's tranno plus one, through the increment further
                ' down. A grid line numbered 3 is stored as 4, but its generated batch id still
                ' ends in 3.
                mtranno = Val(DataGridView1.Rows(tix).Cells("tranno").Value)
                tbatchid = ""
                ' Batch ids are generated only for PUR vouchers whose batch cell is empty. Other
                ' types save whatever the batch cell holds, which is "" unless the vochtype is
                ' PUR.
                If vochtype.Text = "PUR" Then

                    If IsDBNull(DataGridView1.Rows(tix).Cells("batchid").Value) = True Then
                        tbatchid = ""
                    Else
                        tbatchid = Trim(DataGridView1.Rows(tix).Cells("batchid").Value)
                    End If
                    If Len(Trim(tbatchid)) <= 0 Then

                        tbatchid = ""
                        If IsDBNull(DataGridView1.Rows(tix).Cells("itemcode").Value) Then
                            tbatchid = tbatchid & "_"
                        Else
                            tbatchid = tbatchid & Trim(DataGridView1.Rows(tix).Cells("itemcode").Value) & "_"
                        End If
                        tbatchid = tbatchid & Trim(brancode.Text) & "_"
                        If IsDBNull(DataGridView1.Rows(tix).Cells("locacode").Value) Then
                            tbatchid = tbatchid & "_"
                        Else
                            tbatchid = tbatchid & Trim(DataGridView1.Rows(tix).Cells("locacode").Value) & "_"
                        End If
                        tbatchid = tbatchid & Format(Now(), "yyyyMMddhhmmss") & "_" & Trim(vochtype.Text) & Trim(vochno.Text) & "_" & Trim(Str(mtranno))
                    End If
                End If


                mtranno = mtranno + 1
                ' The values below are appended strictly in this column order, so any added column
                ' needs its value at the same position.
                sqlstrinsert = sqlstrinsert & "Insert Into ictran" & sYearTag & "(brancode,vochtype,vochno,tranno,"
                sqlstrinsert = sqlstrinsert & "vochdate,locacode,itemcode,itemdesc,batchid,pkngunit,"
                sqlstrinsert = sqlstrinsert & "qty,qtyc,qtyp,freeqty,qtydsp,rate,curramnt,exrate,amount,"
                sqlstrinsert = sqlstrinsert & "discpct,discamnt,staxpct,staxamnt,othramnt,netamnt,amtbcomm2,"
                sqlstrinsert = sqlstrinsert & "invdiscp,invdisca,commpct,commamnt,commamnt2,"
                sqlstrinsert = sqlstrinsert & "stcktran,calccost,costqty,costrate,costamnt,"
                sqlstrinsert = sqlstrinsert & "drcrtype,drcrsign,drqty,dramount,crqty,cramount,"
                sqlstrinsert = sqlstrinsert & "trantype,iscancel) "
                sqlstrinsert = sqlstrinsert & "Values(" & Val(brancode.Text) & ",'" & Replace(vochtype.Text, "'", "''") & "',"
                sqlstrinsert = sqlstrinsert & "'" & Replace(vochno.Text, "'", "''") & "',"

                sqlstrinsert = sqlstrinsert & mtranno & ","
                sqlstrinsert = sqlstrinsert & "'" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
                ' A DBNull location is saved as location 1.
                If IsDBNull(DataGridView1.Rows(tix).Cells("locacode").Value) Then
                    sqlstrinsert = sqlstrinsert & "1,"
                Else
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("locacode").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(tix).Cells("itemcode").Value) Then
                    sqlstrinsert = sqlstrinsert & "'',"
                Else
                    sqlstrinsert = sqlstrinsert & "'" & Replace(Trim(DataGridView1.Rows(tix).Cells("itemcode").Value), "'", "''") & "',"
                End If
                If IsDBNull(DataGridView1.Rows(tix).Cells("itemdesc").Value) Then
                    sqlstrinsert = sqlstrinsert & "'',"
                Else
                    sqlstrinsert = sqlstrinsert & "'" & Replace(Trim(DataGridView1.Rows(tix).Cells("itemdesc").Value), "'", "''") & "',"
                End If
                sqlstrinsert = sqlstrinsert & "'" & Replace(tbatchid, "'", "''") & "',"
                If IsDBNull(DataGridView1.Rows(tix).Cells("pkngunit").Value) Then
                    sqlstrinsert = sqlstrinsert & "'',"
                Else
                    sqlstrinsert = sqlstrinsert & "'" & Replace(Trim(DataGridView1.Rows(tix).Cells("pkngunit").Value), "'", "''") & "',"
                End If
                If IsDBNull(DataGridView1.Rows(tix).Cells("qty").Value) Then
                    sqlstrinsert = sqlstrinsert & "0,"
                Else
                    ' The quantity is stored as its absolute value, so -4 becomes 4. The debit or
                    ' credit side is set separately by the voucher type.
                    sqlstrinsert = sqlstrinsert & "" & Math.Abs(Val(DataGridView1.Rows(tix).Cells("qty").Value)) & ","
                End If

                If IsDBNull(DataGridView1.Rows(tix).Cells("qtyc").Value) Then
                    sqlstrinsert = sqlstrinsert & "0,"
                Else
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("qtyc").Value) & ","

                End If
                If IsDBNull(DataGridView1.Rows(tix).Cells("qtyp").Value) Then
                    sqlstrinsert = sqlstrinsert & "0,"
                Else
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("qtyp").Value) & ","
                End If
                ' These two zeros fill freeqty and qtydsp.
                sqlstrinsert = sqlstrinsert & "0,0,"
                If IsDBNull(DataGridView1.Rows(tix).Cells("rate").Value) Then
                    sqlstrinsert = sqlstrinsert & "0,"
                Else
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("rate").Value) & ","
                End If
                ' These two zeros fill curramnt and exrate.
                sqlstrinsert = sqlstrinsert & "0,"
                sqlstrinsert = sqlstrinsert & "0,"

                If IsDBNull(DataGridView1.Rows(tix).Cells("amount").Value) Then
                    sqlstrinsert = sqlstrinsert & "0,"
                Else
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("amount").Value) & ","

                End If
                If IsDBNull(DataGridView1.Rows(tix).Cells("discpct").Value) Then
                    sqlstrinsert = sqlstrinsert & "0,"
                Else
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("discpct").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(tix).Cells("discamnt").Value) Then
                    sqlstrinsert = sqlstrinsert & "0,"
                Else
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("discamnt").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(tix).Cells("staxpct").Value) Then
                    sqlstrinsert = sqlstrinsert & "0,"
                Else
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("staxpct").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(tix).Cells("staxamnt").Value) Then
                    sqlstrinsert = sqlstrinsert & "0,"
                Else
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("staxamnt").Value) & ","
                End If
                ' This zero is othramnt. The two netamnt values that follow fill netamnt and
                ' amtbcomm2.
                sqlstrinsert = sqlstrinsert & "0,"
                If IsDBNull(DataGridView1.Rows(tix).Cells("netamnt").Value) Then
                    sqlstrinsert = sqlstrinsert & "0,"
                Else
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("netamnt").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(tix).Cells("netamnt").Value) Then
                    sqlstrinsert = sqlstrinsert & "0,"
                Else
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("netamnt").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(tix).Cells("invdiscp").Value) Then
                    sqlstrinsert = sqlstrinsert & "0,"
                Else
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("invdiscp").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(tix).Cells("invdisca").Value) Then
                    sqlstrinsert = sqlstrinsert & "0,"
                Else
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("invdisca").Value) & ","
                End If
                ' These three zeros fill commpct, commamnt and commamnt2, and the next two 1s set
                ' stcktran and calccost.
                sqlstrinsert = sqlstrinsert & "0,"
                sqlstrinsert = sqlstrinsert & "0,"
                sqlstrinsert = sqlstrinsert & "0,"
                sqlstrinsert = sqlstrinsert & "1,"
                sqlstrinsert = sqlstrinsert & "1,"
                ' The cost quantity is the absolute quantity, and the cost amount is the grid net
                ' amount.
                sqlstrinsert = sqlstrinsert & "" & Math.Abs(Val(DataGridView1.Rows(tix).Cells("qty").Value)) & ","
                ' The cost rate is the calcDiv result rounded to 4 decimals, for example 33.333333
                ' is stored as 33.3333.
                sqlstrinsert = sqlstrinsert & "" & Math.Round(calcDiv(Val(DataGridView1.Rows(tix).Cells("netamnt").Value), Math.Abs(Val(DataGridView1.Rows(tix).Cells("qty").Value))), 4) & ","
                sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("netamnt").Value) & ","
                ' PUR and IMP lines post on the debit side with sign 1, filling drqty and
                ' dramount. Every other type posts on the credit side with sign -1, filling crqty
                ' and cramount, and the unused pair is 0.
                If vochtype.Text = "PUR" Or vochtype.Text = "IMP" Then
                    sqlstrinsert = sqlstrinsert & "'D',1,"
                    sqlstrinsert = sqlstrinsert & "" & Math.Abs(Val(DataGridView1.Rows(tix).Cells("qty").Value)) & ","
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("netamnt").Value) & ","
                    sqlstrinsert = sqlstrinsert & "0,"
                    sqlstrinsert = sqlstrinsert & "0,"

                Else
                    sqlstrinsert = sqlstrinsert & "'C',-1,"
                    sqlstrinsert = sqlstrinsert & "0,"
                    sqlstrinsert = sqlstrinsert & "0,"
                    sqlstrinsert = sqlstrinsert & "" & Math.Abs(Val(DataGridView1.Rows(tix).Cells("qty").Value)) & ","
                    sqlstrinsert = sqlstrinsert & "" & Val(DataGridView1.Rows(tix).Cells("netamnt").Value) & ","

                End If


                ' Every line is saved with trantype 'ITEMS' and is not cancelled.
                sqlstrinsert = sqlstrinsert & "'ITEMS',0"
                sqlstrinsert = sqlstrinsert & ");"

            Next
        End If

        ' When no grid row produced an insert, the batch is skipped. The old lines are still
        ' deleted below, so the voucher ends with no lines.
        If Len(Trim(mErrMessage)) <= 0 And Len(Trim(sqlstrinsert)) > 0 Then
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, sqlstrinsert)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If

        If Len(Trim(mErrMessage)) <= 0 Then
            ' Only the rows flagged before the insert are removed. The new lines have iscancel=0
            ' and stay.
            mQuery = "Delete From ictran" & sYearTag & " "
            mQuery = mQuery & "Where iscancel=1 and vochtype='" & Replace(vochtype.Text, "'", "''") & "' and "
            mQuery = mQuery & "vochno='" & Replace(vochno.Text, "'", "''") & "' and "
            mQuery = mQuery & "brancode=" & Val(brancode.Text) & " "

            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If

        If Len(Trim(mErrMessage)) <= 0 Then
            ' After the insert, netamnt and amtbcomm2 are recomputed for all the voucher's lines
            ' as amount minus discount plus tax, with null parts counted as 0. For example, amount
            ' 100, discount 10 and tax 17 give 107. The cost and debit or credit amounts keep the
            ' grid's net value.
            mQuery = "update ictran" & sYearTag & " set commamnt2=0,amtbcomm2=(amount-isnull(discamnt,0))+isnull(staxamnt,0),netamnt=(amount-isnull(discamnt,0))+isnull(staxamnt,0) Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If

        ' The ledger link is built only after the header and lines are final, using the same
        ' branch, type and number.
        GenrGLLink(brancode.Text, vochtype.Text, vochno.Text)

        ' mErrMessage here holds the result of the last exec_sql. On success, the voucher date is
        ' kept in mCurrDate, edit mode ends, and the form is refreshed and reactivated.
        If Len(Trim(mErrMessage)) > 0 Then
            misErrors = misErrors + 1
            txtMessage.Text = mErrMessage
            MsgBox("Saving Failed ...... " & Trim(mErrMessage))
        Else


            mCurrDate = vochdate.Value
            AddMode = VariantType.Empty
            CurRec = VariantType.Null
            RefrForm()
            ActiForm()
        End If

    End Sub

End Class
