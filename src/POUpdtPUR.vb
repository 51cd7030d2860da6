' Shows one voucher from the glmast table, keyed by voucher type, number and branch, and lets the
' user add, edit or cancel it. On load the form takes its type, branch and permissions from shared
' settings and calls InitReco. InitReco checks whether the voucher on screen is saved, then
' RefrForm fills the fields, ActiForm sets which inputs work, and ButtRefr sets the toolbar. New
' and Edit switch AddMode into add/edit mode. Delete marks the voucher cancelled in ictran, then
' gltran, then glmast, and each step runs only if the one before it succeeded. All these methods
' share the AddMode and CurRec mode values and the mQuery buffer.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Math
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CurRec and AddMode hold VariantType members only as small numbers. Empty (0) is view mode
    ''' and Null (1) is add/edit mode, so the "AddMode &gt;= 1" tests depend on Null being 1.
    ''' CurRec above 0 means a saved document is on screen. misErrors counts the failures of the
    ''' last save or cancel.
    ''' </summary>
    Dim CurRec As VariantType
    Dim AddMode As VariantType
    Dim misErrors As Integer
    ''' <summary>
    ''' mQuery is scratch space for SQL text that every method overwrites before use. mErrMessage
    ''' keeps the text returned by the last exec_sql call, and the code treats blank text as
    ''' success.
    ''' </summary>
    Dim mQuery, mErrMessage As String
    ''' <summary>
    ''' Set once at load, so a new voucher takes the load day's date even if the form stays open
    ''' past midnight.
    ''' </summary>
    Dim mCurrDate As Date
    ''' <summary>
    ''' Copied from the shared permission settings at load and read only by ButtRefr, so a change to
    ''' those settings after load has no effect here.
    ''' </summary>
    Dim AlowAdd, AlowEdt, AlowDel, AlowPrnt As Boolean

    Friend WithEvents txtMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents tamount As System.Windows.Forms.TextBox
    Friend WithEvents tdiscamnt As System.Windows.Forms.TextBox
    Friend WithEvents BAdd1 As System.Windows.Forms.Button
    Friend WithEvents BDel1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Always read-only. RefrForm fills it from porno for PUR and IMP vouchers and from squoteno
    ''' for other types. While it has text in add/edit mode, the account code is locked.
    ''' </summary>
    Friend WithEvents porno As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its visibility doubles as the cancelled flag that ButtRefr reads to block edit, delete and
    ''' print.
    ''' </summary>
    Friend WithEvents isCancel As System.Windows.Forms.Label
    Friend WithEvents cmdNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdEdt As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdRev As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdPrev As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdSwBranch As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdExt As System.Windows.Forms.ToolStripButton
    Friend WithEvents nnetamnt As System.Windows.Forms.TextBox
    Friend WithEvents cartamnt As System.Windows.Forms.TextBox
    Friend WithEvents invdiscp As System.Windows.Forms.TextBox
    Friend WithEvents invdisca As System.Windows.Forms.TextBox
    Friend WithEvents pkngunit As System.Windows.Forms.TextBox
    Friend WithEvents txtwtpunit As System.Windows.Forms.Label
    Friend WithEvents wtpunit As System.Windows.Forms.TextBox
    Friend WithEvents txtpkngunit As System.Windows.Forms.Label
    Friend WithEvents txtpacksize As System.Windows.Forms.Label
    Friend WithEvents packsize As System.Windows.Forms.TextBox
    Friend WithEvents GridStock As System.Windows.Forms.DataGridView
    Friend WithEvents stockqty As System.Windows.Forms.TextBox
    Friend WithEvents txtstockqty As System.Windows.Forms.Label
    Friend WithEvents locacode As System.Windows.Forms.TextBox
    Friend WithEvents txtlocacode As System.Windows.Forms.Label
    Friend WithEvents itemcode As System.Windows.Forms.TextBox
    Friend WithEvents itemdesc As System.Windows.Forms.TextBox
    Friend WithEvents pickPONO As System.Windows.Forms.Button
    ''' <summary>
    ''' Its visibility is read by ButtRefr as a second lock on edit and delete, but RefrForm always
    ''' hides it.
    ''' </summary>
    Friend WithEvents ReturnsExist As System.Windows.Forms.Label
    Friend WithEvents prtyname As System.Windows.Forms.TextBox
    Friend WithEvents telno As System.Windows.Forms.TextBox
    Friend WithEvents address As System.Windows.Forms.TextBox
    Friend WithEvents h_corrcode As System.Windows.Forms.Button
    Friend WithEvents corrcode As System.Windows.Forms.TextBox
    Friend WithEvents refno As System.Windows.Forms.TextBox
    Friend WithEvents remarks As System.Windows.Forms.TextBox
    Friend WithEvents brancode As System.Windows.Forms.TextBox
    Friend WithEvents vochdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents vochtype As System.Windows.Forms.TextBox
    Friend WithEvents vochno As System.Windows.Forms.TextBox
    Friend WithEvents cmdCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents h_cartcode As System.Windows.Forms.Button
    Friend WithEvents cartcode As System.Windows.Forms.TextBox
    Friend WithEvents cartdesc As System.Windows.Forms.TextBox


    ''' <summary>
    ''' Fills the header fields for the current mode, then looks up account names and refreshes the
    ''' grid and totals. The voucher is read from glmast only in view mode with a saved record. In
    ''' edit mode on a saved record the whole first block is skipped, so the user's on-screen values
    ''' are kept.
    ''' </summary>
    Private Sub RefrForm()
        ' True in view mode, or when adding a new voucher (add/edit mode with CurRec Empty).
        If AddMode = VariantType.Empty Or (AddMode = VariantType.Null And CurRec = VariantType.Empty) Then
            isCancel.Visible = False
            '*** On New Mode - clear all bound Controls except Company Level Constants ....
            Me.txtMessage.Text = ""
            porno.Text = ""
            corrcode.Text = ""
            prtyname.Text = ""
            address.Text = ""
            telno.Text = ""
            tamount.Text = 0
            tamount.Text = 0
            tdiscamnt.Text = 0
            nnetamnt.Text = 0
            cartcode.Text = ""
            cartdesc.Text = ""
            cartamnt.Text = 0
            remarks.Text = ""
            invdiscp.Text = 0
            invdisca.Text = 0
            refno.Text = ""
            ' CurRec <= 0 covers both view mode with nothing saved and a new voucher. Only the
            ' second one gets the "**NEW**" marker and today's date.
            If CurRec <= 0 Then
                If AddMode = VariantType.Null Then
                    vochno.Text = "**NEW**"
                    ' The date is turned into text with the shared format and then converted back
                    ' to a Date when it is assigned.
                    vochdate.Value = Format(mCurrDate, sDTDefaultFMT)
                End If
            Else
                If Len(Trim(vochno.Text)) <> 0 Then
                    ' Single quotes in the type and number are doubled, so AB'C becomes AB''C. The
                    ' branch goes through Val, so non-numeric branch text becomes 0.
                    mQuery = "Select * from glmast" & sYearTag & " where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                    Dim TblMaster As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
                    If TblMaster.Rows.Count >= 1 Then
                        ' A null iscancel counts as not cancelled, and so does any value of 0 or
                        ' less. A value of 1 shows the cancelled label.
                        isCancel.Visible = If(IsDBNull(TblMaster.Rows(0).Item("iscancel")), False, IIf(TblMaster.Rows(0).Item("iscancel") <= 0, False, True))
                        vochno.Text = IIf(IsDBNull(TblMaster.Rows(0).Item("vochno")), "", TblMaster.Rows(0).Item("vochno"))
                        vochdate.Value = Format(TblMaster.Rows(0).Item("vochdate"), sDTDefaultFMT)
                        If vochtype.Text = "PUR" Or vochtype.Text = "IMP" Then
                            porno.Text = IIf(IsDBNull(TblMaster.Rows(0).Item("porno")), "", TblMaster.Rows(0).Item("porno"))
                        Else
                            porno.Text = IIf(IsDBNull(TblMaster.Rows(0).Item("squoteno")), "", TblMaster.Rows(0).Item("squoteno"))
                        End If
                        corrcode.Text = IIf(IsDBNull(TblMaster.Rows(0).Item("corrcode")), "", TblMaster.Rows(0).Item("corrcode"))
                        prtyname.Text = IIf(IsDBNull(TblMaster.Rows(0).Item("prtyname")), "", TblMaster.Rows(0).Item("prtyname"))
                        address.Text = IIf(IsDBNull(TblMaster.Rows(0).Item("address")), "", TblMaster.Rows(0).Item("address"))
                        telno.Text = IIf(IsDBNull(TblMaster.Rows(0).Item("telno")), "", TblMaster.Rows(0).Item("telno"))
                        If IsDBNull(TblMaster.Rows(0).Item("cartcode")) Then
                            cartcode.Text = ""
                        Else
                            cartcode.Text = TblMaster.Rows(0).Item("cartcode")
                        End If
                        If IsDBNull(TblMaster.Rows(0).Item("cartamnt")) Then
                            cartamnt.Text = 0
                        Else
                            cartamnt.Text = TblMaster.Rows(0).Item("cartamnt")
                        End If
                        If IsDBNull(TblMaster.Rows(0).Item("remarks")) Then
                            remarks.Text = ""
                        Else
                            remarks.Text = TblMaster.Rows(0).Item("remarks")
                        End If
                        ' When invdisca or invdiscp is null, the field keeps the 0 written by the
                        ' clearing step above.
                        If IsDBNull(TblMaster.Rows(0).Item("invdisca")) Then
                        Else
                            invdisca.Text = Val(TblMaster.Rows(0).Item("invdisca"))
                        End If
                        If IsDBNull(TblMaster.Rows(0).Item("invdiscp")) Then
                        Else
                            invdiscp.Text = Val(TblMaster.Rows(0).Item("invdiscp"))
                        End If

                        If IsDBNull(TblMaster.Rows(0).Item("refno")) Then
                            refno.Text = ""
                        Else
                            refno.Text = TblMaster.Rows(0).Item("refno")
                        End If

                    End If
                End If
            End If
        End If
        ' Runs in every mode. When the account is found, its name, address and phone replace the
        ' values just read from glmast. When it is not found, the glmast values stay.
        mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & Replace(corrcode.Text, "'", "''") & "' "
        Dim TblCorrs As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
        If TblCorrs.Rows.Count >= 1 Then
            prtyname.Text = IIf(IsDBNull(TblCorrs.Rows(0).Item("acctdesc")), "", TblCorrs.Rows(0).Item("acctdesc"))
            address.Text = IIf(IsDBNull(TblCorrs.Rows(0).Item("address")), "", TblCorrs.Rows(0).Item("address"))
            telno.Text = IIf(IsDBNull(TblCorrs.Rows(0).Item("telno")), "", TblCorrs.Rows(0).Item("telno"))
        End If
        ' The cartage account description is filled only when the code matches. Otherwise cartdesc
        ' keeps whatever it held, which is blank after the clearing step.
        mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & Replace(cartcode.Text, "'", "''") & "' "
        TblCorrs = getdata(dsnCompType, dsnCompStr, mQuery)
        If TblCorrs.Rows.Count >= 1 Then
            cartdesc.Text = IIf(IsDBNull(TblCorrs.Rows(0).Item("acctdesc")), "", TblCorrs.Rows(0).Item("acctdesc"))
        End If
        ReturnsExist.Visible = False

        ' Runs after the header fields are set, because both calls follow the voucher and branch
        ' now on screen.
        Call PopulateDataGridView()
        Call RefrTotal()
    End Sub
    ''' <summary>
    ''' Sets read-only, enabled and visible states from AddMode and CurRec, loads the current grid
    ''' row into the item panel, then refreshes the toolbar. Call it after RefrForm, because it
    ''' reads porno and the grid's current row.
    ''' </summary>
    Private Sub ActiForm()
        TabControl1.SelectedTab = TabPage1
        ' The date can change only in add/edit mode and only when the shared date-edit setting is
        ' 1 or more.
        vochdate.Enabled = (AddMode >= 1) And (sEdtdateAlow >= 1)
        porno.ReadOnly = True
        corrcode.ReadOnly = (AddMode < 1)
        h_corrcode.Enabled = (AddMode >= 1)
        refno.ReadOnly = (AddMode < 1)
        ' A voucher tied to an order number keeps its account fixed, so both the field and its
        ' lookup button are disabled.
        If (AddMode >= 1) And Len(Trim(porno.Text)) > 0 Then
            corrcode.ReadOnly = True
            h_corrcode.Enabled = False
        End If
        ' Picking an order number is allowed only for a voucher that has not been saved yet,
        ' because Edit leaves CurRec above 0.
        pickPONO.Enabled = (AddMode >= 1) And (CurRec <= 0)
        cartcode.ReadOnly = AddMode < 1
        h_cartcode.Enabled = AddMode >= 1
        cartamnt.ReadOnly = AddMode < 1
        ' The item entry panel, stock grid and packing fields are shown only in add/edit mode.
        txtlocacode.Visible = (AddMode >= 1)
        locacode.Visible = (AddMode >= 1)
        itemdesc.Visible = (AddMode >= 1)
        itemcode.Visible = (AddMode >= 1)
        GridStock.Visible = (AddMode >= 1)
        txtstockqty.Visible = (AddMode >= 1)
        stockqty.Visible = (AddMode >= 1)
        remarks.ReadOnly = (AddMode < 1)
        txtlocacode.Visible = (AddMode >= 1)
        locacode.Visible = (AddMode >= 1)
        itemdesc.Visible = (AddMode >= 1)
        itemcode.Visible = (AddMode >= 1)
        txtstockqty.Visible = (AddMode >= 1)
        stockqty.Visible = (AddMode >= 1)

        txtpacksize.Visible = (AddMode >= 1)
        txtwtpunit.Visible = (AddMode >= 1)
        pkngunit.Visible = (AddMode >= 1)
        packsize.Visible = (AddMode >= 1)

        txtlocacode.Visible = (AddMode >= 1)
        locacode.Visible = (AddMode >= 1)
        itemdesc.Visible = (AddMode >= 1)
        itemcode.Visible = (AddMode >= 1)
        GridStock.Visible = (AddMode >= 1)
        txtstockqty.Visible = (AddMode >= 1)
        stockqty.Visible = (AddMode >= 1)
        remarks.ReadOnly = (AddMode < 1)

        txtlocacode.Visible = (AddMode >= 1)
        locacode.Visible = (AddMode >= 1)
        itemdesc.Visible = (AddMode >= 1)
        itemcode.Visible = (AddMode >= 1)
        txtstockqty.Visible = (AddMode >= 1)
        stockqty.Visible = (AddMode >= 1)
        txtpkngunit.Visible = (AddMode >= 1)

        txtpacksize.Visible = (AddMode >= 1)
        txtwtpunit.Visible = (AddMode >= 1)

        pkngunit.Visible = (AddMode >= 1)
        packsize.Visible = (AddMode >= 1)
        wtpunit.Visible = (AddMode >= 1)

        txtpacksize.Visible = (AddMode >= 1)
        txtwtpunit.Visible = (AddMode >= 1)
        txtpkngunit.Visible = (AddMode >= 1)

        txtpacksize.Visible = (AddMode >= 1)
        txtwtpunit.Visible = (AddMode >= 1)
        txtpkngunit.Visible = (AddMode >= 1)
        packsize.Visible = (AddMode >= 1)
        wtpunit.Visible = (AddMode >= 1)
        pkngunit.Visible = (AddMode >= 1)
        DataGridView1.ReadOnly = (AddMode < 1)
        BAdd1.Enabled = (AddMode >= 1)
        BDel1.Enabled = (AddMode >= 1)
        invdisca.ReadOnly = (AddMode < 1)
        invdiscp.ReadOnly = (AddMode < 1)
        ' If the grid has no current row, or a cell holds a null, each failing line is skipped and
        ' the item fields keep their earlier text. ShowStock is still called.
        On Error Resume Next
        If Not AddMode < 1 Then
            locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
            itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
            itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
            Call ShowStock()
        End If
        ' Normal error handling comes back before ButtRefr, so errors from there on are raised as
        ' usual.
        On Error GoTo 0
        Call ButtRefr()
        ' In view mode nothing gets focus. In add/edit mode the date gets focus only if it is
        ' editable.
        If AddMode = VariantType.Empty Then Exit Sub
        If vochdate.Enabled Then vochdate.Focus()
    End Sub
    ''' <summary>
    ''' Turns every toolbar button off except Exit, then turns buttons back on by mode. In add/edit
    ''' mode only Save and Revert come on. For example, with a saved voucher (CurRec 1) whose
    ''' cancelled label is showing, view mode enables New, Copy, Prev, Next and branch switch, but
    ''' not Edit, Delete or Print.
    ''' </summary>
    Private Sub ButtRefr()
        cmdNew.Enabled = False
        cmdEdt.Enabled = False
        cmdDel.Enabled = False
        cmdSav.Enabled = False
        cmdRev.Enabled = False
        cmdExt.Enabled = True
        cmdPrint.Enabled = False
        cmdPrev.Enabled = False
        cmdNext.Enabled = False
        cmdCopy.Enabled = False
        cmdSwBranch.Enabled = False
        If AddMode = VariantType.Empty Then
            cmdSwBranch.Enabled = True
            cmdNew.Enabled = AlowAdd
            ' Edit and Delete need the permission, a saved voucher, and neither the cancelled
            ' label nor the returns label showing.
            cmdEdt.Enabled = (AlowEdt And (CurRec > 0) And (Not isCancel.Visible)) And (Not ReturnsExist.Visible)
            cmdDel.Enabled = (AlowDel And (CurRec > 0) And (Not isCancel.Visible)) And (Not ReturnsExist.Visible)
            ' Copy needs only a saved voucher, so it works even on a cancelled one.
            cmdCopy.Enabled = (CurRec > 0)
            cmdPrint.Enabled = AlowPrnt And ((CurRec > 0) And (Not isCancel.Visible))
            cmdSav.Enabled = False
            cmdRev.Enabled = False
            cmdExt.Enabled = True
            cmdPrev.Enabled = True
            cmdNext.Enabled = True
        Else
            cmdSav.Enabled = True
            cmdRev.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Works only from view mode. CurRec is set to Empty before InitReco, so RefrForm clears the
    ''' fields and shows "**NEW**". A second click while adding only switches the tab.
    ''' </summary>
    Private Sub cmdNew_Click(sender As Object, e As EventArgs) Handles cmdNew.Click
        TabControl1.SelectedTab = TabPage1
        If AddMode = VariantType.Empty Then
            AddMode = VariantType.Null
            CurRec = VariantType.Empty
            Call InitReco()
        End If
    End Sub

    ''' <summary>
    ''' Unlike New, this does not call InitReco. The fields and CurRec stay as they are, so a saved
    ''' voucher stays loaded and the order-number pick stays disabled.
    ''' </summary>
    Private Sub cmdEdt_Click(sender As Object, e As EventArgs) Handles cmdEdt.Click
        TabControl1.SelectedTab = TabPage1
        If AddMode = VariantType.Empty Then
            AddMode = VariantType.Null
        End If
        Call ActiForm()
    End Sub

    ''' <summary>
    ''' Cancels rather than deletes: it sets iscancel on the item lines, ledger lines and header. It
    ''' works only in view mode, and it refuses to run after a failed attempt on the same voucher
    ''' until InitReco resets the counter.
    ''' </summary>
    Private Sub cmdDel_Click(sender As Object, e As EventArgs) Handles cmdDel.Click
        TabControl1.SelectedTab = TabPage1
        Dim ansMsg As Object
        If AddMode = VariantType.Empty Then
            If misErrors > 0 Then Exit Sub
            ansMsg = MsgBox("Are You Sure, Cancel this document ?", MsgBoxStyle.YesNo, "Question")
            If ansMsg = MsgBoxResult.Yes Then
                misErrors = 0
                mErrMessage = ""
                mQuery = "Update ictran" & sYearTag & " set "
                mQuery = mQuery & "iscancel=1 "
                mQuery = mQuery & "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                ' Each later update runs only when the one before it returned blank text, so the
                ' first failure stops the chain. The first update is made to ictran, the second to
                ' gltran and the last to glmast.
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                If Len(Trim(mErrMessage)) <= 0 Then
                    mQuery = "Update gltran" & sYearTag & " set "
                    mQuery = mQuery & "iscancel=1 "
                    mQuery = mQuery & "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If
                If Len(Trim(mErrMessage)) <= 0 Then
                    mQuery = "Update glmast" & sYearTag & " set "
                    mQuery = mQuery & "iscancel=1,"
                    mQuery = mQuery & "cancuser='" & Replace(sUserId, "'", "''") & "',"
                    ' The header records who cancelled it and when, with the time formatted like
                    ' 2024/01/31 14:05 in 24-hour form.
                    mQuery = mQuery & "cancdttm='" & Format(Now, "yyyy/MM/dd HH:mm") & "' "
                    mQuery = mQuery & "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If
                ' On failure the counter goes up, the message appears in the status bar and a
                ' message box, and the form stays on the voucher.
                If Len(Trim(mErrMessage)) > 0 Then
                    misErrors = misErrors + 1
                    Me.txtMessage.Text = mErrMessage
                    MsgBox("Cancellation Failed ...... " & Trim(mErrMessage))
                    Exit Sub
                Else
                    ' The ledger lines are removed only once every update has succeeded. On success
                    ' the number is cleared and the form returns to view mode with no current record.
                    Call RemoveGLLink(brancode.Text, vochtype.Text, vochno.Text)
                    MsgBox("Document Cancelled Seccessfully!")
                    ' The number is cleared before InitReco, so InitReco's glmast lookup searches
                    ' for a blank voucher number.
                    vochno.Text = ""
                    AddMode = VariantType.Empty
                    CurRec = VariantType.Empty
                    Call InitReco()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs once when the form opens. The branch description on the switch button is trimmed, and
    ''' it is blank when the branch lookup returns no row. Appending "" turns a null description
    ''' into an empty string.
    ''' </summary>
    Private Sub POUpdtPUR_Load(sender As Object, e As EventArgs) Handles Me.Load
        vochtype.Text = sVochType
        brancode.Text = sBrancode
        Dim dt As DataTable = GetADBranches(brancode.Text)
        cmdSwBranch.Text = sBrancode & " - " & IIf(dt.Rows.Count > 0, Trim(dt.Rows(0).Item("brandesc") & ""), "")
        AlowAdd = sAlowAdd
        AlowEdt = sAlowEdt
        AlowDel = sAlowDel
        AlowPrnt = sAlowPrnt
        mCurrDate = Today
        Call InitReco()
    End Sub

    ''' <summary>
    ''' Brings the form back to a consistent state for the voucher number on screen. It is called at
    ''' load, on New and after a successful cancel.
    ''' </summary>
    Private Sub InitReco()
        ' A refused save counts only for the document it was made on.
        misErrors = 0
        ' In view mode CurRec follows whether the document on screen is saved.
        If AddMode = VariantType.Empty Then
            ' Unlike the other queries here, this one passes type, number and branch as
            ' parameters. Non-numeric branch text still becomes 0 through Val.
            mQuery = "select 1 from glmast" & sYearTag & " where vochtype=@p0 and vochno=@p1 and brancode=@p2"
            ' When a row is found, CurRec becomes Null, which is 1 and so counts as saved. For
            ' example, a found voucher gives CurRec 1, which lets ButtRefr enable Edit and Copy.
            CurRec = IIf(getdata(dsnCompType, dsnCompStr, mQuery, vochtype.Text, vochno.Text, CInt(Val(brancode.Text))).Rows.Count > 0, VariantType.Null, VariantType.Empty)
        End If
        Call RefrForm()
        Call ActiForm()
    End Sub
End Class
