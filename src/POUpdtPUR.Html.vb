' Builds one HTML page for a purchase invoice or purchase return from the form's controls and the
' rows of dtTable, and returns it as a string. Markup is appended in reading order: a heading, a
' vendor block, a nine-column item table with a net price worked out per row, three totals rows
' taken from tamount and tdiscamnt, and two signature lines. The method only reads form state and
' writes nothing back. dtTable must already hold the columns tranno, itemcode, itemdesc,
' itembrand, qty, rate, discpct and amount when it runs, because each row is read by those column
' names.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports MySql.Data.MySqlClient

Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

#Region "Button Functions"

    ''' <summary>
    ''' Produces the whole document in one pass and returns it. Saving or converting the string is
    ''' left to the caller.
    ''' </summary>
    Private Function ConvertToHtmlFile_with_Images() As String


        ' The builder's content is the page itself, so the order of the Append calls below is the
        ' visual layout. Moving a block moves it on the page.
        Dim htmlToPdf As New System.Text.StringBuilder()

        htmlToPdf.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")

        htmlToPdf.Append("<head>")
        htmlToPdf.Append("<title>")

        htmlToPdf.Append("</title>")


        htmlToPdf.Append("<style>")
        htmlToPdf.Append("p.ex1 {")
        htmlToPdf.Append("padding-bottom: 25px;")
        htmlToPdf.Append("}")
        htmlToPdf.Append("</style>")

        htmlToPdf.Append("</head>")
        htmlToPdf.Append("<body>")

        htmlToPdf.Append("<br />")
        ' scompnameprint is read from outside this method and placed as the top heading.
        htmlToPdf.Append("<center><h1>" & scompnameprint & "</center></h1>")
        ' Only an exact match on "PUR" gives the invoice title. Any other voucher type, including
        ' blank, is titled as a return.
        If vochtype.Text = "PUR" Then
            htmlToPdf.Append("<center><h3>Purchase Invoice</center></h3>")
        Else
            htmlToPdf.Append("<center><h3>Purchase Returns</center></h3>")
        End If
        htmlToPdf.Append("</p>")
        htmlToPdf.Append("</p>")
        ' This header table has no border attribute, so only the value cells show outlines through
        ' their own blue border style.
        htmlToPdf.Append("<table width='100%' align='center' cellpadding='5' cellspacing='0' style='font-size:x-small;'>")
        htmlToPdf.Append("<tr align='left' valign='top'>")
        htmlToPdf.Append("<td width='90px' align='left' valign='top'>Vendor :</td>")
        htmlToPdf.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append(corrcode.Text)
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td width='90px' align='left' valign='top'>Document :</td>")
        htmlToPdf.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' Type and number are joined with " - ". For example, type PUR and number 1025 print as
        ' "PUR - 1025".
        htmlToPdf.Append(vochtype.Text & " - " & vochno.Text)
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td width='90px' align='right' valign='top'>Date :</td>")
        htmlToPdf.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' The pattern gives a two-digit day, an abbreviated month name and a four-digit year. The
        ' month name follows the current culture.
        htmlToPdf.Append(Format(vochdate.Value, "dd-MMM-yyyy"))
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("</tr>")

        ' An empty row acts as a vertical spacer between the first row and the name row.
        htmlToPdf.Append("<tr></tr>")

        ' The name, address and contact rows have only two cells, while the first row has six. The
        ' rest of each row stays empty.
        htmlToPdf.Append("<tr align='left' valign='top'>")
        htmlToPdf.Append("<td width='90px' align='left' valign='top'>Name :</td>")
        htmlToPdf.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append(prtyname.Text)
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("</tr>")

        htmlToPdf.Append("<tr align='left' valign='top'>")
        htmlToPdf.Append("<td width='90px' align='left' valign='top'>Address :</td>")
        htmlToPdf.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append(address.Text)
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("</tr>")

        htmlToPdf.Append("<tr align='left' valign='top'>")
        htmlToPdf.Append("<td width='90px' align='left' valign='top'>Contact # :</td>")
        htmlToPdf.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append(telno.Text)
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("</tr>")
        htmlToPdf.Append("</table>")

        htmlToPdf.Append("</p>")
        htmlToPdf.Append("</p>")


        ' Item table with nine columns. The header row, each data row and each totals row must all
        ' emit nine cells, or the columns shift out of line.
        htmlToPdf.Append("<table width='100%' align='center' border='1px' cellpadding='5' cellspacing='0' ")
        htmlToPdf.Append("style='border: solid 1px Silver; font-size: x-small;'>")

        htmlToPdf.Append("<tr align='center' valign='top'>")
        htmlToPdf.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("<strong>")
        htmlToPdf.Append("S.No.")
        htmlToPdf.Append("</strong>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("<strong>")
        htmlToPdf.Append("Item_Code")
        htmlToPdf.Append("</strong>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("<strong>")
        htmlToPdf.Append("Item_Description")
        htmlToPdf.Append("</strong>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("<strong>")
        ' The Picture column is a header only. Its cell in each data row is left empty.
        htmlToPdf.Append("Picture")
        htmlToPdf.Append("</strong>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("<strong>")
        htmlToPdf.Append("Qty")
        htmlToPdf.Append("</strong>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("<strong>")
        htmlToPdf.Append("Unit_Price")
        htmlToPdf.Append("</strong>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("<strong>")
        htmlToPdf.Append("Disc%")
        htmlToPdf.Append("</strong>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("<strong>")
        htmlToPdf.Append("Net Price")
        htmlToPdf.Append("</strong>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("<strong>")
        htmlToPdf.Append("Amount")
        htmlToPdf.Append("</strong>")
        htmlToPdf.Append("</td>")

        htmlToPdf.Append("</tr>")
        ' Runs once per row in dtTable. With zero rows the range is 0 To -1, so only the header
        ' and totals rows are written.
        For intj As Integer = 0 To dtTable.Rows.Count - 1
            htmlToPdf.Append("<tr align='left' valign='top'>")
            htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            ' Append(Object) writes the value's ToString text. A DBNull cell therefore prints as
            ' an empty cell rather than failing.
            htmlToPdf.Append(dtTable.Rows(intj).Item("tranno"))
            htmlToPdf.Append("</td>")
            htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlToPdf.Append(dtTable.Rows(intj).Item("itemcode"))
            htmlToPdf.Append("</td>")
            htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlToPdf.Append(dtTable.Rows(intj).Item("itemdesc"))
            ' Description and brand are appended back to back, with no separator between them.
            htmlToPdf.Append(dtTable.Rows(intj).Item("itembrand"))
            htmlToPdf.Append("</td>")
            htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlToPdf.Append("</td>")
            htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlToPdf.Append(dtTable.Rows(intj).Item("qty"))
            htmlToPdf.Append("</td>")
            htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlToPdf.Append(dtTable.Rows(intj).Item("rate"))
            htmlToPdf.Append("</td>")
            htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            ' The raw discount value is shown first. The net price cell that follows is derived
            ' from it and from rate.
            htmlToPdf.Append(dtTable.Rows(intj).Item("discpct"))
            htmlToPdf.Append("</td>")
            ' Net price falls back to the plain rate when discpct is null or zero. Otherwise it is
            ' rate minus rate times calcDiv(discpct, 100). If calcDiv returns the quotient, rate
            ' 250 with discpct 10 gives 250 - 25 = 225.
            Dim newprice As Double = 0
            If IsDBNull(dtTable.Rows(intj).Item("discpct")) = True Then
                newprice = Val(dtTable.Rows(intj).Item("rate"))
            Else
                If Val(dtTable.Rows(intj).Item("discpct")) <> 0 Then
                    newprice = Val(dtTable.Rows(intj).Item("rate")) - (Val(dtTable.Rows(intj).Item("rate")) * calcDiv(Val(dtTable.Rows(intj).Item("discpct")), 100))
                Else
                    newprice = Val(dtTable.Rows(intj).Item("rate"))
                End If
            End If
            htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            ' Rounded to four places with Math.Round's default to-even rule at midpoints. The
            ' Double is then formatted in the current culture.
            htmlToPdf.Append(Math.Round(newprice, 4))
            htmlToPdf.Append("</td>")
            htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            ' Amount comes straight from the row and is not recomputed here. It can therefore
            ' differ from qty times the net price shown beside it.
            htmlToPdf.Append(dtTable.Rows(intj).Item("amount"))
            htmlToPdf.Append("</td>")
            htmlToPdf.Append("</tr>")
        Next


        ' Each totals row has seven empty cells, then a label under Net Price and the value under
        ' Amount, which keeps the nine-column count.
        htmlToPdf.Append("<tr align='left' valign='top'>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("Sub Total : ")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        ' Val reads leading digits only and ignores culture. Text such as "1,250.50" becomes 1, so
        ' the subtotal depends on how tamount is formatted.
        htmlToPdf.Append(Math.Round(Val(tamount.Text), 2))
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("</tr>")


        htmlToPdf.Append("<tr align='left' valign='top'>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("Discount : ")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        ' The discount total is read from tdiscamnt with the same Val rules and rounded to two
        ' places.
        htmlToPdf.Append(Math.Round(Val(tdiscamnt.Text), 2))
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("</tr>")

        htmlToPdf.Append("<tr align='left' valign='top'>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlToPdf.Append("Gross Amount : ")
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        ' Gross is worked out here rather than read from a control: subtotal minus discount. For
        ' example, 1000 and 50 give 950, with each side passed through Val before subtracting.
        htmlToPdf.Append(Math.Round(Val(tamount.Text) - Val(tdiscamnt.Text), 2))
        htmlToPdf.Append("</td>")
        htmlToPdf.Append("</tr>")

        htmlToPdf.Append("</table>")

        ' Blank lines leave room above the signature lines.
        htmlToPdf.Append("<br />")
        htmlToPdf.Append("<br />")
        htmlToPdf.Append("<br />")
        htmlToPdf.Append("<br />")

        ' The signature block has two cells, each drawing a black rule, with the Accounts and
        ' Sales labels in the row beneath.
        htmlToPdf.Append("<table width='100%' align='center' cellpadding='5' cellspacing='0' style='font-size: small;'>")

        htmlToPdf.Append("<tr align='center' valign='top'>")
        htmlToPdf.Append("<td width='200px' align='left' valign='top' ><hr style='border: 1px solid black;'/></td>")
        htmlToPdf.Append("<td width='200px' align='right' valign='top' ><hr style='border: 1px solid black;'/></td>")
        htmlToPdf.Append("</tr>")

        htmlToPdf.Append("<tr align='center' valign='top'>")
        htmlToPdf.Append("<td width='200px' align='left' valign='top' >Accounts</td>")
        htmlToPdf.Append("<td width='200px' align='right' valign='top' >Sales</td>")
        htmlToPdf.Append("</tr>")
        htmlToPdf.Append("</table>")
        htmlToPdf.Append("<br />")
        htmlToPdf.Append("<br />")
        htmlToPdf.Append("</body>")
        htmlToPdf.Append("</html>")

        ' The finished markup is returned as one string. Nothing is cached, so each call rebuilds
        ' it from the current form values.
        Return htmlToPdf.ToString()
    End Function

#End Region


End Class
