' Handles a double-click on the summary grid C1FlexGrid2 by listing the bills behind the clicked
' cell. The heading text of the clicked column (row 0) picks the category. The clicked row's first
' cell gives the staff number and its second cell the date, and these become the @UpStaff and
' @RDate parameters of every query. The sales-return, credit, card and cash categories fill
' C1FlexGrid3 directly, with one row per bill plus title, heading and total rows. The payment,
' cheque and credit receipt/issue categories build headings in C1FlexGrid1, then write each
' matching bill's keys to SupSalPrint.txt and call a separate view routine once per bill.
Imports System.Data.SqlClient

Partial Public Class FrmCashCounterReportS
    Inherits Form

    ''' <summary>
    ''' Runs only for a data row. Each branch opens its own connection from TranStr, fills a
    ''' DataTable, and closes the connection before it shows the result grid. The grid gets focus
    ''' when something was found; otherwise it is hidden behind a No Record Found message.
    ''' </summary>
    Private Sub C1FlexGrid2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid2.DoubleClick
        ' Running sums for the C1FlexGrid3 branches. Despite the Str prefix they are Doubles.
        ' TotalI, CountI and CountR are reset for each section and feed that section's Total row.
        ' TotalQR, CountQR and TotalR are never reset between the two sales-return sections, so
        ' they build that branch's grand total row.
        Dim StrCashSalesTotalI As Double
        Dim StrCashSalesTotalP As Double
        Dim StrCashSalesTotalQ As Double
        Dim StrCashSalesTotalR As Double
        Dim StrCashSalesTotalQR As Double
        Dim StrCashSalesCountI As Double
        Dim StrCashSalesCountR As Double
        Dim StrCashSalesCountQR As Double
        ' Holds the SQL text for whichever C1FlexGrid3 branch runs. Only MAINDB is concatenated
        ' into the text; the staff and date go in as parameters.
        Dim CREDITSALES As String = ""
        ' Row buffer for the C1FlexGrid1 branches. Index 0 is written to column 1 and indexes 1 to
        ' 4 to columns 2 to 5 of a heading or total row.
        Dim Ds(5) As String
        Dim SKSqlConn As SqlConnection
        Dim DsCus As New DataTable
        Dim DaCus As SqlDataAdapter
        Dim Strqrys As String
        Dim Newdayx As String
        Dim mdate As Integer
        Dim s As Integer
        ' Three named styles on C1FlexGrid3: green for section title rows, yellow for column
        ' headings and section totals, and cyan for the sales-return grand total row.
        Dim RStylecol As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim RStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim RStyle2 As C1.Win.C1FlexGrid.CellStyle = Nothing
        SKSqlConn = New SqlConnection
        RStyle = Nothing
        RStyle = C1FlexGrid3.Styles.Add("Green")
        RStyle.BackColor = Color.LightGreen
        RStylecol = Nothing
        RStylecol = C1FlexGrid3.Styles.Add("Yellow")
        RStylecol.BackColor = Color.Yellow
        RStyle2 = Nothing
        RStyle2 = C1FlexGrid3.Styles.Add("Cyan")
        RStyle2.BackColor = Color.Cyan
        StrCashSalesTotalI = 0
        StrCashSalesTotalP = 0
        StrCashSalesTotalQR = 0
        StrCashSalesTotalQ = 0
        StrCashSalesCountI = 0
        StrCashSalesCountQR = 0
        StrCashSalesCountR = 0
        StrCashSalesTotalR = 0
        ' Row 0 is the heading row that names the categories, and a negative row means no
        ' selection, so in either case there is nothing to drill into.
        If C1FlexGrid2.Row <= 0 Then
            Exit Sub
        End If

        ' C1FlexGrid3 is rebuilt from nothing on every double-click. Clearing it and dropping rows
        ' and columns to zero discards the previous drill-down before 16 columns are created
        ' again.
        C1FlexGrid3.Clear()
        C1FlexGrid3.Width = 462
        C1FlexGrid3.Left = 575
        C1FlexGrid3.Rows.Count = 0
        C1FlexGrid3.Cols.Count = 0
        C1FlexGrid3.Cols.Count = 16
        ' Sixteen columns hold every field of a bill, but only Name (0), BillNo (1), Pieces (5)
        ' and Total (8) get a width. The rest are width 0, so their values stay in the cells but
        ' out of sight. The visible widths add up to 435, inside the 462-pixel grid.
        C1FlexGrid3.Cols(0).Width = 200
        C1FlexGrid3.Cols(1).Width = 85
        C1FlexGrid3.Cols(2).Width = 0
        C1FlexGrid3.Cols(3).Width = 0
        C1FlexGrid3.Cols(4).Width = 0
        C1FlexGrid3.Cols(5).Width = 50
        C1FlexGrid3.Cols(6).Width = 0
        C1FlexGrid3.Cols(7).Width = 0
        C1FlexGrid3.Cols(8).Width = 100
        C1FlexGrid3.Cols(9).Width = 0
        C1FlexGrid3.Cols(10).Width = 0
        C1FlexGrid3.Cols(11).Width = 0
        C1FlexGrid3.Cols(12).Width = 0
        C1FlexGrid3.Cols(13).Width = 0
        C1FlexGrid3.Cols(14).Width = 0
        C1FlexGrid3.Cols(15).Width = 0
        ' Column 1 of the clicked row holds the date text. When SKDateMachineNew returns True,
        ' Newdayx is built from chkdate as dd/MMM/yyyy, the form @RDate receives. When it returns
        ' False, the handler leaves with C1FlexGrid3 already emptied.
        If SKDateMachineNew(Trim(C1FlexGrid2(C1FlexGrid2.Row, 1))) Then Newdayx = Format(chkdate, "dd/MMM/yyyy") Else Exit Sub

        ' The category is matched on the clicked column's heading after Trim and UCase, so 'Sales
        ' Return ' selects this branch too. A heading that matches none of the eight category
        ' texts leaves C1FlexGrid3 empty and runs no query.
        If UCase(Trim(C1FlexGrid2.Item(0, C1FlexGrid2.Col))) = "SALES RETURN" Then
            ' First sales-return section: sale lines with negative pieces, one result row per bill
            ' key. Multiplying each sum by -1 makes the figures positive, so lines of -1 and -2
            ' pieces totalling -450.00 show Pieces 3 and Total 450.00. isnull(pieces,0)<0 leaves
            ' out lines with null pieces. Lines whose de is 'Y' are excluded by every query in
            ' this handler, and a null de counts as not 'Y'.
            CREDITSALES = "select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=S.TCuscode) CusName,RecIssNo BillNo,Rdate,Node_ID,count(*) Cnt,isnull(sum(Pieces*-1),0) Pieces,isnull(sum(Amount*-1),0) Amount,isnull(sum(Tax*-1),0) Tax,isnull(sum(Total*-1),0) Total,RefNo,YearControl,S.TCusCode,branch,CashCounterCode from Sales S where isnull(pieces,0)<0 and isnull(de,'')<>'Y' and upstaff=@UpStaff and RDate=@RDate "
            CREDITSALES = CREDITSALES & " group by CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,RefNo,YearControl"
            ' The SalesTmp half repeats the Sales half column for column, as union all needs
            ' matching column lists. The name comes from the Customer table in the MAINDB
            ' database: Top 1 takes a single name when several rows share the code, and no match
            ' leaves CusName null.
            CREDITSALES = CREDITSALES & " union all select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=S.TCuscode) CusName,RecIssNo BillNo,Rdate,Node_ID,count(*) Cnt,isnull(sum(Pieces*-1),0) Pieces,isnull(sum(Amount*-1),0) Amount,isnull(sum(Tax*-1),0) Tax,isnull(sum(Total*-1),0) Total,RefNo,YearControl,S.TCusCode,branch,CashCounterCode from SalesTmp S where isnull(pieces,0)<0 and isnull(de,'')<>'Y' and upstaff=@UpStaff and RDate=@RDate "
            CREDITSALES = CREDITSALES & " group by CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,RefNo,YearControl"
            ' An order by after the last union member sorts the combined result, so bills from
            ' Sales and SalesTmp interleave by RecIssNo instead of appearing table by table.
            CREDITSALES = CREDITSALES & " order by RecIssNo "
            ' Each section gets its own connection, closed once that section's rows and Total row
            ' are written.
            SKSqlConn = New SqlConnection(TranStr)
            SKSqlConn.Open()
            DsCus = New DataTable
            DaCus = New SqlDataAdapter(CREDITSALES, SKSqlConn)
            ' The staff number is the text after the first backtick in column 0 of the clicked
            ' row. For 'Name`12', InStr returns 5, Mid from 6 gives '12', and Val then CStr pass
            ' '12'. With no backtick, InStr returns 0 and Mid starts at 1, so Val reads the whole
            ' label and gives '0' unless it starts with digits.
            DaCus.SelectCommand.Parameters.AddWithValue("@UpStaff", CStr(Val(Mid(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), InStr(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), "`") + 1))))
            ' The date is sent as dd/MMM/yyyy text, so the match with RDate relies on SQL Server
            ' converting that text to the column's type.
            DaCus.SelectCommand.Parameters.AddWithValue("@RDate", Trim(Newdayx))
            DaCus.Fill(DsCus)
            ' The section sums start at zero so this Total row covers only these bills. The QR and
            ' TotalR sums are not reset here.
            s = 0
            StrCashSalesTotalI = 0
            StrCashSalesTotalP = 0
            StrCashSalesCountI = 0
            StrCashSalesCountR = 0
            ' Title and heading rows are added only when the query returned bills, so an empty
            ' section adds no rows at all.
            If DsCus.Rows.Count > 0 Then
                ' A row is appended by raising Rows.Count and making the last index current. Every
                ' cell write that follows addresses C1FlexGrid3.Row, so the new row must be
                ' current first.
                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    ' The style is set cell by cell across all sixteen columns, so hidden cells
                    ' share the row colour.
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStyle)
                Next
                ' The first section's green title puts EXCHANGE in the bill-number column. The
                ' SalesReturn section's title leaves that column blank.
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "SALES RETURN"
                C1FlexGrid3(C1FlexGrid3.Row, 1) = "EXCHANGE"


                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                ' Headings are written for all sixteen columns even though most are hidden, and
                ' their indexes match the data rows below.
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "Name"
                C1FlexGrid3(C1FlexGrid3.Row, 1) = "BillNo"
                C1FlexGrid3(C1FlexGrid3.Row, 2) = "Date"
                C1FlexGrid3(C1FlexGrid3.Row, 3) = "NodeId"
                C1FlexGrid3(C1FlexGrid3.Row, 4) = "Count"
                C1FlexGrid3(C1FlexGrid3.Row, 5) = "Pieces"
                C1FlexGrid3(C1FlexGrid3.Row, 6) = "Amount"
                C1FlexGrid3(C1FlexGrid3.Row, 7) = "Tax"
                C1FlexGrid3(C1FlexGrid3.Row, 8) = "Total"
                C1FlexGrid3(C1FlexGrid3.Row, 9) = "RefNo"
                C1FlexGrid3(C1FlexGrid3.Row, 10) = "YearControl"
                C1FlexGrid3(C1FlexGrid3.Row, 11) = "TCusCode"
                C1FlexGrid3(C1FlexGrid3.Row, 12) = "Branch"
                C1FlexGrid3(C1FlexGrid3.Row, 13) = "CashCounter"
                C1FlexGrid3(C1FlexGrid3.Row, 14) = "Type"
                C1FlexGrid3(C1FlexGrid3.Row, 15) = "RecIss"
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStylecol)
                Next
            End If
            ' One grid row per bill, in query order. An empty table skips the loop and leaves the
            ' section sums at zero.
            Do While s < DsCus.Rows.Count

                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1

                ' Concatenating an empty string turns a DBNull field into '' before Trim. Val then
                ' turns blank numeric fields into 0, so null columns show as empty text or 0
                ' instead of raising an error.
                C1FlexGrid3(C1FlexGrid3.Row, 0) = Trim((DsCus.Rows(s).Item("CusName") & ""))
                ' Bill number, reference, customer code and branch go through Val, so '00123'
                ' shows as 123 and text with no leading digits as 0.
                C1FlexGrid3(C1FlexGrid3.Row, 1) = Val(Trim((DsCus.Rows(s).Item("Billno") & "")))
                ' An empty date stays empty; any other date is shown as dd/MMM/yyyy, the same form
                ' used for @RDate.
                C1FlexGrid3(C1FlexGrid3.Row, 2) = IIf(DsCus.Rows(s).Item("rdate") & "" = "", "", Format(DsCus.Rows(s).Item("rdate"), "dd/MMM/yyyy"))
                C1FlexGrid3(C1FlexGrid3.Row, 3) = Trim((DsCus.Rows(s).Item("Node_Id") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 4) = Val(Trim((DsCus.Rows(s).Item("cnt") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 5) = Val(Trim((DsCus.Rows(s).Item("Pieces") & "")))
                ' Money columns hold two-decimal text, so 1234.5 is stored as '1234.50'.
                C1FlexGrid3(C1FlexGrid3.Row, 6) = Format(Val(Trim((DsCus.Rows(s).Item("Amount") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 7) = Format(Val(Trim((DsCus.Rows(s).Item("Tax") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 8) = Format(Val(Trim((DsCus.Rows(s).Item("Total") & ""))), "0.00")
                ' Columns 9 to 13 keep each bill's reference, year control, customer code, branch
                ' and counter in hidden cells, and column 3 its node id.
                C1FlexGrid3(C1FlexGrid3.Row, 9) = Val(Trim((DsCus.Rows(s).Item("RefNo") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 10) = Trim((DsCus.Rows(s).Item("YearControl") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 11) = Val(Trim((DsCus.Rows(s).Item("TCusCode") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 12) = Val(Trim((DsCus.Rows(s).Item("Branch") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 13) = Trim((DsCus.Rows(s).Item("Cashcountercode") & ""))
                ' These rows are marked SR in Type and EX in RecIss. The SalesReturn section
                ' writes SR with an empty RecIss, so the hidden columns still tell the two kinds
                ' of row apart.
                C1FlexGrid3(C1FlexGrid3.Row, 14) = "SR"
                C1FlexGrid3(C1FlexGrid3.Row, 15) = "EX"


                ' Sums are read back from the cells just written, so they add the two-decimal
                ' values the user sees: cells '150.00' and '300.00' give 450.
                StrCashSalesTotalI = StrCashSalesTotalI + Val(C1FlexGrid3(C1FlexGrid3.Row, 8))

                StrCashSalesTotalQR = StrCashSalesTotalQR + Val(C1FlexGrid3(C1FlexGrid3.Row, 8))

                ' Column 4 is the number of sale lines behind each bill. It feeds both the section
                ' count and the running count for the grand total.
                StrCashSalesCountI = StrCashSalesCountI + Val(C1FlexGrid3(C1FlexGrid3.Row, 4))

                StrCashSalesCountQR = StrCashSalesCountQR + Val(C1FlexGrid3(C1FlexGrid3.Row, 4))
                ' CountR and TotalR both add column 5, the pieces. CountR feeds this section's
                ' Total row and TotalR the grand total row.
                StrCashSalesCountR = StrCashSalesCountR + Val(C1FlexGrid3(C1FlexGrid3.Row, 5))

                StrCashSalesTotalR = StrCashSalesTotalR + Val(C1FlexGrid3(C1FlexGrid3.Row, 5))

                s = s + 1
            Loop

            ' Cnt is a count(*), so it is at least 1 for every bill, and any fetched row makes
            ' CountI nonzero. The Total row therefore appears exactly when the section returned
            ' bills.
            If Val(StrCashSalesTotalI) <> 0 Or Val(StrCashSalesCountI) <> 0 Or Val(StrCashSalesCountR) <> 0 Then
                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "Total"
                ' In the Total row, column 4 holds the line count, column 5 the pieces and column
                ' 8 the amount. It takes the yellow heading style.
                C1FlexGrid3(C1FlexGrid3.Row, 4) = Val(StrCashSalesCountI)
                C1FlexGrid3(C1FlexGrid3.Row, 5) = Val(StrCashSalesCountR)
                C1FlexGrid3(C1FlexGrid3.Row, 8) = Format(Val(StrCashSalesTotalI), "0.00")
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStylecol)
                Next
            End If
            ' ConnectionState.Closed is 0, so If State treats any other state as true and closes
            ' the connection.
            If SKSqlConn.State Then SKSqlConn.Close()

            ' Second section: every line in SalesReturn for the same staff and date, summed per
            ' bill. There is no sign change, no pieces filter and no temporary-table half.
            CREDITSALES = "select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=S.TCuscode) CusName,RecIssNo BillNo,Rdate,Node_ID,count(*) Cnt,isnull(sum(Pieces),0) Pieces,isnull(sum(Amount),0) Amount,isnull(sum(Tax),0) Tax,isnull(sum(Total),0) Total,RefNo,YearControl,S.TCusCode,branch,CashCounterCode from SalesReturn S where isnull(de,'')<>'Y' and upstaff=@UpStaff and RDate=@RDate "
            CREDITSALES = CREDITSALES & " group by CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,RefNo,YearControl"
            CREDITSALES = CREDITSALES & " order by RecIssNo "
            ' The first section's connection is already closed. Reassigning SKSqlConn opens a new
            ' one for the SalesReturn query.
            SKSqlConn = New SqlConnection(TranStr)
            SKSqlConn.Open()
            DsCus = New DataTable
            DaCus = New SqlDataAdapter(CREDITSALES, SKSqlConn)
            ' The parameters are built exactly as in the first section, so the grand total below
            ' covers one staff and one date.
            DaCus.SelectCommand.Parameters.AddWithValue("@UpStaff", CStr(Val(Mid(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), InStr(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), "`") + 1))))
            DaCus.SelectCommand.Parameters.AddWithValue("@RDate", Trim(Newdayx))
            DaCus.Fill(DsCus)
            ' Only the section sums are reset here, which lets the grand total span both sections.
            ' An exchange total of 450 and a return total of 300 give section totals of 450 and
            ' 300 and a grand total of 750.
            s = 0
            StrCashSalesTotalI = 0
            StrCashSalesTotalP = 0
            StrCashSalesCountI = 0
            StrCashSalesCountR = 0
            ' As in the first section, headings appear only when SalesReturn has matching bills.
            If DsCus.Rows.Count > 0 Then

                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "SALES RETURN"
                C1FlexGrid3(C1FlexGrid3.Row, 1) = ""
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStyle)
                Next

                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "Name"
                C1FlexGrid3(C1FlexGrid3.Row, 1) = "BillNo"
                C1FlexGrid3(C1FlexGrid3.Row, 2) = "Date"
                C1FlexGrid3(C1FlexGrid3.Row, 3) = "NodeId"
                C1FlexGrid3(C1FlexGrid3.Row, 4) = "Count"
                C1FlexGrid3(C1FlexGrid3.Row, 5) = "Pieces"
                C1FlexGrid3(C1FlexGrid3.Row, 6) = "Amount"
                C1FlexGrid3(C1FlexGrid3.Row, 7) = "Tax"
                C1FlexGrid3(C1FlexGrid3.Row, 8) = "Total"
                C1FlexGrid3(C1FlexGrid3.Row, 9) = "RefNo"
                C1FlexGrid3(C1FlexGrid3.Row, 10) = "YearControl"
                C1FlexGrid3(C1FlexGrid3.Row, 11) = "TCusCode"
                C1FlexGrid3(C1FlexGrid3.Row, 12) = "Branch"
                C1FlexGrid3(C1FlexGrid3.Row, 13) = "CashCounter"
                C1FlexGrid3(C1FlexGrid3.Row, 14) = "Type"
                C1FlexGrid3(C1FlexGrid3.Row, 15) = "RecIss"
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStylecol)
                Next
            End If
            Do While s < DsCus.Rows.Count

                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1

                C1FlexGrid3(C1FlexGrid3.Row, 0) = Trim((DsCus.Rows(s).Item("CusName") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 1) = Val(Trim((DsCus.Rows(s).Item("BillNo") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 2) = IIf(DsCus.Rows(s).Item("rdate") & "" = "", "", Format(DsCus.Rows(s).Item("rdate"), "dd/MMM/yyyy"))
                C1FlexGrid3(C1FlexGrid3.Row, 3) = Trim((DsCus.Rows(s).Item("Node_Id") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 4) = Val(Trim((DsCus.Rows(s).Item("cnt") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 5) = Val(Trim((DsCus.Rows(s).Item("Pieces") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 6) = Format(Val(Trim((DsCus.Rows(s).Item("Amount") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 7) = Format(Val(Trim((DsCus.Rows(s).Item("Tax") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 8) = Format(Val(Trim((DsCus.Rows(s).Item("Total") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 9) = Val(Trim((DsCus.Rows(s).Item("RefNo") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 10) = Trim((DsCus.Rows(s).Item("YearControl") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 11) = Val(Trim((DsCus.Rows(s).Item("TCusCode") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 12) = Val(Trim((DsCus.Rows(s).Item("Branch") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 13) = Trim((DsCus.Rows(s).Item("Cashcountercode") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 14) = "SR"
                C1FlexGrid3(C1FlexGrid3.Row, 15) = ""


                ' TotalQR keeps the first section's amount and adds these bills on top of it.
                StrCashSalesTotalI = StrCashSalesTotalI + Val(C1FlexGrid3(C1FlexGrid3.Row, 8))

                StrCashSalesTotalQR = StrCashSalesTotalQR + Val(C1FlexGrid3(C1FlexGrid3.Row, 8))

                StrCashSalesCountI = StrCashSalesCountI + Val(C1FlexGrid3(C1FlexGrid3.Row, 4))

                StrCashSalesCountQR = StrCashSalesCountQR + Val(C1FlexGrid3(C1FlexGrid3.Row, 4))
                StrCashSalesCountR = StrCashSalesCountR + Val(C1FlexGrid3(C1FlexGrid3.Row, 5))

                StrCashSalesTotalR = StrCashSalesTotalR + Val(C1FlexGrid3(C1FlexGrid3.Row, 5))

                s = s + 1
            Loop

            If Val(StrCashSalesTotalI) <> 0 Or Val(StrCashSalesCountI) <> 0 Or Val(StrCashSalesCountR) <> 0 Then
                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "Total"
                C1FlexGrid3(C1FlexGrid3.Row, 4) = Val(StrCashSalesCountI)
                C1FlexGrid3(C1FlexGrid3.Row, 5) = Val(StrCashSalesCountR)
                C1FlexGrid3(C1FlexGrid3.Row, 8) = Format(Val(StrCashSalesTotalI), "0.00")
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStylecol)
                Next
            End If
            ' The cyan grand total row holds CountQR, the line count of both sections, in column
            ' 4; TotalR, their pieces, in column 5; and TotalQR, their amount, in column 8. When
            ' only one section returned bills, it repeats that section's Total figures.
            If Val(StrCashSalesTotalQR) <> 0 Or Val(StrCashSalesCountQR) <> 0 Or Val(StrCashSalesTotalR) <> 0 Then
                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "Total"
                C1FlexGrid3(C1FlexGrid3.Row, 4) = Val(StrCashSalesCountQR)
                C1FlexGrid3(C1FlexGrid3.Row, 5) = Val(StrCashSalesTotalR)
                C1FlexGrid3(C1FlexGrid3.Row, 8) = Format(Val(StrCashSalesTotalQR), "0.00")
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStyle2)
                Next
            End If
            ' Closes the SalesReturn connection before the grid is shown.
            If SKSqlConn.State Then SKSqlConn.Close()

            ' Rows are added only together with fetched bills, so a count below 1 means both
            ' sections were empty.
            If C1FlexGrid3.Rows.Count < 1 Then
                MsgBox("No Record Found")
                C1FlexGrid3.Visible = False
            Else
                ' Any non-empty result has at least four rows (title, headings, one bill, Total),
                ' so two rows are frozen. When the first section is empty, the frozen rows are the
                ' SalesReturn title and headings.
                C1FlexGrid3.Row = 0
                If C1FlexGrid3.Rows.Count > 2 Then
                    C1FlexGrid3.Rows.Fixed = 2

                End If
                C1FlexGrid3.Visible = True
                C1FlexGrid3.Focus()
            End If

        ''CREDIT SALES''-------------------------------------------------------------------------------------------------------------------------------------------------------------------
        ElseIf UCase(Trim(C1FlexGrid2.Item(0, C1FlexGrid2.Col))) = "CREDIT SALES" Then
            ' Credit sales: collection rows flagged CR for the staff and date, joined to a
            ' per-bill sales aggregate. Pieces, Amount and Tax come from that aggregate. Total is
            ' the net of the bill's collection amounts: RECISS 'I' adds and any other value
            ' subtracts, so 500.00 issued and 200.00 received give 300.00. Cnt counts collection
            ' rows, not sale lines.
            CREDITSALES = "select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=c.TCuscode) CusName,c.RecIssNo BillNo,c.Rdate,c.Node_ID,count(*) Cnt,S.Pieces,S.Amount,S.Tax,isnull(sum(CASE WHEN RECISS='I' THEN C.AMOUNT ELSE -C.AMOUNT END),0) Total,c.RefNo,c.YearControl,c.TCusCode,c.branch,c.CashCounterCode from collection C "
            ' The join matches on seven bill keys: RefNo, YearControl, RecIssNo, Branch, Rdate,
            ' cash counter and node. A collection row without a matching sales bill for the same
            ' staff and date is dropped by the inner join.
            CREDITSALES = CREDITSALES & " inner join (select SUM(PIECES) PIECES,SUM(AMOUNT) AMOUNT,SUM(TAX) TAX,RefNo,yearcontrol,RecIssNo,Branch,Rdate,cashcountercode,node_id  from sales where isnull(de,'')<>'Y' and RDate=@RDate and upstaff=@UpStaff GROUP BY REFNO,YEARCONTROL,RECISSNO,BRANCH,RDATE,CASHCOUNTERCODE,NODE_ID) S on C.RefNo=S.RefNo and c.yearcontrol=S.yearcontrol and C.RecIssNo=S.RecIssNo and C.Branch=S.Branch and C.Rdate=S.Rdate and C.cashcountercode=s.cashcountercode and c.node_id=s.node_id "
            ' S.PIECES, S.AMOUNT and S.TAX are in the group by so they can be selected without
            ' aggregating. The aggregate has one row per bill key, so each bill's sale figures
            ' appear once however many collection rows it has.
            CREDITSALES = CREDITSALES & " where isnull(c.de,'')<>'Y'  and c.upstaff=@UpStaff and c.RDate=@RDate and c.flag='CR' group by c.CashCounterCode,c.branch,c.RecIssNo,c.Rdate,c.Node_ID,c.TCusCode,c.RefNo,c.YearControl,S.PIECES,S.AMOUNT,S.TAX "
            ' The collectionTmp half joins only to salesTmp, so permanent and temporary rows are
            ' never paired with each other.
            CREDITSALES = CREDITSALES & " union all select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=c.TCuscode) CusName,c.RecIssNo BillNo,c.Rdate,c.Node_ID,count(*) Cnt,S.Pieces,S.Amount,S.Tax,isnull(sum(CASE WHEN RECISS='I' THEN C.AMOUNT ELSE -C.AMOUNT END),0) Total,c.RefNo,c.YearControl,c.TCusCode,c.branch,c.CashCounterCode from collectionTmp C "
            CREDITSALES = CREDITSALES & " inner join (select SUM(PIECES) PIECES,SUM(AMOUNT) AMOUNT,SUM(TAX) TAX,RefNo,yearcontrol,RecIssNo,Branch,Rdate,cashcountercode,node_id  from salesTmp where isnull(de,'')<>'Y' and RDate=@RDate and upstaff=@UpStaff GROUP BY REFNO,YEARCONTROL,RECISSNO,BRANCH,RDATE,CASHCOUNTERCODE,NODE_ID) S on C.RefNo=S.RefNo and c.yearcontrol=S.yearcontrol and C.RecIssNo=S.RecIssNo and C.Branch=S.Branch and C.Rdate=S.Rdate and C.cashcountercode=s.cashcountercode and c.node_id=s.node_id "
            ' The final order by sorts the whole union by bill number.
            CREDITSALES = CREDITSALES & " where isnull(c.de,'')<>'Y'  and c.upstaff=@UpStaff and c.RDate=@RDate and c.flag='CR' group by c.CashCounterCode,c.branch,c.RecIssNo,c.Rdate,c.Node_ID,c.TCusCode,c.RefNo,c.YearControl,S.PIECES,S.AMOUNT,S.TAX order by c.RecIssNo "
            SKSqlConn = New SqlConnection(TranStr)
            SKSqlConn.Open()
            DsCus = New DataTable
            DaCus = New SqlDataAdapter(CREDITSALES, SKSqlConn)
            ' Uses the same backtick parsing of the clicked row's first cell as the sales-return
            ' branch.
            DaCus.SelectCommand.Parameters.AddWithValue("@UpStaff", CStr(Val(Mid(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), InStr(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), "`") + 1))))
            DaCus.SelectCommand.Parameters.AddWithValue("@RDate", Trim(Newdayx))
            DaCus.Fill(DsCus)
            s = 0
            StrCashSalesTotalI = 0
            StrCashSalesTotalP = 0
            StrCashSalesCountI = 0
            StrCashSalesCountR = 0
            ' Headings are added only when bills were found, so an empty result leaves the grid
            ' with no rows.
            If DsCus.Rows.Count > 0 Then
                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStyle)
                Next
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "CREDIT SALES"
                C1FlexGrid3(C1FlexGrid3.Row, 1) = ""
                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "Name"
                C1FlexGrid3(C1FlexGrid3.Row, 1) = "BillNo"
                C1FlexGrid3(C1FlexGrid3.Row, 2) = "Date"
                C1FlexGrid3(C1FlexGrid3.Row, 3) = "NodeId"
                C1FlexGrid3(C1FlexGrid3.Row, 4) = "Count"
                C1FlexGrid3(C1FlexGrid3.Row, 5) = "Pieces"
                C1FlexGrid3(C1FlexGrid3.Row, 6) = "Amount"
                C1FlexGrid3(C1FlexGrid3.Row, 7) = "Tax"
                C1FlexGrid3(C1FlexGrid3.Row, 8) = "Total"
                C1FlexGrid3(C1FlexGrid3.Row, 9) = "RefNo"
                C1FlexGrid3(C1FlexGrid3.Row, 10) = "YearControl"
                C1FlexGrid3(C1FlexGrid3.Row, 11) = "TCusCode"
                C1FlexGrid3(C1FlexGrid3.Row, 12) = "Branch"
                C1FlexGrid3(C1FlexGrid3.Row, 13) = "CashCounter"
                C1FlexGrid3(C1FlexGrid3.Row, 14) = "Type"
                C1FlexGrid3(C1FlexGrid3.Row, 15) = "RecIss"
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStylecol)
                Next
            End If
            ' One row per bill, filled in the same column order as the sales-return rows.
            Do While s < DsCus.Rows.Count

                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1

                C1FlexGrid3(C1FlexGrid3.Row, 0) = Trim((DsCus.Rows(s).Item("CusName") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 1) = Val(Trim((DsCus.Rows(s).Item("Billno") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 2) = IIf(DsCus.Rows(s).Item("rdate") & "" = "", "", Format(DsCus.Rows(s).Item("rdate"), "dd/MMM/yyyy"))
                C1FlexGrid3(C1FlexGrid3.Row, 3) = Trim((DsCus.Rows(s).Item("Node_Id") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 4) = Val(Trim((DsCus.Rows(s).Item("cnt") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 5) = Val(Trim((DsCus.Rows(s).Item("Pieces") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 6) = Format(Val(Trim((DsCus.Rows(s).Item("Amount") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 7) = Format(Val(Trim((DsCus.Rows(s).Item("Tax") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 8) = Format(Val(Trim((DsCus.Rows(s).Item("Total") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 9) = Val(Trim((DsCus.Rows(s).Item("RefNo") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 10) = Trim((DsCus.Rows(s).Item("YearControl") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 11) = Val(Trim((DsCus.Rows(s).Item("TCusCode") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 12) = Val(Trim((DsCus.Rows(s).Item("Branch") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 13) = Trim((DsCus.Rows(s).Item("Cashcountercode") & ""))
                ' The Type column carries the category name: CREDIT SALES here, and CARD SALES or
                ' CASH SALES in the next branches.
                C1FlexGrid3(C1FlexGrid3.Row, 14) = "CREDIT SALES"
                C1FlexGrid3(C1FlexGrid3.Row, 15) = ""


                ' TotalQR, CountQR and TotalR also accumulate here, but this branch writes no
                ' grand total row. Only the section Total row uses the sums.
                StrCashSalesTotalI = StrCashSalesTotalI + Val(C1FlexGrid3(C1FlexGrid3.Row, 8))

                StrCashSalesTotalQR = StrCashSalesTotalQR + Val(C1FlexGrid3(C1FlexGrid3.Row, 8))

                StrCashSalesCountI = StrCashSalesCountI + Val(C1FlexGrid3(C1FlexGrid3.Row, 4))

                StrCashSalesCountQR = StrCashSalesCountQR + Val(C1FlexGrid3(C1FlexGrid3.Row, 4))
                StrCashSalesCountR = StrCashSalesCountR + Val(C1FlexGrid3(C1FlexGrid3.Row, 5))

                StrCashSalesTotalR = StrCashSalesTotalR + Val(C1FlexGrid3(C1FlexGrid3.Row, 5))

                s = s + 1
            Loop

            ' Because Cnt is at least 1 per bill, this Total row appears whenever the query
            ' returned any bill.
            If Val(StrCashSalesTotalI) <> 0 Or Val(StrCashSalesCountI) <> 0 Or Val(StrCashSalesCountR) <> 0 Then
                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "Total"
                C1FlexGrid3(C1FlexGrid3.Row, 4) = Val(StrCashSalesCountI)
                C1FlexGrid3(C1FlexGrid3.Row, 5) = Val(StrCashSalesCountR)
                C1FlexGrid3(C1FlexGrid3.Row, 8) = Format(Val(StrCashSalesTotalI), "0.00")
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStylecol)
                Next
            End If
            If SKSqlConn.State Then SKSqlConn.Close()

            ' With a single section, a count below 1 means the query found nothing.
            If C1FlexGrid3.Rows.Count < 1 Then
                MsgBox("No Record Found")
                C1FlexGrid3.Visible = False
            Else
                C1FlexGrid3.Row = 0
                ' A found result has at least four rows, so the title and heading rows are frozen.
                If C1FlexGrid3.Rows.Count > 2 Then
                    C1FlexGrid3.Rows.Fixed = 2

                End If
                C1FlexGrid3.Visible = True
                C1FlexGrid3.Focus()
            End If

        ''CARD SALES''-------------------------------------------------------------------------------------------------------------------------------------------------------------------
        ElseIf UCase(Trim(C1FlexGrid2.Item(0, C1FlexGrid2.Col))) = "CARD SALES" Then
            ' Card sales use the same join and net-total rule as credit sales. Only the collection
            ' flag differs: 'R' instead of 'CR', in both the permanent and temporary halves.
            CREDITSALES = "select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=c.TCuscode) CusName,c.RecIssNo BillNo,c.Rdate,c.Node_ID,count(*) Cnt,S.Pieces,S.Amount,S.Tax,isnull(sum(CASE WHEN RECISS='I' THEN C.AMOUNT ELSE -C.AMOUNT END),0) Total,c.RefNo,c.YearControl,c.TCusCode,c.branch,c.CashCounterCode from collection C "
            CREDITSALES = CREDITSALES & " inner join (select SUM(PIECES) PIECES,SUM(AMOUNT) AMOUNT,SUM(TAX) TAX,RefNo,yearcontrol,RecIssNo,Branch,Rdate,cashcountercode,node_id  from sales where isnull(de,'')<>'Y' and RDate=@RDate and upstaff=@UpStaff GROUP BY REFNO,YEARCONTROL,RECISSNO,BRANCH,RDATE,CASHCOUNTERCODE,NODE_ID) S on C.RefNo=S.RefNo and c.yearcontrol=S.yearcontrol and C.RecIssNo=S.RecIssNo and C.Branch=S.Branch and C.Rdate=S.Rdate and C.cashcountercode=s.cashcountercode and c.node_id=s.node_id "
            CREDITSALES = CREDITSALES & " where isnull(c.de,'')<>'Y'  and c.upstaff=@UpStaff and c.RDate=@RDate and c.flag='R' group by c.CashCounterCode,c.branch,c.RecIssNo,c.Rdate,c.Node_ID,c.TCusCode,c.RefNo,c.YearControl,S.PIECES,S.AMOUNT,S.TAX "
            CREDITSALES = CREDITSALES & " union all select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=c.TCuscode) CusName,c.RecIssNo BillNo,c.Rdate,c.Node_ID,count(*) Cnt,S.Pieces,S.Amount,S.Tax,isnull(sum(CASE WHEN RECISS='I' THEN C.AMOUNT ELSE -C.AMOUNT END),0) Total,c.RefNo,c.YearControl,c.TCusCode,c.branch,c.CashCounterCode from collectionTmp C "
            CREDITSALES = CREDITSALES & " inner join (select SUM(PIECES) PIECES,SUM(AMOUNT) AMOUNT,SUM(TAX) TAX,RefNo,yearcontrol,RecIssNo,Branch,Rdate,cashcountercode,node_id  from salesTmp where isnull(de,'')<>'Y' and RDate=@RDate and upstaff=@UpStaff GROUP BY REFNO,YEARCONTROL,RECISSNO,BRANCH,RDATE,CASHCOUNTERCODE,NODE_ID) S on C.RefNo=S.RefNo and c.yearcontrol=S.yearcontrol and C.RecIssNo=S.RecIssNo and C.Branch=S.Branch and C.Rdate=S.Rdate and C.cashcountercode=s.cashcountercode and c.node_id=s.node_id "
            CREDITSALES = CREDITSALES & " where isnull(c.de,'')<>'Y'  and c.upstaff=@UpStaff and c.RDate=@RDate and c.flag='R' group by c.CashCounterCode,c.branch,c.RecIssNo,c.Rdate,c.Node_ID,c.TCusCode,c.RefNo,c.YearControl,S.PIECES,S.AMOUNT,S.TAX order by c.RecIssNo "
            SKSqlConn = New SqlConnection(TranStr)
            SKSqlConn.Open()
            DsCus = New DataTable
            DaCus = New SqlDataAdapter(CREDITSALES, SKSqlConn)
            ' Same staff and date parameters as the other C1FlexGrid3 branches.
            DaCus.SelectCommand.Parameters.AddWithValue("@UpStaff", CStr(Val(Mid(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), InStr(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), "`") + 1))))
            DaCus.SelectCommand.Parameters.AddWithValue("@RDate", Trim(Newdayx))
            DaCus.Fill(DsCus)
            s = 0
            StrCashSalesTotalI = 0
            StrCashSalesTotalP = 0
            StrCashSalesCountI = 0
            StrCashSalesCountR = 0
            If DsCus.Rows.Count > 0 Then

                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStyle)
                Next
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "CARD SALES"
                C1FlexGrid3(C1FlexGrid3.Row, 1) = ""
                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "Name"
                C1FlexGrid3(C1FlexGrid3.Row, 1) = "BillNo"
                C1FlexGrid3(C1FlexGrid3.Row, 2) = "Date"
                C1FlexGrid3(C1FlexGrid3.Row, 3) = "NodeId"
                C1FlexGrid3(C1FlexGrid3.Row, 4) = "Count"
                C1FlexGrid3(C1FlexGrid3.Row, 5) = "Pieces"
                C1FlexGrid3(C1FlexGrid3.Row, 6) = "Amount"
                C1FlexGrid3(C1FlexGrid3.Row, 7) = "Tax"
                C1FlexGrid3(C1FlexGrid3.Row, 8) = "Total"
                C1FlexGrid3(C1FlexGrid3.Row, 9) = "RefNo"
                C1FlexGrid3(C1FlexGrid3.Row, 10) = "YearControl"
                C1FlexGrid3(C1FlexGrid3.Row, 11) = "TCusCode"
                C1FlexGrid3(C1FlexGrid3.Row, 12) = "Branch"
                C1FlexGrid3(C1FlexGrid3.Row, 13) = "CashCounter"
                C1FlexGrid3(C1FlexGrid3.Row, 14) = "Type"
                C1FlexGrid3(C1FlexGrid3.Row, 15) = "RecIss"
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStylecol)
                Next
            End If
            ' Rows are filled exactly as in the credit branch, with CARD SALES in the Type column.
            Do While s < DsCus.Rows.Count

                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1

                C1FlexGrid3(C1FlexGrid3.Row, 0) = Trim((DsCus.Rows(s).Item("CusName") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 1) = Val(Trim((DsCus.Rows(s).Item("Billno") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 2) = IIf(DsCus.Rows(s).Item("rdate") & "" = "", "", Format(DsCus.Rows(s).Item("rdate"), "dd/MMM/yyyy"))
                C1FlexGrid3(C1FlexGrid3.Row, 3) = Trim((DsCus.Rows(s).Item("Node_Id") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 4) = Val(Trim((DsCus.Rows(s).Item("cnt") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 5) = Val(Trim((DsCus.Rows(s).Item("Pieces") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 6) = Format(Val(Trim((DsCus.Rows(s).Item("Amount") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 7) = Format(Val(Trim((DsCus.Rows(s).Item("Tax") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 8) = Format(Val(Trim((DsCus.Rows(s).Item("Total") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 9) = Val(Trim((DsCus.Rows(s).Item("RefNo") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 10) = Trim((DsCus.Rows(s).Item("YearControl") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 11) = Val(Trim((DsCus.Rows(s).Item("TCusCode") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 12) = Val(Trim((DsCus.Rows(s).Item("Branch") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 13) = Trim((DsCus.Rows(s).Item("Cashcountercode") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 14) = "CARD SALES"
                C1FlexGrid3(C1FlexGrid3.Row, 15) = ""


                StrCashSalesTotalI = StrCashSalesTotalI + Val(C1FlexGrid3(C1FlexGrid3.Row, 8))

                StrCashSalesTotalQR = StrCashSalesTotalQR + Val(C1FlexGrid3(C1FlexGrid3.Row, 8))

                StrCashSalesCountI = StrCashSalesCountI + Val(C1FlexGrid3(C1FlexGrid3.Row, 4))

                StrCashSalesCountQR = StrCashSalesCountQR + Val(C1FlexGrid3(C1FlexGrid3.Row, 4))
                StrCashSalesCountR = StrCashSalesCountR + Val(C1FlexGrid3(C1FlexGrid3.Row, 5))

                StrCashSalesTotalR = StrCashSalesTotalR + Val(C1FlexGrid3(C1FlexGrid3.Row, 5))

                s = s + 1
            Loop

            ' Shown whenever the query returned bills, since each bill adds at least 1 to CountI.
            If Val(StrCashSalesTotalI) <> 0 Or Val(StrCashSalesCountI) <> 0 Or Val(StrCashSalesCountR) <> 0 Then
                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "Total"
                C1FlexGrid3(C1FlexGrid3.Row, 4) = Val(StrCashSalesCountI)
                C1FlexGrid3(C1FlexGrid3.Row, 5) = Val(StrCashSalesCountR)
                C1FlexGrid3(C1FlexGrid3.Row, 8) = Format(Val(StrCashSalesTotalI), "0.00")
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStylecol)
                Next
            End If
            If SKSqlConn.State Then SKSqlConn.Close()

            If C1FlexGrid3.Rows.Count < 1 Then
                MsgBox("No Record Found")
                C1FlexGrid3.Visible = False
            Else
                C1FlexGrid3.Row = 0
                If C1FlexGrid3.Rows.Count > 2 Then
                    C1FlexGrid3.Rows.Fixed = 2

                End If
                C1FlexGrid3.Visible = True
                C1FlexGrid3.Focus()
            End If

        ''CASH SALES''-------------------------------------------------------------------------------------------------------------------------------------------------------------------
        ElseIf UCase(Trim(C1FlexGrid2.Item(0, C1FlexGrid2.Col))) = "CASH SALES" Then
            ' Cash sales: the same query with collection flag 'C'. A bill whose collection rows
            ' carry several of these flags appears under each matching category. Each time it
            ' shows the whole bill's sales aggregate, but Total covers only that flag's collection
            ' amounts.
            CREDITSALES = "select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=c.TCuscode) CusName,c.RecIssNo BillNo,c.Rdate,c.Node_ID,count(*) Cnt,S.Pieces,S.Amount,S.Tax,isnull(sum(CASE WHEN RECISS='I' THEN C.AMOUNT ELSE -C.AMOUNT END),0) Total,c.RefNo,c.YearControl,c.TCusCode,c.branch,c.CashCounterCode from collection C "
            CREDITSALES = CREDITSALES & " inner join (select SUM(PIECES) PIECES,SUM(AMOUNT) AMOUNT,SUM(TAX) TAX,RefNo,yearcontrol,RecIssNo,Branch,Rdate,cashcountercode,node_id  from sales where isnull(de,'')<>'Y' and RDate=@RDate and upstaff=@UpStaff GROUP BY REFNO,YEARCONTROL,RECISSNO,BRANCH,RDATE,CASHCOUNTERCODE,NODE_ID) S on C.RefNo=S.RefNo and c.yearcontrol=S.yearcontrol and C.RecIssNo=S.RecIssNo and C.Branch=S.Branch and C.Rdate=S.Rdate and C.cashcountercode=s.cashcountercode and c.node_id=s.node_id "
            CREDITSALES = CREDITSALES & " where isnull(c.de,'')<>'Y'  and c.upstaff=@UpStaff and c.RDate=@RDate and c.flag='C' group by c.CashCounterCode,c.branch,c.RecIssNo,c.Rdate,c.Node_ID,c.TCusCode,c.RefNo,c.YearControl,S.PIECES,S.AMOUNT,S.TAX  "
            CREDITSALES = CREDITSALES & " union all select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=c.TCuscode) CusName,c.RecIssNo BillNo,c.Rdate,c.Node_ID,count(*) Cnt,S.Pieces,S.Amount,S.Tax,isnull(sum(CASE WHEN RECISS='I' THEN C.AMOUNT ELSE -C.AMOUNT END),0) Total,c.RefNo,c.YearControl,c.TCusCode,c.branch,c.CashCounterCode from collectionTmp C "
            CREDITSALES = CREDITSALES & " inner join (select SUM(PIECES) PIECES,SUM(AMOUNT) AMOUNT,SUM(TAX) TAX,RefNo,yearcontrol,RecIssNo,Branch,Rdate,cashcountercode,node_id  from salesTmp where isnull(de,'')<>'Y' and RDate=@RDate and upstaff=@UpStaff GROUP BY REFNO,YEARCONTROL,RECISSNO,BRANCH,RDATE,CASHCOUNTERCODE,NODE_ID) S on C.RefNo=S.RefNo and c.yearcontrol=S.yearcontrol and C.RecIssNo=S.RecIssNo and C.Branch=S.Branch and C.Rdate=S.Rdate and C.cashcountercode=s.cashcountercode and c.node_id=s.node_id "
            CREDITSALES = CREDITSALES & " where isnull(c.de,'')<>'Y'  and c.upstaff=@UpStaff and c.RDate=@RDate and c.flag='C' group by c.CashCounterCode,c.branch,c.RecIssNo,c.Rdate,c.Node_ID,c.TCusCode,c.RefNo,c.YearControl,S.PIECES,S.AMOUNT,S.TAX order by c.RecIssNo "
            SKSqlConn = New SqlConnection(TranStr)
            SKSqlConn.Open()
            DsCus = New DataTable
            DaCus = New SqlDataAdapter(CREDITSALES, SKSqlConn)
            DaCus.SelectCommand.Parameters.AddWithValue("@UpStaff", CStr(Val(Mid(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), InStr(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), "`") + 1))))
            DaCus.SelectCommand.Parameters.AddWithValue("@RDate", Trim(Newdayx))
            ' Staff and date are again the only parameters; the flag is fixed in the SQL text.
            DaCus.Fill(DsCus)
            s = 0
            StrCashSalesTotalI = 0
            StrCashSalesTotalP = 0
            StrCashSalesCountI = 0
            StrCashSalesCountR = 0
            If DsCus.Rows.Count > 0 Then
                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStyle)
                Next
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "CASH SALES"
                C1FlexGrid3(C1FlexGrid3.Row, 1) = ""
                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "Name"
                C1FlexGrid3(C1FlexGrid3.Row, 1) = "BillNo"
                C1FlexGrid3(C1FlexGrid3.Row, 2) = "Date"
                C1FlexGrid3(C1FlexGrid3.Row, 3) = "NodeId"
                C1FlexGrid3(C1FlexGrid3.Row, 4) = "Count"
                C1FlexGrid3(C1FlexGrid3.Row, 5) = "Pieces"
                C1FlexGrid3(C1FlexGrid3.Row, 6) = "Amount"
                C1FlexGrid3(C1FlexGrid3.Row, 7) = "Tax"
                C1FlexGrid3(C1FlexGrid3.Row, 8) = "Total"
                C1FlexGrid3(C1FlexGrid3.Row, 9) = "RefNo"
                C1FlexGrid3(C1FlexGrid3.Row, 10) = "YearControl"
                C1FlexGrid3(C1FlexGrid3.Row, 11) = "TCusCode"
                C1FlexGrid3(C1FlexGrid3.Row, 12) = "Branch"
                C1FlexGrid3(C1FlexGrid3.Row, 13) = "CashCounter"
                C1FlexGrid3(C1FlexGrid3.Row, 14) = "Type"
                C1FlexGrid3(C1FlexGrid3.Row, 15) = "RecIss"
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStylecol)
                Next
            End If
            ' One row per bill, filled as in the credit and card branches.
            Do While s < DsCus.Rows.Count

                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1

                C1FlexGrid3(C1FlexGrid3.Row, 0) = Trim((DsCus.Rows(s).Item("CusName") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 1) = Val(Trim((DsCus.Rows(s).Item("Billno") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 2) = IIf(DsCus.Rows(s).Item("rdate") & "" = "", "", Format(DsCus.Rows(s).Item("rdate"), "dd/MMM/yyyy"))
                C1FlexGrid3(C1FlexGrid3.Row, 3) = Trim((DsCus.Rows(s).Item("Node_Id") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 4) = Val(Trim((DsCus.Rows(s).Item("cnt") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 5) = Val(Trim((DsCus.Rows(s).Item("Pieces") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 6) = Format(Val(Trim((DsCus.Rows(s).Item("Amount") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 7) = Format(Val(Trim((DsCus.Rows(s).Item("Tax") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 8) = Format(Val(Trim((DsCus.Rows(s).Item("Total") & ""))), "0.00")
                C1FlexGrid3(C1FlexGrid3.Row, 9) = Val(Trim((DsCus.Rows(s).Item("RefNo") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 10) = Trim((DsCus.Rows(s).Item("YearControl") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 11) = Val(Trim((DsCus.Rows(s).Item("TCusCode") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 12) = Val(Trim((DsCus.Rows(s).Item("Branch") & "")))
                C1FlexGrid3(C1FlexGrid3.Row, 13) = Trim((DsCus.Rows(s).Item("Cashcountercode") & ""))
                C1FlexGrid3(C1FlexGrid3.Row, 14) = "CASH SALES"
                C1FlexGrid3(C1FlexGrid3.Row, 15) = ""


                StrCashSalesTotalI = StrCashSalesTotalI + Val(C1FlexGrid3(C1FlexGrid3.Row, 8))

                StrCashSalesTotalQR = StrCashSalesTotalQR + Val(C1FlexGrid3(C1FlexGrid3.Row, 8))

                StrCashSalesCountI = StrCashSalesCountI + Val(C1FlexGrid3(C1FlexGrid3.Row, 4))

                StrCashSalesCountQR = StrCashSalesCountQR + Val(C1FlexGrid3(C1FlexGrid3.Row, 4))
                StrCashSalesCountR = StrCashSalesCountR + Val(C1FlexGrid3(C1FlexGrid3.Row, 5))

                StrCashSalesTotalR = StrCashSalesTotalR + Val(C1FlexGrid3(C1FlexGrid3.Row, 5))

                s = s + 1
            Loop

            ' Shown whenever bills were found, as every bill's Cnt is at least 1.
            If Val(StrCashSalesTotalI) <> 0 Or Val(StrCashSalesCountI) <> 0 Or Val(StrCashSalesCountR) <> 0 Then
                C1FlexGrid3.Rows.Count = C1FlexGrid3.Rows.Count + 1
                C1FlexGrid3.Row = C1FlexGrid3.Rows.Count - 1
                C1FlexGrid3(C1FlexGrid3.Row, 0) = "Total"
                C1FlexGrid3(C1FlexGrid3.Row, 4) = Val(StrCashSalesCountI)
                C1FlexGrid3(C1FlexGrid3.Row, 5) = Val(StrCashSalesCountR)
                C1FlexGrid3(C1FlexGrid3.Row, 8) = Format(Val(StrCashSalesTotalI), "0.00")
                For mdate = 0 To C1FlexGrid3.Cols.Count - 1
                    C1FlexGrid3.SetCellStyle(C1FlexGrid3.Rows.Count - 1, mdate, RStylecol)
                Next
            End If
            If SKSqlConn.State Then SKSqlConn.Close()

            ' With nothing found, the grid is hidden and a message is shown. Otherwise the title
            ' and heading rows are frozen and the grid gets focus.
            If C1FlexGrid3.Rows.Count < 1 Then
                MsgBox("No Record Found")
                C1FlexGrid3.Visible = False
            Else
                C1FlexGrid3.Row = 0
                If C1FlexGrid3.Rows.Count > 2 Then
                    C1FlexGrid3.Rows.Fixed = 2

                End If
                C1FlexGrid3.Visible = True
                C1FlexGrid3.Focus()
            End If

        ''Payment''---------------------------------------------
        ElseIf UCase(Trim(C1FlexGrid2.Item(0, C1FlexGrid2.Col))) = "PAYMENT" Then
            ' The payment drill-down uses C1FlexGrid1 with six columns: name in column 1 (250),
            ' bill number in 3 (75), and amounts in 4 and 5 (100 and 125). Columns 0 and 2 have
            ' width 0. Three heading rows come first: the date, a blue title, and yellow column
            ' headings.
            Dim strp As String
            C1FlexGrid1.Clear()
            C1FlexGrid1.Rows.Count = 0
            C1FlexGrid1.Cols.Count = 0
            C1FlexGrid1.Cols.Count = 6
            ' The pay totals are cleared before the loop and read only after it. This handler adds
            ' nothing to them in between, so their values come from the per-bill calls inside the
            ' loop.
            StrPayTotalC = Nothing
            StrPayTotalD = Nothing
            C1FlexGrid1.Visible = True
            If C1FlexGrid2.Row <= 0 Then Exit Sub
            ' Newdayx is computed again from the same date cell, which gives the same dd/MMM/yyyy
            ' text used for @RDate.
            If SKDateMachineNew(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 1))) Then Newdayx = Format(chkdate, "dd/MMM/yyyy") Else Exit Sub
            Dim CusStyle8 As C1.Win.C1FlexGrid.CellStyle = Nothing
            C1FlexGrid1.Width = 575
            C1FlexGrid1.Cols(0).Width = 0
            C1FlexGrid1.Cols(1).Width = 250
            C1FlexGrid1.Cols(2).Width = 0
            C1FlexGrid1.Cols(3).Width = 75
            C1FlexGrid1.Cols(4).Width = 100
            C1FlexGrid1.Cols(5).Width = 125
            C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
            ' Row 0 shows the drilled-into date in the first visible column.
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Newdayx
            RStylecol = Nothing
            RStylecol = C1FlexGrid2.Styles.Add("Yellow")
            RStylecol.BackColor = Color.Yellow
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)

            ' Row 1 is the blue title with white text in column 1.
            strp = "PAYMENT DETAILS"
            C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = strp
            CusStyle8 = Nothing
            CusStyle8 = C1FlexGrid1.Styles.Add("blue")
            CusStyle8.BackColor = Color.Blue
            CusStyle8.ForeColor = Color.White
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, CusStyle8)
            ' Row 2 headings come from Ds: Name in column 1, BillNo in 3, CAmount in 4, DAmount in
            ' 5, and column 2 blank.
            Ds(0) = "Name"
            Ds(1) = ""
            Ds(2) = "BillNo"
            Ds(3) = "CAmount"
            Ds(4) = "DAmount"
            C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Ds(0)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 2) = Ds(1)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 3) = Ds(2)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 4) = Ds(3)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 5) = Ds(4)
            RStylecol = Nothing
            RStylecol = C1FlexGrid1.Styles.Add("Yellow")
            RStylecol.BackColor = Color.Yellow
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)
            ' Distinct bill keys (RefNo, RecIssNo, YearControl, RDate) of collection rows flagged
            ' PA for the staff and date. distinct works within each table only, so union all keeps
            ' a bill found in both Collection and CollectionTmp twice. The whole union is ordered
            ' by RecIssNo.
            Strqrys = "select distinct s.RefNo,s.RecIssNo,s.YearControl,s.RDate from Collection S where isnull(s.de,'')<>'Y' and s.upstaff=@UpStaff and s.RDate=@RDate and s.flag='PA' "
            Strqrys = Strqrys & " union all select distinct s.RefNo,s.RecIssNo,s.YearControl,s.RDate from CollectionTmp S where isnull(s.de,'')<>'Y' and s.upstaff=@UpStaff and s.RDate=@RDate and s.flag='PA' order by s.recissno"

            SKSqlConn = New SqlConnection(TranStr)
            SKSqlConn.Open()
            DaCus = New SqlDataAdapter(Strqrys, SKSqlConn)
            DaCus.SelectCommand.Parameters.AddWithValue("@UpStaff", CStr(Val(Mid(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), InStr(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), "`") + 1))))
            DaCus.SelectCommand.Parameters.AddWithValue("@RDate", Trim(Newdayx))
            ' Only one branch runs per click, so DsCus is still the empty table created at
            ' declaration, and Fill adds the bill keys to it.
            DaCus.Fill(DsCus)
            s = 0
            ' For each bill, SupSalPrint.txt in SKCurDir is rewritten, closed, and only then is
            ' ViewColl called. OpenMode.Output truncates the file, so when the call runs the file
            ' holds only the current bill.
            Do While s < DsCus.Rows.Count
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

                ' Labels are padded to 12 characters so every colon sits in column 13: 'RefNo'
                ' plus 7 spaces and 'RecIssNo' plus 4 spaces are both 12 long.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(Trim(DsCus.Rows(s).Item("RefNo") & "")))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Trim(DsCus.Rows(s).Item("RecIssNo") & "")))
                ' BillType is fixed per branch: PA here, Q for cheques, and CR for both credit
                ' receipts and credit issues.
                PrintLine(1, "BillType" & Space(4) & ":" & "PA")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DsCus.Rows(s).Item("YearControl") & ""))
                ' A blank date writes an empty BillDate value; any other date is written as
                ' dd/MMM/yyyy.
                PrintLine(1, "BillDate" & Space(4) & ":" & IIf(DsCus.Rows(s).Item("rdate") & "" = "", "", Format(DsCus.Rows(s).Item("rdate"), "dd/MMM/yyyy")))
                FileClose(1)
                s = s + 1
                ViewColl()
            Loop
            If SKSqlConn.State Then SKSqlConn.Close()
            ' The totals rows appear only when either pay total is nonzero. The first row puts
            ' StrPayTotalD in column 4 and StrPayTotalC in column 5, and leaves a zero total
            ' blank. With C at 1000 and D at 400, it reads 400.00 and 1000.00.
            If Val(StrPayTotalC) <> 0 Or Val(StrPayTotalD) <> 0 Then
                Ds(0) = "Total"
                Ds(1) = ""
                Ds(2) = ""
                Ds(3) = IIf(Val(StrPayTotalD) = 0, "", Format(Val(StrPayTotalD), "0.00"))
                Ds(4) = IIf(Val(StrPayTotalC) = 0, "", Format(Val(StrPayTotalC), "0.00"))
                C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Ds(0) & Ds(1)
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 4) = Ds(3)
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 5) = Ds(4)
                RStylecol = Nothing
                RStylecol = C1FlexGrid1.Styles.Add("Yellow")
                RStylecol.BackColor = Color.Yellow
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)

                Ds(0) = "Total"
                Ds(1) = ""
                Ds(2) = ""
                Ds(3) = ""
                Ds(5) = ""
                ' The second row shows C minus D in column 5 even when that is zero. C 1000 and D
                ' 400 give 600.00, and C 250 and D 250 give 0.00.
                Ds(4) = Format(StrPayTotalC - StrPayTotalD, "0.00")
                C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Ds(0) & Ds(1)
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 4) = Ds(3)
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 5) = Ds(4)
                RStylecol = Nothing
                RStylecol = C1FlexGrid1.Styles.Add("Yellow")
                RStylecol.BackColor = Color.Yellow
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)

            End If
            ' The three heading rows always exist, so fewer than four rows means nothing was added
            ' after them. The grid is then hidden behind a No Record Found message.
            If C1FlexGrid1.Rows.Count < 4 Then
                MsgBox("No Record Found")
                C1FlexGrid1.Visible = False
            Else
                C1FlexGrid1.Row = 0
                If C1FlexGrid1.Rows.Count > 2 Then
                    ' Freezes the date, title and heading rows. The Count > 2 test always holds
                    ' once the count is at least four.
                    C1FlexGrid1.Rows.Fixed = 3
                End If
                C1FlexGrid1.Visible = True
                C1FlexGrid1.Focus()
            End If

        ''Cheque''---------------------------------------------
        ElseIf UCase(Trim(C1FlexGrid2.Item(0, C1FlexGrid2.Col))) = "CHEQUEI" Then
            ' Cheque drill-down: the same layout, file hand-off and two totals rows as the payment
            ' branch, with collection flag Q, the title CHEQUE DETAILS, BillType Q, and ViewCheque
            ' called per bill.
            Dim strp As String
            C1FlexGrid1.Clear()
            C1FlexGrid1.Rows.Count = 0
            C1FlexGrid1.Cols.Count = 0
            C1FlexGrid1.Cols.Count = 6
            StrPayTotalC = Nothing
            StrPayTotalD = Nothing
            C1FlexGrid1.Visible = True
            If C1FlexGrid2.Row <= 0 Then Exit Sub
            If SKDateMachineNew(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 1))) Then Newdayx = Format(chkdate, "dd/MMM/yyyy") Else Exit Sub
            Dim CusStyle8 As C1.Win.C1FlexGrid.CellStyle = Nothing
            C1FlexGrid1.Width = 575
            C1FlexGrid1.Cols(0).Width = 0
            C1FlexGrid1.Cols(1).Width = 250
            C1FlexGrid1.Cols(2).Width = 0
            C1FlexGrid1.Cols(3).Width = 75
            C1FlexGrid1.Cols(4).Width = 100
            C1FlexGrid1.Cols(5).Width = 125
            ' Row 0 holds the date, as in the payment branch.
            C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Newdayx
            RStylecol = Nothing
            RStylecol = C1FlexGrid2.Styles.Add("Yellow")
            RStylecol.BackColor = Color.Yellow
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)
            strp = "CHEQUE DETAILS"
            C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = strp
            CusStyle8 = Nothing
            CusStyle8 = C1FlexGrid1.Styles.Add("blue")
            CusStyle8.BackColor = Color.Blue
            CusStyle8.ForeColor = Color.White
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, CusStyle8)
            Ds(0) = "Name"
            Ds(1) = ""
            Ds(2) = "BillNo"
            Ds(3) = "CAmount"
            Ds(4) = "DAmount"
            C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Ds(0)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 2) = Ds(1)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 3) = Ds(2)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 4) = Ds(3)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 5) = Ds(4)
            RStylecol = Nothing
            RStylecol = C1FlexGrid1.Styles.Add("Yellow")
            RStylecol.BackColor = Color.Yellow
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)
            ' Distinct keys of collection rows flagged Q, from Collection and CollectionTmp,
            ' ordered by RecIssNo.
            Strqrys = "select distinct s.RefNo,s.RecIssNo,s.YearControl,s.RDate from Collection S where isnull(s.de,'')<>'Y' and s.upstaff=@UpStaff and s.RDate=@RDate and s.flag='Q' "
            Strqrys = Strqrys & " union all select distinct s.RefNo,s.RecIssNo,s.YearControl,s.RDate from CollectionTmp S where isnull(s.de,'')<>'Y' and s.upstaff=@UpStaff and s.RDate=@RDate and s.flag='Q' order by s.recissno"

            SKSqlConn = New SqlConnection(TranStr)
            SKSqlConn.Open()
            DaCus = New SqlDataAdapter(Strqrys, SKSqlConn)
            DaCus.SelectCommand.Parameters.AddWithValue("@UpStaff", CStr(Val(Mid(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), InStr(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), "`") + 1))))
            DaCus.SelectCommand.Parameters.AddWithValue("@RDate", Trim(Newdayx))
            DaCus.Fill(DsCus)
            s = 0
            ' The file is closed before ViewCheque runs, and the next bill overwrites it.
            Do While s < DsCus.Rows.Count
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

                PrintLine(1, "RefNo" & Space(7) & ":" & Val(Trim(DsCus.Rows(s).Item("RefNo") & "")))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Trim(DsCus.Rows(s).Item("RecIssNo") & "")))
                PrintLine(1, "BillType" & Space(4) & ":" & "Q")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DsCus.Rows(s).Item("YearControl") & ""))
                PrintLine(1, "BillDate" & Space(4) & ":" & IIf(DsCus.Rows(s).Item("rdate") & "" = "", "", Format(DsCus.Rows(s).Item("rdate"), "dd/MMM/yyyy")))
                FileClose(1)
                s = s + 1
                ViewCheque()
            Loop
            If SKSqlConn.State Then SKSqlConn.Close()
            ' C 1000 and D 400 again give 400.00 and 1000.00 in the first row and 600.00 in the
            ' net row.
            If Val(StrPayTotalC) <> 0 Or Val(StrPayTotalD) <> 0 Then
                Ds(0) = "Total"
                Ds(1) = ""
                Ds(2) = ""
                Ds(3) = IIf(Val(StrPayTotalD) = 0, "", Format(Val(StrPayTotalD), "0.00"))
                Ds(4) = IIf(Val(StrPayTotalC) = 0, "", Format(Val(StrPayTotalC), "0.00"))
                C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Ds(0) & Ds(1)
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 4) = Ds(3)
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 5) = Ds(4)
                RStylecol = Nothing
                RStylecol = C1FlexGrid1.Styles.Add("Yellow")
                RStylecol.BackColor = Color.Yellow
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)

                Ds(0) = "Total"
                Ds(1) = ""
                Ds(2) = ""
                Ds(3) = ""
                Ds(5) = ""
                Ds(4) = Format(StrPayTotalC - StrPayTotalD, "0.00")
                C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Ds(0) & Ds(1)
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 4) = Ds(3)
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 5) = Ds(4)
                RStylecol = Nothing
                RStylecol = C1FlexGrid1.Styles.Add("Yellow")
                RStylecol.BackColor = Color.Yellow
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)

            End If
            ' Fewer than four rows means nothing beyond the three headings was added.
            If C1FlexGrid1.Rows.Count < 4 Then
                MsgBox("No Record Found")
                C1FlexGrid1.Visible = False
            Else
                C1FlexGrid1.Row = 0
                If C1FlexGrid1.Rows.Count > 2 Then
                    C1FlexGrid1.Rows.Fixed = 3
                End If
                C1FlexGrid1.Visible = True
                C1FlexGrid1.Focus()
            End If

        ''CreditR''--------------------------------------------------------------------------------------------------------------
        ElseIf UCase(Trim(C1FlexGrid2.Item(0, C1FlexGrid2.Col))) = "CREDITR" Then
            ' Credit receipts: rows flagged CR with reciss R. Unlike the payment and cheque
            ' branches, only the first totals row (D in column 4, C in column 5) is added, with no
            ' net row.
            Dim strp As String
            C1FlexGrid1.Clear()
            C1FlexGrid1.Rows.Count = 0
            C1FlexGrid1.Cols.Count = 0
            C1FlexGrid1.Cols.Count = 6
            StrPayTotalC = Nothing
            StrPayTotalD = Nothing
            C1FlexGrid1.Visible = True
            If C1FlexGrid2.Row <= 0 Then Exit Sub
            If SKDateMachineNew(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 1))) Then Newdayx = Format(chkdate, "dd/MMM/yyyy") Else Exit Sub
            Dim CusStyle8 As C1.Win.C1FlexGrid.CellStyle = Nothing
            C1FlexGrid1.Width = 575
            C1FlexGrid1.Cols(0).Width = 0
            C1FlexGrid1.Cols(1).Width = 250
            C1FlexGrid1.Cols(2).Width = 0
            C1FlexGrid1.Cols(3).Width = 75
            C1FlexGrid1.Cols(4).Width = 100
            C1FlexGrid1.Cols(5).Width = 125
            C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Newdayx
            RStylecol = Nothing
            RStylecol = C1FlexGrid2.Styles.Add("Yellow")
            RStylecol.BackColor = Color.Yellow
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)
            strp = "CREDIT RECEIPT DETAILS"
            C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = strp
            CusStyle8 = Nothing
            CusStyle8 = C1FlexGrid1.Styles.Add("blue")
            CusStyle8.BackColor = Color.Blue
            CusStyle8.ForeColor = Color.White
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, CusStyle8)
            Ds(0) = "Name"
            Ds(1) = ""
            Ds(2) = "BillNo"
            Ds(3) = "CAmount"
            Ds(4) = "DAmount"
            C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Ds(0)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 2) = Ds(1)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 3) = Ds(2)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 4) = Ds(3)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 5) = Ds(4)
            RStylecol = Nothing
            RStylecol = C1FlexGrid1.Styles.Add("Yellow")
            RStylecol.BackColor = Color.Yellow
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)
            ' The reciss filter is all that separates this query from the credit-issue branch,
            ' which uses reciss 'I'. The unqualified reciss resolves to the one table in each
            ' half.
            Strqrys = "select distinct s.RefNo,s.RecIssNo,s.YearControl,s.RDate from Collection S where isnull(s.de,'')<>'Y' and s.upstaff=@UpStaff and s.RDate=@RDate and s.flag='CR' and reciss='R' "
            Strqrys = Strqrys & " union all select distinct s.RefNo,s.RecIssNo,s.YearControl,s.RDate from CollectionTmp S where isnull(s.de,'')<>'Y' and s.upstaff=@UpStaff and s.RDate=@RDate and s.flag='CR' and reciss='R' order by s.recissno"

            ' New connection for this branch; the staff and date parameters match every other
            ' branch.
            SKSqlConn = New SqlConnection(TranStr)
            SKSqlConn.Open()
            DaCus = New SqlDataAdapter(Strqrys, SKSqlConn)
            DaCus.SelectCommand.Parameters.AddWithValue("@UpStaff", CStr(Val(Mid(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), InStr(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), "`") + 1))))
            DaCus.SelectCommand.Parameters.AddWithValue("@RDate", Trim(Newdayx))
            DaCus.Fill(DsCus)
            s = 0
            Do While s < DsCus.Rows.Count
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

                PrintLine(1, "RefNo" & Space(7) & ":" & Val(Trim(DsCus.Rows(s).Item("RefNo") & "")))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Trim(DsCus.Rows(s).Item("RecIssNo") & "")))
                PrintLine(1, "BillType" & Space(4) & ":" & "CR")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DsCus.Rows(s).Item("YearControl") & ""))
                PrintLine(1, "BillDate" & Space(4) & ":" & IIf(DsCus.Rows(s).Item("rdate") & "" = "", "", Format(DsCus.Rows(s).Item("rdate"), "dd/MMM/yyyy")))
                FileClose(1)
                s = s + 1
                ' Both credit branches write BillType CR to the file and call ViewCollR, so
                ' RecIssFlag, R here, is the value that tells their calls apart.
                RecIssFlag = "R"
                ViewCollR()
            Loop
            If SKSqlConn.State Then SKSqlConn.Close()
            ' A single totals row; with C at 1000 and D at 400 it reads 400.00 in column 4 and
            ' 1000.00 in column 5.
            If Val(StrPayTotalC) <> 0 Or Val(StrPayTotalD) <> 0 Then
                Ds(0) = "Total"
                Ds(1) = ""
                Ds(2) = ""
                Ds(3) = IIf(Val(StrPayTotalD) = 0, "", Format(Val(StrPayTotalD), "0.00"))
                Ds(4) = IIf(Val(StrPayTotalC) = 0, "", Format(Val(StrPayTotalC), "0.00"))
                C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Ds(0) & Ds(1)
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 4) = Ds(3)
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 5) = Ds(4)
                RStylecol = Nothing
                RStylecol = C1FlexGrid1.Styles.Add("Yellow")
                RStylecol.BackColor = Color.Yellow
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)

            End If
            ' The three heading rows always exist, so a count under four means no bill produced
            ' any rows and no total was added.
            If C1FlexGrid1.Rows.Count < 4 Then
                MsgBox("No Record Found")
                C1FlexGrid1.Visible = False
            Else
                C1FlexGrid1.Row = 0
                If C1FlexGrid1.Rows.Count > 2 Then
                    C1FlexGrid1.Rows.Fixed = 3

                End If
                C1FlexGrid1.Visible = True
                C1FlexGrid1.Focus()
            End If

        ''CreditI''--------------------------------------------------------------------------------------------------------------
        ElseIf UCase(Trim(C1FlexGrid2.Item(0, C1FlexGrid2.Col))) = "CREDITI" Then
            ' Credit issues: the same as the receipt branch, with reciss 'I' in the query,
            ' RecIssFlag 'I', and the title CREDIT ISSUE DETAILS.
            Dim strp As String
            C1FlexGrid1.Clear()
            C1FlexGrid1.Rows.Count = 0
            C1FlexGrid1.Cols.Count = 0
            C1FlexGrid1.Cols.Count = 6
            StrPayTotalC = Nothing
            StrPayTotalD = Nothing
            C1FlexGrid1.Visible = True
            If C1FlexGrid2.Row <= 0 Then Exit Sub
            If SKDateMachineNew(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 1))) Then Newdayx = Format(chkdate, "dd/MMM/yyyy") Else Exit Sub
            Dim CusStyle8 As C1.Win.C1FlexGrid.CellStyle = Nothing
            C1FlexGrid1.Width = 575
            C1FlexGrid1.Cols(0).Width = 0
            C1FlexGrid1.Cols(1).Width = 250
            C1FlexGrid1.Cols(2).Width = 0
            C1FlexGrid1.Cols(3).Width = 75
            C1FlexGrid1.Cols(4).Width = 100
            C1FlexGrid1.Cols(5).Width = 125
            C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Newdayx
            RStylecol = Nothing
            RStylecol = C1FlexGrid2.Styles.Add("Yellow")
            RStylecol.BackColor = Color.Yellow
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)
            strp = "CREDIT ISSUE DETAILS"
            C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = strp
            CusStyle8 = Nothing
            CusStyle8 = C1FlexGrid1.Styles.Add("blue")
            CusStyle8.BackColor = Color.Blue
            CusStyle8.ForeColor = Color.White
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, CusStyle8)
            Ds(0) = "Name"
            Ds(1) = ""
            Ds(2) = "BillNo"
            Ds(3) = "CAmount"
            Ds(4) = "DAmount"
            C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Ds(0)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 2) = Ds(1)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 3) = Ds(2)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 4) = Ds(3)
            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 5) = Ds(4)
            RStylecol = Nothing
            RStylecol = C1FlexGrid1.Styles.Add("Yellow")
            RStylecol.BackColor = Color.Yellow
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
            C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)
            ' Distinct keys of CR rows with reciss I, from both collection tables, ordered by
            ' RecIssNo.
            Strqrys = "select distinct s.RefNo,s.RecIssNo,s.YearControl,s.RDate from Collection S where isnull(s.de,'')<>'Y' and s.upstaff=@UpStaff and s.RDate=@RDate and s.flag='CR' and reciss='I' "
            Strqrys = Strqrys & " union all select distinct s.RefNo,s.RecIssNo,s.YearControl,s.RDate from CollectionTmp S where isnull(s.de,'')<>'Y' and s.upstaff=@UpStaff and s.RDate=@RDate and s.flag='CR' and reciss='I' order by s.recissno"

            SKSqlConn = New SqlConnection(TranStr)
            SKSqlConn.Open()
            DaCus = New SqlDataAdapter(Strqrys, SKSqlConn)
            DaCus.SelectCommand.Parameters.AddWithValue("@UpStaff", CStr(Val(Mid(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), InStr(Trim(C1FlexGrid2.Item(C1FlexGrid2.Row, 0)), "`") + 1))))
            DaCus.SelectCommand.Parameters.AddWithValue("@RDate", Trim(Newdayx))
            DaCus.Fill(DsCus)
            s = 0
            Do While s < DsCus.Rows.Count
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

                PrintLine(1, "RefNo" & Space(7) & ":" & Val(Trim(DsCus.Rows(s).Item("RefNo") & "")))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Trim(DsCus.Rows(s).Item("RecIssNo") & "")))
                PrintLine(1, "BillType" & Space(4) & ":" & "CR")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DsCus.Rows(s).Item("YearControl") & ""))
                PrintLine(1, "BillDate" & Space(4) & ":" & IIf(DsCus.Rows(s).Item("rdate") & "" = "", "", Format(DsCus.Rows(s).Item("rdate"), "dd/MMM/yyyy")))
                FileClose(1)
                s = s + 1
                RecIssFlag = "I"
                ViewCollR()
            Loop
            If SKSqlConn.State Then SKSqlConn.Close()
            ' A single totals row as in the receipt branch, skipped when both pay totals are zero.
            If Val(StrPayTotalC) <> 0 Or Val(StrPayTotalD) <> 0 Then
                Ds(0) = "Total"
                Ds(1) = ""
                Ds(2) = ""
                Ds(3) = IIf(Val(StrPayTotalD) = 0, "", Format(Val(StrPayTotalD), "0.00"))
                Ds(4) = IIf(Val(StrPayTotalC) = 0, "", Format(Val(StrPayTotalC), "0.00"))
                C1FlexGrid1.Rows.Count = C1FlexGrid1.Rows.Count + 1
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 1) = Ds(0) & Ds(1)
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 4) = Ds(3)
                C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, 5) = Ds(4)
                RStylecol = Nothing
                RStylecol = C1FlexGrid1.Styles.Add("Yellow")
                RStylecol.BackColor = Color.Yellow
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 1, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 2, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 3, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 4, RStylecol)
                C1FlexGrid1.SetCellStyle(C1FlexGrid1.Rows.Count - 1, 5, RStylecol)

            End If
            If C1FlexGrid1.Rows.Count < 4 Then
                MsgBox("No Record Found")
                C1FlexGrid1.Visible = False
            Else
                ' The first three rows are frozen once anything beyond them exists.
                C1FlexGrid1.Row = 0
                If C1FlexGrid1.Rows.Count > 2 Then
                    C1FlexGrid1.Rows.Fixed = 3

                End If
                C1FlexGrid1.Visible = True
                C1FlexGrid1.Focus()
            End If
        End If
    End Sub
End Class
