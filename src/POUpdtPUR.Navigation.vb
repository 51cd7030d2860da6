' Loads, steps through and edits voucher records on a form. The revert, find, previous and next
' buttons each settle on a voucher number, store it in vochno, reset AddMode and call InitReco to
' load the record. Previous and next query glmast (with the sYearTag suffix) for the nearest
' voucher number below or above the current one, within the same voucher type and branch. While
' AddMode is 1 or more, the account code fills the party name, address and phone from glaccts, and
' changes to cartamnt call RefrTotal. Rows can be added to or removed from the grid, and Resize
' keeps the tab control and grid fitted to their panels.
Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Default location code and description, copied into each row that BAdd1_Click adds to the
    ''' grid.
    ''' </summary>
    Private mlocacode_defa As String
    Private mlocadesc_defa As String

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel

    Private Sub cmdrev_Click(sender As System.Object, e As System.EventArgs) Handles cmdRev.Click
        ' Both flags are set to VariantType.Empty, which is 0, before InitReco runs, so the reload
        ' starts with no current record and AddMode below 1.
        CurRec = VariantType.Empty : AddMode = VariantType.Empty
        Call InitReco()
    End Sub

    Private Sub cmdFind_Click(sender As System.Object, e As System.EventArgs) Handles cmdFind.Click
        TabControl1.SelectedTab = TabPage1
        Dim mSelected As String = ""
        ' A blank result from HelpShow leaves the current record as it is, because Len(Trim(...))
        ' is then 0 and the If is false.
        mSelected = HelpShow("vochno", Me.Name, vochtype.Text, "vochno", Val(brancode.Text), "")
        If Len(Trim(mSelected)) Then
            vochno.Text = mSelected : AddMode = VariantType.Empty
            Call InitReco()
        End If
    End Sub

    Private Sub cmdPrev_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrev.Click
        TabControl1.SelectedTab = TabPage1
        Dim dtAny As DataTable
        Dim mFind As String = ""
        ' Taking max(vochno) among numbers below the current one gives the voucher just before it.
        ' Single quotes in the text are doubled so they stay inside the SQL string literal.
        mQuery = "select max(vochno) as vochno From glmast" & sYearTag & " Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and "
        mQuery = mQuery & "vochno<'" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
        ' A nonzero sReportLimitDays limits navigation to recent vouchers. For example, 30 keeps
        ' only vochdate on or after now minus 30 days, formatted with sDtQuery.
        If sReportLimitDays <> 0 Then
            Dim fildate As Date = Now.AddDays(-sReportLimitDays)
            mQuery = mQuery & "and vochdate>='" & Format(fildate, sDtQuery) & "' "
        End If
        dtAny = getdata(dsnCompType, dsnCompStr, mQuery)
        ' An aggregate without GROUP BY returns one row even when nothing matches, with vochno
        ' NULL. The IsDBNull check turns that into "", so the Len test below skips loading.
        If dtAny.Rows.Count = 0 Then
        Else
            mFind = IIf(IsDBNull(dtAny.Rows(0)("vochno")), "", dtAny.Rows(0)("vochno"))
        End If

        If Len(Trim(mFind)) Then
            vochno.Text = mFind : AddMode = VariantType.Empty
            Call InitReco()
        End If
    End Sub

    Private Sub cmdNext_Click(sender As System.Object, e As System.EventArgs) Handles cmdNext.Click
        TabControl1.SelectedTab = TabPage1
        Dim dtAny As DataTable
        Dim mFind As String = ""
        ' Mirrors cmdPrev_Click: min(vochno) among numbers above the current one gives the next
        ' voucher, with the same type, branch and date limits.
        mQuery = "select min(vochno) as vochno From glmast" & sYearTag & " Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and "
        mQuery = mQuery & "vochno>'" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
        If sReportLimitDays <> 0 Then
            Dim fildate As Date = Now.AddDays(-sReportLimitDays)
            mQuery = mQuery & "and vochdate>='" & Format(fildate, sDtQuery) & "' "
        End If
        dtAny = getdata(dsnCompType, dsnCompStr, mQuery)
        If dtAny.Rows.Count = 0 Then
        Else
            mFind = IIf(IsDBNull(dtAny.Rows(0)("vochno")), "", dtAny.Rows(0)("vochno"))
        End If

        If Len(Trim(mFind)) Then
            vochno.Text = mFind : AddMode = VariantType.Empty
            Call InitReco()
        End If
    End Sub

    Private Sub cartamnt_TextChanged(sender As System.Object, e As System.EventArgs) Handles cartamnt.TextChanged
        ' Totals are recomputed only while AddMode is 1 or more.
        If AddMode >= 1 Then Call RefrTotal()
    End Sub

    Private Sub h_corrcode_Click(sender As System.Object, e As System.EventArgs) Handles h_corrcode.Click
        If AddMode >= 1 Then
            corrcode.Text = HelpShow("acctcode", Me.Name, corrcode.Text, "acctcode", Val(brancode.Text), "")
            corrcode.Focus()
        End If
    End Sub

    Private Sub corrcode_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles corrcode.KeyDown
        If AddMode >= 1 Then
            ' F2 opens the same account lookup as the h_corrcode button.
            If e.KeyCode = Keys.F2 Then
                corrcode.Text = HelpShow("acctcode", Me.Name, corrcode.Text, "acctcode", Val(brancode.Text), "")
                corrcode.Focus()
            End If
        End If
    End Sub

    Private Sub corrcode_LostFocus(sender As System.Object, e As System.EventArgs) Handles corrcode.LostFocus
        If AddMode >= 1 Then
            ' The name, address and phone are cleared first so stale ones do not remain when the
            ' code is blank or not found.
            prtyname.Text = "" : address.Text = "" : telno.Text = "" : Dim dtAny As DataTable
            If Len(Trim(corrcode.Text)) Then
                mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & Replace(corrcode.Text, "'", "''") & "' "
                dtAny = getdata(dsnCompType, dsnCompStr, mQuery)
                If dtAny.Rows.Count >= 1 Then
                    prtyname.Text = IIf(IsDBNull(dtAny.Rows(0)("acctdesc")), "", dtAny.Rows(0)("acctdesc"))
                    address.Text = IIf(IsDBNull(dtAny.Rows(0)("address")), "", dtAny.Rows(0)("address"))
                    telno.Text = IIf(IsDBNull(dtAny.Rows(0)("telno")), "", dtAny.Rows(0)("telno"))
                Else
                    ' An unknown non-blank code shows a message and returns focus to corrcode,
                    ' leaving the three cleared fields blank.
                    If Len(Trim(corrcode.Text)) And (AddMode >= 1) Then
                        MsgBox("Invalid Code, Please re-enter correct one!")
                        corrcode.Focus()
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub POUpdtPUR_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        ' On Error Resume Next lets every sizing line run even if one of them fails. The tab
        ' control is kept 5 pixels and the grid 10 pixels smaller than their panels.
        On Error Resume Next
        TabControl1.Width = Panel2.Width - 5
        TabControl1.Height = Panel2.Height - 5
        TabControl1.Left = 0 : TabControl1.Top = 0

        DataGridView1.Width = Panel4.Width - 10
        DataGridView1.Height = Panel4.Height - 10
        DataGridView1.Top = 0
        DataGridView1.Left = 0
        On Error GoTo 0
    End Sub


    Private Sub BAdd1_Click(sender As System.Object, e As System.EventArgs) Handles BAdd1.Click
        On Error Resume Next
        With DataGridView1
            ' The first cell gets a serial number one past the current row count, so 3 rows give
            ' 4. The row at index Count - 1 then receives the default location.
            .Rows.Add(New Object() {DataGridView1.Rows.Count + 1})
            .Rows(Me.DataGridView1.Rows.Count - 1).Cells("locacode").Value = mlocacode_defa
            .Rows(Me.DataGridView1.Rows.Count - 1).Cells("locadesc").Value = mlocadesc_defa
        End With
        On Error GoTo 0
        DataGridView1.Focus()
    End Sub

    Private Sub BDel1_Click(sender As System.Object, e As System.EventArgs) Handles BDel1.Click
        On Error Resume Next
        ' The uncommitted new row is skipped. Errors, such as there being no current row, are
        ' ignored, and RefrTotal then recomputes the totals.
        If Not Me.DataGridView1.CurrentRow.IsNewRow Then Me.DataGridView1.Rows.Remove(Me.DataGridView1.CurrentRow)
        On Error GoTo 0
        Call RefrTotal()
    End Sub

End Class
