Imports System.Configuration
Imports Npgsql

''' <summary>
''' The program's start, the settings it reads from App.config, and the data, lookup and ledger
''' helpers that the purchase form calls.
''' </summary>
Public Module modMain

    Public dsnCompType As String
    Public dsnCompStr As String
    Public sYearTag As String = ""
    Public sUserId As String
    Public scompnameprint As String
    Public sDTDefaultFMT As String
    Public sDtQuery As String
    Public sEdtdateAlow As Integer
    Public sReportLimitDays As Integer
    Public sQtyAlow, sQtyCAlow, sQtyPAlow, sStaxAlow As Integer
    Public Inv_Itembase As String
    Public sBrancode As Integer
    Public sAlowAdd, sAlowEdt, sAlowDel, sAlowPrnt As Boolean
    Public sVochType As String
    Public sYearBegin, sYearEnd As Date
    Public sPurchaseAcct, sInputTaxAcct As String
    ' ADPickDate sets these when the user confirms a date.
    Public SelectPickDate As Boolean
    Public sPickDate As Date

    Public Sub Main(ByVal args() As String)
        LoadSettings(args)
        Application.EnableVisualStyles()
        Application.Run(New POUpdtPUR)
    End Sub

    ''' <summary>Reads App.config; the first argument, if any, is the document type.</summary>
    Public Sub LoadSettings(ByVal args() As String)
        Dim s As Specialized.NameValueCollection = ConfigurationManager.AppSettings
        dsnCompType = s("CompType")
        dsnCompStr = ConfigurationManager.ConnectionStrings("Company").ConnectionString
        sYearTag = s("YearTag")
        sUserId = s("UserId")
        scompnameprint = s("CompanyName")
        sDTDefaultFMT = s("DateFormat")
        sDtQuery = s("DateQueryFormat")
        sEdtdateAlow = Val(s("EditDateAllow"))
        sReportLimitDays = Val(s("ReportLimitDays"))
        sQtyAlow = Val(s("QtyAllow"))
        sQtyCAlow = Val(s("BoxAllow"))
        sQtyPAlow = Val(s("PcsAllow"))
        sStaxAlow = Val(s("SalesTaxAllow"))
        Inv_Itembase = UCase(s("ItemBase"))
        sBrancode = Val(s("Branch"))
        sAlowAdd = Val(s("AllowAdd")) >= 1
        sAlowEdt = Val(s("AllowEdit")) >= 1
        sAlowDel = Val(s("AllowDelete")) >= 1
        sAlowPrnt = Val(s("AllowPrint")) >= 1
        sYearBegin = CDate(s("YearBegin"))
        sYearEnd = CDate(s("YearEnd"))
        sPurchaseAcct = s("PurchaseAccount")
        sInputTaxAcct = s("InputTaxAccount")
        sVochType = If(args.Length > 0, UCase(Trim(args(0))), "PUR")
    End Sub

    Private Function NewCommand(ByVal compType As String, ByVal connStr As String, ByVal sql As String, ByVal args() As Object) As NpgsqlCommand
        If UCase(compType) <> "PGSQL" Then Throw New NotSupportedException("Database type " & compType & " is not supported.")
        Dim cn As New NpgsqlConnection(connStr)
        Dim cmd As New NpgsqlCommand(sql, cn)
        ' New SQL names its values @p0, @p1, ... in the order they are passed.
        For i As Integer = 0 To args.Length - 1
            cmd.Parameters.AddWithValue("p" & i, If(args(i), DBNull.Value))
        Next
        cn.Open()
        Return cmd
    End Function

    ''' <summary>The rows that sql returns; an empty table, after a message, when it fails.</summary>
    Public Function getdata(ByVal compType As String, ByVal connStr As String, ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
        Dim dt As New DataTable
        Try
            Using cmd As NpgsqlCommand = NewCommand(compType, connStr, sql, args), cn As NpgsqlConnection = cmd.Connection
                Call New NpgsqlDataAdapter(cmd).Fill(dt)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
        Return dt
    End Function

    ''' <summary>Runs sql, which may hold several statements separated by ";": "" on success, else the server's error.</summary>
    Public Function exec_sql(ByVal compType As String, ByVal connStr As String, ByVal sql As String, ByVal ParamArray args() As Object) As String
        Try
            Using cmd As NpgsqlCommand = NewCommand(compType, connStr, sql, args), cn As NpgsqlConnection = cmd.Connection
                cmd.ExecuteNonQuery()
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Public Function check_tranexist(ByVal compType As String, ByVal connStr As String, ByVal table As String, ByVal where As String) As Boolean
        Return getdata(compType, connStr, "select 1 from " & table & " where " & where).Rows.Count > 0
    End Function

    Public Function calcDiv(ByVal a As Double, ByVal b As Double) As Double
        If b = 0 Then Return 0
        Return a / b
    End Function

    Public Function Calc_Divide(ByVal a As Double, ByVal b As Double) As Double
        Return calcDiv(a, b)
    End Function

    ''' <summary>
    ''' Opens the lookup for key and returns the picked row's code, or "" when the user cancels.
    ''' The list is ordered by orderColumn; branch filters the tables that have a branch.
    ''' </summary>
    Public Function HelpShow(ByVal key As String, ByVal formName As String, ByVal seed As String, ByVal orderColumn As String, ByVal branch As Integer, ByVal extra As String) As String
        Dim sql As String, args() As Object = {branch}, codeColumn As String = LCase(key), startAt As String = seed
        Select Case UCase(key)
            Case "VOCHNO"
                ' Here seed is the document type, not a code.
                sql = "select vochno,vochdate,prtyname from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1"
                args = {branch, seed}
                startAt = ""
            Case "ACCTCODE"
                sql = "select acctcode,acctdesc from glaccts" & sYearTag & " where brancode=@p0"
            Case "LOCACODE"
                sql = "select locacode,locadesc from icloca" & sYearTag & " where brancode=@p0 and (iscancel is null or iscancel<=0) and (inactive is null or inactive<=0)"
            Case "ITEMCODE", "REFITEMCODE"
                sql = "select itemcode,refitemcode,itemdesc,pkngunit from icitems" & sYearTag & " where (iscancel is null or iscancel<=0) and (inactive is null or inactive<=0)"
            Case "UNITCODE"
                sql = "select unitcode,unitdesc from icunits"
            Case "BRANCODE"
                sql = "select brancode,brandesc from adbranches"
            Case "PORDNO", "SQUOTENO"
                sql = "select vochno,vochdate,prtyname from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 and (iscancel is null or iscancel<=0)"
                args = {branch, IIf(UCase(key) = "PORDNO", "POR", "SQT")}
                codeColumn = "vochno"
                startAt = ""
            Case Else
                Throw New ArgumentException("There is no lookup for " & key & ".")
        End Select
        Dim list As DataTable = getdata(dsnCompType, dsnCompStr, sql & " order by " & orderColumn, args)
        Using frm As New HelpForm(list, codeColumn, startAt)
            If frm.ShowDialog() = DialogResult.OK Then Return frm.SelectedCode
        End Using
        Return ""
    End Function

    Public Function GetADBranches(ByVal code As String) As DataTable
        Return getdata(dsnCompType, dsnCompStr, "select * from adbranches where brancode=@p0", CInt(Val(code)))
    End Function

    ''' <summary>True when the date lies inside the open financial year.</summary>
    Public Function ChckPerd(ByVal vochdate As Date) As Boolean
        Return vochdate.Date >= sYearBegin And vochdate.Date <= sYearEnd
    End Function

    ''' <summary>The next document number of the type and branch, zero-padded so text order is number order.</summary>
    Public Function ChckGLVno(ByVal vochdate As Date, ByVal vochtype As String, ByVal branch As String) As String
        Dim dt As DataTable = getdata(dsnCompType, dsnCompStr, "select max(vochno) as vochno from glmast" & sYearTag & " where vochtype=@p0 and brancode=@p1", vochtype, CInt(Val(branch)))
        Dim last As Double = 0
        If dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0).Item("vochno")) Then last = Val(dt.Rows(0).Item("vochno"))
        Return Format(last + 1, "000000")
    End Function

    ''' <summary>
    ''' Replaces the document's ledger lines with a balanced posting from its saved header and stock
    ''' lines. A purchase (PUR, IMP) debits purchases and input tax and credits the supplier and the
    ''' carrier; a return posts the same lines on the other sides.
    ''' </summary>
    Public Sub GenrGLLink(ByVal branch As String, ByVal vochtype As String, ByVal vochno As String)
        Dim bran As Integer = Val(branch)
        Dim head As DataTable = getdata(dsnCompType, dsnCompStr, "select vochdate,corrcode,cartcode,isnull(cartamnt,0) as cartamnt,isnull(invdisca,0) as invdisca from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2", bran, vochtype, vochno)
        Dim lines As DataTable = getdata(dsnCompType, dsnCompStr, "select isnull(sum(amount-isnull(discamnt,0)),0) as goods,isnull(sum(staxamnt),0) as tax from ictran" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2 and (iscancel is null or iscancel<=0)", bran, vochtype, vochno)
        Dim sql As String = "delete from gltran" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2;"
        If head.Rows.Count = 0 Then Exit Sub
        Dim h As DataRow = head.Rows(0)
        Dim cart As Decimal = h.Item("cartamnt"), tax As Decimal = lines.Rows(0).Item("tax")
        Dim goods As Decimal = lines.Rows(0).Item("goods") - h.Item("invdisca")
        Dim sign As Integer = IIf(vochtype = "PUR" Or vochtype = "IMP", 1, -1)
        ' Each line: account, narration, debit (positive) or credit (negative) for a purchase.
        Dim posting(,) As Object = {{sPurchaseAcct, "Purchases", goods + cart}, {sInputTaxAcct, "Input tax", tax},
                                    {h.Item("corrcode"), "Supplier", -(goods + tax)}, {h.Item("cartcode"), "Cartage", -cart}}
        Dim args As New List(Of Object) From {bran, vochtype, vochno, h.Item("vochdate")}
        Dim tranno As Integer = 0
        For i As Integer = 0 To posting.GetUpperBound(0)
            Dim amt As Decimal = sign * posting(i, 2)
            If amt = 0 Then Continue For
            tranno += 1
            Dim n As Integer = args.Count
            sql &= "insert into gltran" & sYearTag & "(brancode,vochtype,vochno,vochdate,tranno,acctcode,narration,dramount,cramount,iscancel) "
            sql &= "values(@p0,@p1,@p2,@p3,@p" & n & ",@p" & n + 1 & ",@p" & n + 2 & ",@p" & n + 3 & ",@p" & n + 4 & ",0);"
            args.AddRange({tranno, posting(i, 0), posting(i, 1) & " " & vochtype & "-" & vochno, Math.Max(amt, 0), Math.Max(-amt, 0)})
        Next
        exec_sql(dsnCompType, dsnCompStr, sql, args.ToArray())
    End Sub

    Public Sub RemoveGLLink(ByVal branch As String, ByVal vochtype As String, ByVal vochno As String)
        exec_sql(dsnCompType, dsnCompStr, "delete from gltran" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2", CInt(Val(branch)), vochtype, vochno)
    End Sub

End Module
