' Builds a printable HTML purchase invoice or purchase return from this form's header controls,
' its line grid DataGridView1 and its totals text boxes. It also lets a double-click on a
' GridStock row copy that row's batch details into the line currently selected in DataGridView1.
' ConvertToHtmlFile_with_Images only reads form state and returns the markup as one string. The
' stock pick changes grid cells that the printout later reads, so a pick made before printing
' changes the batch, MRP and expiry shown for that line. The stock pick acts only while AddMode is
' positive. The exit button closes the form.
Imports MySql.Data.MySqlClient
Imports System.Text

Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the whole document as one string, appended in reading order into a single
    ''' StringBuilder. The order is: head and style, company heading, document title, a header
    ''' table, the line table, and a two-column signature table. The line table holds a header row,
    ''' one row per grid line, a totals row, optional discount and cartage rows, and a final bill
    ''' amount row. Nothing is written to the form, so calling it repeatedly gives the same text
    ''' until the controls change.
    ''' </summary>
    Private Function ConvertToHtmlFile_with_Images() As String
        Dim sb As New StringBuilder

        sb.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        sb.Append("<head>")
        sb.Append("<title>")
        sb.Append("</title>")
        sb.Append("<style>")
        sb.Append("p.ex1 {")
        sb.Append("padding-bottom: 25px;")
        sb.Append("}")
        sb.Append("</style>")
        sb.Append("</head>")
        sb.Append("<body>")
        sb.Append("<br />")

        ' The heading text comes from scompnameprint, a value held outside this method.
        sb.Append("<center><h1>" & scompnameprint & "</center></h1>")
        ' Only an exact match on "PUR" prints the invoice title. Any other voucher type, including
        ' an empty box or a different letter case, prints the returns title.
        If vochtype.Text = "PUR" Then
            sb.Append("<center><h3>Purchase Invoice</center></h3>")
        Else
            sb.Append("<center><h3>Purchase Returns</center></h3>")
        End If

        sb.Append("</p>")
        sb.Append("</p>")

        ' Header table without borders on the table itself. The first row carries vendor code,
        ' document id and date in three label/value pairs. Later rows fill only the first
        ' label/value pair.
        sb.Append("<table width='100%' align='center' cellpadding='5' cellspacing='0' style='font-size:x-small;'>")
        sb.Append("<tr align='left' valign='center'>")
        sb.Append("<td width='90px' align='left' valign='center'>Vendor :</td>")
        sb.Append("<td width='400px' align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append(corrcode.Text)
        sb.Append("</td>")
        sb.Append("<td width='90px' align='left' valign='center'>Document :</td>")
        sb.Append("<td width='120px' align='left' valign='center' style='border: solid 1px blue;'>")
        ' The document id joins three boxes with " - ". For example, branch "01", type "PUR" and
        ' number "125" print as "01 - PUR - 125".
        sb.Append(brancode.Text & " - " & vochtype.Text & " - " & vochno.Text)
        sb.Append("</td>")
        sb.Append("<td width='90px' align='right' valign='center'>Date :</td>")
        sb.Append("<td width='120px' align='left' valign='center' style='border: solid 1px blue;'>")
        ' The pattern gives a two-digit day, the month abbreviation of the current culture, and a
        ' four-digit year, separated by hyphens.
        sb.Append(Format(vochdate.Value, "dd-MMM-yyyy"))
        sb.Append("</td>")
        sb.Append("</tr>")

        sb.Append("<tr></tr>")
        sb.Append("<tr align='left' valign='center'>")
        sb.Append("<td width='90px' align='left' valign='center'>Name :</td>")
        sb.Append("<td width='400px' align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append(prtyname.Text)
        sb.Append("</td>")
        sb.Append("</tr>")

        sb.Append("<tr align='left' valign='center'>")
        sb.Append("<td width='90px' align='left' valign='center'>Address :</td>")
        sb.Append("<td width='400px' align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append(address.Text)
        sb.Append("</td>")
        sb.Append("</tr>")

        sb.Append("<tr align='left' valign='center'>")
        sb.Append("<td width='90px' align='left' valign='center'>Contact # :</td>")
        sb.Append("<td width='400px' align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append(telno.Text)
        sb.Append("</td>")
        sb.Append("</tr>")

        sb.Append("</table>")

        sb.Append("</p>")
        sb.Append("</p>")

        ' The line table has 16 columns. The header row, each data row and each summary row below
        ' all add up to 16 cells, counting colspan, so adding or removing a column means changing
        ' every row.
        sb.Append("<table width='100%' align='center' border='1px' cellpadding='5' cellspacing='0' ")
        sb.Append("style='border: solid 1px Silver; font-size: x-small;'>")

        sb.Append("<tr align='center' valign='center'>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("S.No.")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("Store")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("Item_Code")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("Item_Description")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("Unit")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("Item Batch No.")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("MRP Rate")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("Expiry Date")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("Qty")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("@Rate")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("Amount")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("Disc%")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("Discount")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("SalesTax%")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("SalesTax")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("<strong>")
        sb.Append("Net Amount")
        sb.Append("</strong>")
        sb.Append("</td>")

        sb.Append("</tr>")

        Dim I As Integer
        ' One output row per grid row, in grid order. The serial printed is I + 1, so it counts
        ' grid rows and is not a stored value.
        For I = 0 To DataGridView1.Rows.Count - 1

            sb.Append("<tr align='left' valign='center'>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append(I + 1)
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            ' Text columns are appended as the cell's Value through its ToString, so an empty or
            ' DBNull cell gives an empty table cell rather than an error.
            sb.Append(DataGridView1.Rows(I).Cells("locacode").Value)
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append(DataGridView1.Rows(I).Cells("itemcode").Value)
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append(DataGridView1.Rows(I).Cells("itemdesc").Value)
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append(DataGridView1.Rows(I).Cells("pkngunit").Value)
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append(DataGridView1.Rows(I).Cells("itembatchno").Value)
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append(DataGridView1.Rows(I).Cells("mrprate").Value)
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            ' The expiry date is printed exactly as held in the cell, with no date format applied,
            ' unlike the header date.
            sb.Append(DataGridView1.Rows(I).Cells("expdate").Value)
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            ' Numeric columns pass through Val, which reads the leading number in the value's text
            ' and gives 0 when there is none, so a blank quantity prints as "0.0000". Quantities,
            ' rates and percentages use four decimals. Money amounts use two.
            sb.Append(Format(Val(DataGridView1.Rows(I).Cells("qty").Value), "#,##0.0000"))
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append(Format(Val(DataGridView1.Rows(I).Cells("rate").Value), "#,##0.0000"))
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            ' Example: an amount of 1234.5 formats as "1,234.50", and 0.005 rounds to "0.01".
            sb.Append(Format(Val(DataGridView1.Rows(I).Cells("amount").Value), "#,##0.00"))
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append(Format(Val(DataGridView1.Rows(I).Cells("discpct").Value), "#,##0.0000"))
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append(Format(Val(DataGridView1.Rows(I).Cells("discamnt").Value), "#,##0.00"))
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append(Format(Val(DataGridView1.Rows(I).Cells("staxpct").Value), "#,##0.0000"))
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append(Format(Val(DataGridView1.Rows(I).Cells("staxamnt").Value), "#,##0.00"))
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append(Format(Val(DataGridView1.Rows(I).Cells("netamnt").Value), "#,##0.00"))
            sb.Append("</td>")

            sb.Append("</tr>")

        Next


        ' The totals row takes its figures from the totals text boxes, not from the loop above.
        ' The printed totals are only as current as those boxes.
        sb.Append("<tr align='left' valign='center'>")


        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        ' The "Total :" label sits in the fourth column, under Item_Description.
        sb.Append("<td align='center' valign='center' style='border: solid 1px blue;'>")
        sb.Append("Total : ")
        sb.Append("</td>")

        sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append("</td>")

        sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        ' The ninth cell lines up under the Qty header. The following value cells fall under
        ' Amount, Discount, SalesTax and Net Amount, with blanks between them under the percentage
        ' and rate headers.
        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append(Format(Val(tqty.Text), "#,##0.0000"))
        sb.Append("</td>")

        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append(Format(Val(tamount.Text), "#,##0.00"))
        sb.Append("</td>")

        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append(Format(Val(tdiscamnt.Text), "#,##0.00"))
        sb.Append("</td>")

        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append(Format(Val(tstaxamnt.Text), "#,##0.00"))
        sb.Append("</td>")

        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append(Format(Val(tnetamnt.Text), "#,##0.00"))
        sb.Append("</td>")

        sb.Append("</tr>")

        ' The invoice-level discount row prints when either the percent or the amount is non-zero.
        ' With percent "0" and amount "150", the row still appears, reading "Less: Discount% : 0"
        ' with 150.00.
        If Val(invdiscp.Text) <> 0 Or Val(invdisca.Text) <> 0 Then

            sb.Append("<tr align='left' valign='center'>")


            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            ' Twelve blank cells plus this three-column span cover columns 1 to 15, so the amount
            ' in the next cell lands in column 16 under Net Amount. The percent is shown as
            ' trimmed raw text, not formatted like the other figures.
            sb.Append("<td colspan='3' align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append("Less: Discount% : " & Trim(invdiscp.Text))
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append(Format(Val(invdisca.Text), "#,##0.00"))
            sb.Append("</td>")

            sb.Append("</tr>")

        End If

        ' The cartage row appears for any non-zero cartage, negative values included, and is
        ' omitted when the box is blank or zero.
        If Val(cartamnt.Text) <> 0 Then

            sb.Append("<tr align='left' valign='center'>")


            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append("&nbsp;")
            sb.Append("</td>")

            sb.Append("<td colspan='3' align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append("Add: Cartage : ")
            sb.Append("</td>")

            sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
            sb.Append(Format(Val(cartamnt.Text), "#,##0.00"))
            sb.Append("</td>")

            sb.Append("</tr>")

        End If

        ' The bill amount row is always printed. Its value is read from nnetamnt as it stands and
        ' is not worked out here from the totals, discount or cartage.
        sb.Append("<tr align='left' valign='center'>")


        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append("&nbsp;")
        sb.Append("</td>")

        ' Same 12-blank plus three-column span layout as the discount and cartage rows, keeping
        ' the figure under Net Amount.
        sb.Append("<td colspan='3' align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append("Bill Amount : ")
        sb.Append("</td>")

        sb.Append("<td align='right' valign='center' style='border: solid 1px blue;'>")
        sb.Append(Format(Val(nnetamnt.Text), "#,##0.00"))
        sb.Append("</td>")

        sb.Append("</tr>")

        sb.Append("</table>")

        sb.Append("<br />")
        sb.Append("<br />")
        sb.Append("<br />")
        sb.Append("<br />")

        ' The signature block is two 200px columns. The first row draws a line in each, and the
        ' second row captions them.
        sb.Append("<table width='100%' align='center' cellpadding='5' cellspacing='0' style='font-size: small;'>")

        sb.Append("<tr align='center' valign='center'>")

        sb.Append("<td width='200px' align='left' valign='center' ><hr style='border: 1px solid black;'/></td>")
        sb.Append("<td width='200px' align='right' valign='center' ><hr style='border: 1px solid black;'/></td>")

        sb.Append("</tr>")

        sb.Append("<tr align='center' valign='center'>")

        sb.Append("<td width='200px' align='left' valign='center' >Prepared By</td>")
        sb.Append("<td width='200px' align='right' valign='center' >Verified By</td>")

        sb.Append("</tr>")

        sb.Append("</table>")

        sb.Append("<br />")
        sb.Append("<br />")
        sb.Append("</body>")
        sb.Append("</html>")

        ' Callers receive plain markup. Any saving, previewing or printing of it happens outside
        ' this method.
        Return sb.ToString()

    End Function

    ''' <summary>
    ''' Closing the form discards any unsaved edits held only in its controls.
    ''' </summary>
    Private Sub cmdext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    Private Sub MenuStrip_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip.ItemClicked

    End Sub
    Private Sub GridStock_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridStock.CellContentClick

    End Sub

    ''' <summary>
    ''' Copies the batch number, MRP rate, expiry date, batch id and system batch id from the
    ''' double-clicked GridStock row into the current DataGridView1 row. It does nothing unless
    ''' AddMode is positive.
    ''' </summary>
    Private Sub GridStock_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridStock.CellDoubleClick
        If AddMode > 0 Then
            Dim AcBatchno As String = ""
            Dim ExpDate As String = ""
            Dim AcBatchid As String = ""
            Dim AcSysBatchId As String = ""
            Dim MrpRate As Double = 0
            ' Double-clicking a column header raises this event with RowIndex -1, and the check
            ' below skips it so no header text is copied.
            If GridStock.RowCount > 0 Then
                If e.RowIndex >= 0 Then
                    ' Each cell is tested for DBNull before Trim. Converting DBNull to a string
                    ' for Trim would raise an exception, so a missing value becomes an empty
                    ' string instead.
                    If IsDBNull(GridStock.Rows(e.RowIndex).Cells("itembatchno").Value) Then
                        AcBatchno = ""
                    Else
                        AcBatchno = Trim(GridStock.Rows(e.RowIndex).Cells("itembatchno").Value)
                    End If

                    If IsDBNull(GridStock.Rows(e.RowIndex).Cells("MrpRate").Value) Then
                        MrpRate = 0
                    Else
                        ' Val turns the MRP cell into a Double. Text that does not start with a
                        ' number becomes 0.
                        MrpRate = Val(GridStock.Rows(e.RowIndex).Cells("MrpRate").Value)
                    End If

                    If IsDBNull(GridStock.Rows(e.RowIndex).Cells("ExpDate").Value) Then
                        ExpDate = ""
                    Else
                        ExpDate = Trim(GridStock.Rows(e.RowIndex).Cells("ExpDate").Value)
                    End If

                    If IsDBNull(GridStock.Rows(e.RowIndex).Cells("batchid").Value) Then
                        AcBatchid = ""
                    Else
                        AcBatchid = Trim(GridStock.Rows(e.RowIndex).Cells("batchid").Value)
                    End If
                    If IsDBNull(GridStock.Rows(e.RowIndex).Cells("sysbatchid").Value) Then
                        AcSysBatchId = ""
                    Else
                        AcSysBatchId = Trim(GridStock.Rows(e.RowIndex).Cells("sysbatchid").Value)
                    End If

                    ' The values go into whichever DataGridView1 row is current, so the user must
                    ' select the target line before double-clicking a stock row. With an empty
                    ' grid the picked values are dropped.
                    If DataGridView1.Rows.Count > 0 Then
                        If DataGridView1.CurrentRow.Index >= 0 Then
                            ' These cells are read again by ConvertToHtmlFile_with_Images, so a
                            ' pick changes the printed batch, MRP and expiry for that line. MRP is
                            ' stored as a Double and printed without formatting. For example, 45.5
                            ' prints as "45.5".
                            DataGridView1.CurrentRow.Cells("itembatchno").Value = AcBatchno
                            DataGridView1.CurrentRow.Cells("MrpRate").Value = MrpRate
                            DataGridView1.CurrentRow.Cells("ExpDate").Value = ExpDate
                            ' The batch id and system batch id are copied into the line but do not
                            ' appear in the printout.
                            DataGridView1.CurrentRow.Cells("batchid").Value = AcBatchid
                            DataGridView1.CurrentRow.Cells("sysbatchid").Value = AcSysBatchId

                        End If
                    End If

                End If

            End If

        End If
    End Sub

End Class
