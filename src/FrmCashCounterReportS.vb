' Builds a cash counter report in C1FlexGrid2 for the range DtpFrDate to DtpToDate when CmdView is
' clicked. A filter held in StrStr1 limits the copies of Sales, SalesTmp, Collection and
' CollectionTmp into work tables suffixed with conset.Node_Id. The filter comes from the logged-in
' user when Run is 1, or else from the branch, cash counter and user combo boxes. Sections then
' run in turn: each resets the shared totals GTot, Tot1 and Tot2, queries through conset.SKDATA,
' and appends a header row, record rows and a total row. Three more work tables,
' SKCashCounterReport, SKCASHSALREP and SKCRSAL, feed the cash summary, the per-mode bill list and
' the receipt and payment lists, and are cleared at the end.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmCashCounterReportS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grid is rebuilt from nothing on each click, so the result depends only on the current
    ''' control values and the tables read here. Rows are appended strictly top to bottom, so the
    ''' order of the blocks in this method is the order on screen. R counts the records read in the
    ''' current block; 0 means the next record is the first, which triggers that block's header.
    ''' StrStr1 carries the same filter into most later queries, and conset.TranCon is the
    ''' connection for every read and build after the initial clears.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click

        ' One reader variable serves every query; each new SKDATA assignment replaces the previous
        ' reader.
        Dim mcntr As SqlDataReader = Nothing
        ' StrStr holds the SQL of the current block and, inside the cash summary loop, briefly the
        ' amount text of a row. StrCode holds first the counter name and then the row label, and
        ' StrPrev remembers the last counter name or block label so that a change can be detected.
        Dim StrStr As String
        Dim StrCode As String = ""
        Dim StrPrev As String
        Msf.Visible = False
        ' Run = 1 ignores all three combo boxes and restricts the report to rows whose UpStaff
        ' equals the logged-in user code. Val(Trim(...)) turns a label of " 17 " into 17, giving "
        ' AND ISNULL(upstaff,'') = '17'"; a label without leading digits gives '0'.
        If Run = 1 Then
            StrStr1 = " AND ISNULL(upstaff,'') = '" & Val(Trim(MainForm.lblusercode.Text)) & "'"
        Else
            StrStr1 = ""
            ' Combo texts are read from the character after the first backtick. For a branch item
            ' "Main Branch`3", InStr finds the backtick at position 12 and Mid from 13 yields "3",
            ' so the filter becomes " AND ISNULL(BRANCH,0) = 3". With no backtick, InStr returns 0
            ' and Mid starts at 1. Val of a text that starts with a letter is then 0, and no
            ' branch condition is added.
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then StrStr1 = StrStr1 & " AND ISNULL(BRANCH,0) = " & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            ' The cash counter condition is skipped when the extracted code is "ALL" or empty.
            ' Otherwise single quotes are doubled, so a code O'K is embedded as 'O''K' and stays
            ' one SQL string literal.
            If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) <> "ALL" And Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) <> "" Then StrStr1 = StrStr1 & " AND ISNULL(CASHCOUNTERCODE,'') = '" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'"
            ' A user chosen in CboUser narrows the report to that UpStaff value, with quotes
            ' doubled the same way.
            If Trim(Mid(CboUser.Text, InStr(Trim(CboUser.Text), "`") + 1)) <> "" Then
                StrStr1 = StrStr1 & " AND ISNULL(upstaff,'') = '" & Replace(Trim(Mid(CboUser.Text, InStr(Trim(CboUser.Text), "`") + 1)), "'", "''") & "'"
            Else
                ' With no user chosen, the trimmed, upper-cased conset.compcode decides what
                ' happens. For the ten codes listed, no UpStaff condition is added, so rows of
                ' every user that pass the branch and counter conditions are included. For any
                ' other code, the filter falls back to the logged-in user, just as when Run is 1.
                If UCase(Trim(conset.compcode)) = "SRR90" Or UCase(Trim(conset.compcode)) = "SRR91" Or UCase(Trim(conset.compcode)) = "SRR92" Or UCase(Trim(conset.compcode)) = "SRRAC" Or UCase(Trim(conset.compcode)) = "SRRAD" Or UCase(Trim(conset.compcode)) = "SRRB0" Or UCase(Trim(conset.compcode)) = "SRRAE" Or UCase(Trim(conset.compcode)) = "SRRAV" Or UCase(Trim(conset.compcode)) = "SRRA9" Or UCase(Trim(conset.compcode)) = "SRR50" Then
                Else
                    StrStr1 = StrStr1 & " AND ISNULL(upstaff,'') = '" & Val(Trim(MainForm.lblusercode.Text)) & "'"
                End If
            End If
        End If


        ' Work-table names carry Trim(conset.Node_Id), so runs with different Node_Id values build
        ' separate tables. The SELECT INTO statements below fail when their target already exists,
        ' which is why these clears come before the builds. CustomerV is cleared through
        ' conset.MainCon; the other four go through conset.TranCon.
        conset.SKCLEAR("SalesV" & Trim(conset.Node_Id), conset.TranCon)
        conset.SKCLEAR("SalesTmpV" & Trim(conset.Node_Id), conset.TranCon)
        conset.SKCLEAR("CollectionV" & Trim(conset.Node_Id), conset.TranCon)
        conset.SKCLEAR("CollectionTmpV" & Trim(conset.Node_Id), conset.TranCon)
        conset.SKCLEAR("CustomerV" & Trim(conset.Node_Id), conset.MainCon)
        ' The condition 1=2 matches no row, so this read returns no records.
        mcntr = conset.SKDATA("Select * from Sales where 1=2", conset.TranCon)
        ' StrStr1 is applied at copy time, so the work tables hold only rows for the chosen
        ' branch, counter and user. Deleted rows (De 'Y') are still copied, because no De
        ' condition is applied here. Later queries append StrStr1 again; on the work tables this
        ' only repeats the condition, but it is what restricts the base tables read directly
        ' (CardTrans, CollTran, SalesReturn, DPurchase, OrderBook, GiftCoupon and GiftTrans). Any
        ' table StrStr1 is appended to must have UpStaff, plus Branch and CashCounterCode when
        ' those parts are active.
        If conset.SKCREATE("SELECT delreason,OrderNo,Homedel,Pieces,SubCode,Total,Branch,Node_Id,BillNo,De,RDate,Amount,RecIss,RecIssNo,RefNo,YearControl,CashcounterCode,CusCode,TCusCode,UpStaff INTO SalesV" & Trim(conset.Node_Id) & " from Sales with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & " ", conset.TranCon) Then
        Else
            ' A failed copy ends the handler here, before the grid is cleared, so whatever the
            ' grid showed before stays on screen.
            MsgBox("Create Error Kindly Retry")
            Exit Sub
        End If
        ' SalesTmpV gets the same column list as SalesV, so later blocks can combine the two with
        ' UNION ALL, which needs matching column counts and compatible types. Dates go into the
        ' SQL as day, three-letter month and four-digit year, and BETWEEN includes both ends of
        ' the range.
        If conset.SKCREATE("SELECT delreason,OrderNo,Homedel,Pieces,SubCode,Total,Branch,Node_Id,BillNo,De,RDate,Amount,RecIss,RecIssNo,RefNo,YearControl,CashcounterCode,CusCode,TCusCode,UpStaff INTO SalesTmpV" & Trim(conset.Node_Id) & " from SalesTmp with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & " ", conset.TranCon) Then
        Else
            MsgBox("Create Error Kindly Retry")
            Exit Sub
        End If
        mcntr = conset.SKDATA("Select * from Collection where 1=2", conset.TranCon)
        ' CollectionV keeps Flag, EntryPoint, cashcounterreport, Remarks, UpDated and UpTime,
        ' which later blocks filter or sort on. Rows with cashcounterreport 'N' are kept here and
        ' excluded block by block.
        If conset.SKCREATE("SELECT Remarks,delreason,OrderNo,EntryPoint,Branch,Node_Id,cashcounterreport,BillNo,Flag,De,RDate,Amount,RecIss,RecIssNo,RefNo,YearControl,CashcounterCode,CusCode,TCusCode,UpStaff,UpDated,UpTime INTO CollectionV" & Trim(conset.Node_Id) & " from Collection with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & " ", conset.TranCon) Then
        Else
            MsgBox("Create Error Kindly Retry")
            Exit Sub
        End If
        ' CollectionTmpV mirrors CollectionV column for column; later blocks read both and combine
        ' them with UNION ALL rather than merging them.
        If conset.SKCREATE("SELECT Remarks,delreason,OrderNo,EntryPoint,Branch,Node_Id,cashcounterreport,BillNo,Flag,De,RDate,Amount,RecIss,RecIssNo,RefNo,YearControl,CashcounterCode,CusCode,TCusCode,UpStaff,UpDated,UpTime INTO CollectionTmpV" & Trim(conset.Node_Id) & " from CollectionTmp with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & " ", conset.TranCon) Then
        Else
            MsgBox("Create Error Kindly Retry")
            Exit Sub
        End If


        mcntr = conset.SKDATA("Select * from Customer where 1=2", conset.MainCon)

        '===========================Card===========================================
        With C1FlexGrid2
            ' The grid is emptied and set to three columns: column 0 holds labels, column 1
            ' credit-side amounts and column 2 debit-side amounts, matching the heading row
            ' written further down.
            .Clear()
            .Refresh()
            .Rows.Count = 0
            .Cols.Count = 3

            '---------------BackColor-----------------------------------
            Dim s As CellStyle = Nothing
            Dim csr As CellStyle = Nothing
            Dim aCstyle As CellStyle = Nothing
            Dim cstyle1 As CellStyle = Nothing
            Dim cstyle2 As CellStyle = Nothing

            ' Five named styles set the look of the grid. Cyan marks the Difference row and Yellow
            ' the total rows. Green marks section titles and the column heading row. SmallFont
            ' (blue text in the font of ChkMonthSummary) is used for payment remark rows, and
            ' LAlign for the pay out denomination labels.
            s = .Styles.Add("Cyan")
            s.BackColor = Color.Cyan

            csr = .Styles.Add("Yellow")
            csr.BackColor = Color.Yellow

            aCstyle = .Styles.Add("Green")
            aCstyle.BackColor = Color.LightGreen

            cstyle1 = .Styles.Add("SmallFont")
            cstyle1.ForeColor = Color.Blue
            cstyle1.Font = ChkMonthSummary.Font

            cstyle2 = .Styles.Add("LAlign")
            cstyle2.TextAlign = TextAlignEnum.LeftCenter

            Dim i As Integer
            ' GTot, Tot1 and Tot2 are reset before each block and change meaning between blocks.
            ' In most list blocks, GTot or Tot1 sums column 1 and Tot2 sums column 2. In the cash
            ' summary, Tot1 is the running net of credits minus debits. In the per-mode bill list,
            ' Tot1 is a bill count.
            Dim GTot, Tot1, Tot2 As Double

            GTot = 0 : Tot1 = 0 : Tot2 = 0
            ' R is reset to 0 before each block so that the block's first record adds its header
            ' row.
            R = 0
            ' Sales by payment mode: for flags C, CR, Q, R and O, the query nets collection
            ' amounts per Flag, adding RecIss 'I' and subtracting the rest, so issues of 1000 and
            ' a receipt of 200 give 800. The label comes from the Flag table in conset.MAINDB with
            ' " SALES" appended. Under the default null concatenation setting, a flag with no Flag
            ' row gets a NULL label. Lookups into conset.MAINDB are issued over conset.TranCon, so
            ' that database name must resolve on the same server.
            StrStr = "select SUM(case when isnull(RecIss,'')='I' then Amount else -Amount end) Amount,Flag, cast((Select top 1 FlagDetail from " & conset.MAINDB & ".dbo.Flag where Flag=D.Flag) as varchar(100)) + ' SALES' Details from CollectionTmpV" & Trim(conset.Node_Id) & " D "
            ' The inner select groups sales lines to one row per bill before the join. Without it,
            ' a bill with three item lines and a collection of 500 would join three times and add
            ' 1500.
            StrStr = StrStr & " inner join (select BillNo,RDate,RefNo,YearControl from SalesTmpV" & Trim(conset.Node_Id) & " where ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrStr = StrStr & " Group By BillNo,RDate,RefNo,YearControl) S on S.BillNo=D.BillNo and S.RefNo=D.RefNo "
            StrStr = StrStr & " where ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            ' Requiring the same RDate and YearControl, as well as BillNo and RefNo, keeps a
            ' collection from pairing with a bill of the same number on another date or in another
            ' year.
            StrStr = StrStr & " and S.RDate=D.RDate and S.YearControl=D.YearControl"
            ' ISNULL turns a NULL Flag into '', which is not in the list, so such rows drop out of
            ' this block.
            StrStr = StrStr & " and ISNULL(D.Flag,'') in('C','CR','Q','R','O')"
            StrStr = StrStr & " Group by Flag"


            ' The second half repeats the query on CollectionV and SalesV. UNION ALL does not
            ' merge by Flag, so a flag present in both halves yields two rows with the same label.
            ' The final Order by Flag sorts the combined result.
            StrStr = StrStr & " union all select SUM(case when isnull(RecIss,'')='I' then Amount else -Amount end) Amount,Flag, cast((Select top 1 FlagDetail from " & conset.MAINDB & ".dbo.Flag where Flag=D.Flag) as varchar(100)) + ' SALES' Details from CollectionV" & Trim(conset.Node_Id) & " D "
            StrStr = StrStr & " inner join (select BillNo,RDate,RefNo,YearControl from SalesV" & Trim(conset.Node_Id) & " where ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrStr = StrStr & " Group By BillNo,RDate,RefNo,YearControl) S on S.BillNo=D.BillNo and S.RefNo=D.RefNo "
            StrStr = StrStr & " where ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            StrStr = StrStr & " and S.RDate=D.RDate and S.YearControl=D.YearControl"
            StrStr = StrStr & " and ISNULL(D.Flag,'') in('C','CR','Q','R','O')"
            StrStr = StrStr & " Group by Flag "
            StrStr = StrStr & " Order by Flag "
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            i = 0
            Do While mcntr.Read
                ' Only on the first record, a header row with an empty label and the '*' marker is
                ' added and styled green.
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 2) = "*"   'Contains this char then Change Header style
                    .Item(.Row, 0) = ""
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                ' Each new row is made current by setting .Row to the last index, so the
                ' .Item(.Row, ...) writes that follow land on it; every block below uses this
                ' pattern.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = mcntr.Item("Details") & ""
                .Item(.Row, 1) = ""
                ' A positive net goes to column 1 and into Tot1. A zero or negative net goes to
                ' column 2 as its absolute value and into Tot2, so -250 shows as 250.00 in column
                ' 2, and 0 shows as 0.00 there. The test compares the text of Amount with 0, which
                ' Visual Basic evaluates by converting the text to a number.
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    Tot1 = Val(Tot1) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                GTot = Val(GTot) + Val(.Item(.Row, 2))
                R = R + 1
            Loop
            ' TOTAL SALES appears only when either side is nonzero; a side that sums to zero
            ' leaves its cell empty rather than showing 0.00.
            If Val(Tot1) <> 0 Or Val(Tot2) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "TOTAL SALES"
                If Val(Tot1) <> 0 Then .Item(.Row, 1) = Format((Val(Tot1)), "0.00")
                If Val(Tot2) <> 0 Then .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            R = 0
            ' Pay out block: CardTrans rows with RecIss 'I' are grouped by CardAmount, summing
            ' Pieces and Amount. RDate and cashcountercode are constants here (the end date and
            ' the logged-in user's OperName from Operator), so the ordering is decided by
            ' CardAmount, highest first. A row with CardAmount 500, Pieces 4 and Amount 2000 shows
            ' "Rs. 500", "4" and "2000.00".
            StrStr = "select '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' RDate,"
            StrStr = StrStr & "(Select Top 1 OperName from " & conset.MAINDB & ".Dbo.Operator  with (nolock) where oper_code=" & Val(Trim(MainForm.lblusercode.Text)) & ") cashcountercode,CardAmount,sum(Pieces) Pieces,sum(Amount) Amount,"
            StrStr = StrStr & "'PAY OUT' flag from CardTrans  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " AND RECISS='I' group by RecIss,cardamount order by cashcountercode,rdate,cardamount desc"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            Do While mcntr.Read
                If R = 0 Then
                    ' Two rows are added, leaving a blank spacer above the title. Unlike the later
                    ' blocks, the '*' marker and the title share the same row here.
                    .Rows.Count = .Rows.Count + 2
                    .Row = .Rows.Count - 1
                    .Item(.Rows.Count - 1, 2) = "*"
                    .Item(.Rows.Count - 1, 0) = "PAY OUT DETAILS"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' The denomination label is left aligned. Pieces go into column 1 as plain text
                ' and join no total; only the column 2 amounts add to GTot.
                .Item(.Row, 0) = "Rs. " & mcntr.Item("CardAmount") & ""

                .SetCellStyle(.Row, 0, cstyle2)

                .Item(.Row, 1) = mcntr.Item("Pieces") & ""
                .Item(.Row, 2) = Format(Val(mcntr.Item("Amount") & ""), "0.00")
                GTot = Val(GTot) + Val(.Item(.Row, 2))
                R = R + 1
            Loop
            ' The pay out Total row appears only when the amounts sum to something other than
            ' zero.
            If Val(GTot) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total"
                .Item(.Row, 2) = Format((Val(GTot)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            ' The column heading row comes after the sales and pay out blocks and before the cash
            ' summary. Adding two rows leaves a blank row above it, and it takes the green title
            ' style.
            .Rows.Count = .Rows.Count + 2
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Details"
            .Item(.Row, 1) = "CAmount(+)"
            .Item(.Row, 2) = "DAmount(-)"
            For i = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, i, aCstyle)
            Next
            ' These widths are starting values; AutoSizeCols at the end resizes the columns to fit
            ' their contents.
            .Cols(0).Width = 400
            .Cols(1).Width = 200
            .Cols(2).Width = 200

            '------------------------------Sales Cash-------------------------------------
            StrStr = "select 700 Rno,RDate,' ' cashcountercode,sum(case when isnull(reciss,'')='R' then Amount else -Amount end) Amount,'R' RecIss,'SALES-CASH' flag into SKCashCounterReport" & conset.Node_Id & " from CollectionV" & Trim(conset.Node_Id) & "  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' " & StrStr1 & " and isnull(cashcounterreport,'')<>'N' and isnull(billno,'') like 'SA%' and flag ='C' group by cashcountercode,RDate "
            ' Sales cash nets receipts minus issues. This part adds the same kind of totals from
            ' CollectionTmpV as separate rows, which the final query sums by RecIss, Flag and Rno.
            StrStr = StrStr & " union all select 700 Rno,RDate,' ' cashcountercode,sum(case when isnull(reciss,'')='R' then Amount else -Amount end) Amount,'R' RecIss,'SALES-CASH' flag from CollectionTmpV" & Trim(conset.Node_Id) & "  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' " & StrStr1 & " and isnull(cashcounterreport,'')<>'N' and isnull(billno,'') like 'SA%' and flag='C' group by cashcountercode,RDate "

            '------------------------------Sales Return-------------------------------------
            StrStr = StrStr & " union all select 800 Rno,RDate,'' cashcountercode,sum(case when isnull(reciss,'')='R' then amount else -Amount end) Amount,'I' RecIss,'SALES RETURN' flag from CollectionV" & Trim(conset.Node_Id) & "  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & "  and isnull(cashcounterreport,'')<>'N' and isnull(billno,'') like 'SR%' and flag='C' group by cashcountercode,RDate"
            ' After this half come the opening, cash in hand and transfer parts. The transfer part
            ' flips RecIss: a CollTran receipt of 1000 becomes Amount 1000 with RecIss 'I' and
            ' shows in column 2, while an issue becomes RecIss 'R' in column 1. Cash in hand sums
            ' the same CardTrans issue rows that the pay out block lists by denomination.
            StrStr = StrStr & " union all select 800 Rno,RDate,'' cashcountercode,sum(case when isnull(reciss,'')='R' then amount else -Amount end) Amount,'I' RecIss,'SALES RETURN' flag from CollectionTmpV" & Trim(conset.Node_Id) & " with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & "  and isnull(cashcounterreport,'')<>'N' and isnull(billno,'') like 'SR%' and flag='C' group by cashcountercode,RDate"

            '------------------------------Opening-------------------------------------
            StrStr = StrStr & " union all select 1 Rno,RDate,'' cashcountercode,sum(Amount) Amount,RecIss,'OPENING' flag from CardTrans with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " AND RECISS='R' group by cashcountercode,RDate,RecIss "

            '------------------------------Cash in Hand-------------------------------------
            StrStr = StrStr & " union all select 1000 Rno,RDate,'' cashcountercode,sum(Amount) Amount,RecIss,'CASH IN HAND' flag from CardTrans  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " AND RECISS='I' group by cashcountercode,RDate,RecIss "

            '------------------------------Cash Transfer-------------------------------------
            StrStr = StrStr & " union all select 1000 Rno,RDate,'' cashcountercode,sum(case when reciss='R' then Amount else -Amount end) Amount,(case when reciss='R' then 'I' else 'R' end) RecIss,'TRANSFER PETTYCASH' flag from CollTran  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and billtype in('TR') group by cashcountercode,RDate,RecIss "

            '------------------------------Other Method---------------------------------------------
            StrStr = StrStr & " union all select 999 Rno,RDate,'' cashcountercode,sum(case when reciss='I' then amount else -amount end) Amount,(case when sum(case when reciss='I' then amount else -amount end)<0 then 'I' else 'R' end) RecIss,substring(billno,1,2) Flag from CollectionV" & Trim(conset.Node_Id) & " c   with (nolock) where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag in('C') and isnull(billno,'') not like 'SA%' and  isnull(billno,'') not like 'SR%' " & StrStr1 & " group by cashcountercode,flag,RDate,substring(billno,1,2) "

            ' Other bills are flag C rows whose BillNo starts with neither SA nor SR, grouped by
            ' their first two characters, which become the label. Amount adds issues and subtracts
            ' receipts, and RecIss is chosen from the sign. Prefix AB with issues of 200 and
            ' receipts of 500 gives -300, so RecIss is 'I' and 300.00 shows in column 2; a zero or
            ' positive net gives 'R' and column 1. The V and Tmp halves are added together only
            ' when they agree on RecIss.
            StrStr = StrStr & " union all select 999 Rno,RDate,'' cashcountercode,sum(case when reciss='I' then amount else -amount end) Amount,(case when sum(case when reciss='I' then amount else -amount end)<0 then 'I' else 'R' end) RecIss,substring(billno,1,2) Flag from CollectionTmpV" & Trim(conset.Node_Id) & " c   with (nolock) where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag in('C') and isnull(billno,'') not like 'SA%' and  isnull(billno,'') not like 'SR%' " & StrStr1 & " group by cashcountercode,flag,RDate,substring(billno,1,2) "

            ' SKCashCounterReport is cleared just before the SELECT INTO that recreates it, since
            ' that statement needs the target not to exist.
            conset.SKCLEAR("SKCashCounterReport" & conset.Node_Id, conset.TranCon)
            conset.SKCREATE(StrStr, conset.TranCon)

            ' The final read groups SKCashCounterReport by RecIss, Flag and Rno, so receipts and
            ' issues of one flag stay on separate lines. RDate is the end date and CashCounterCode
            ' the logged-in operator's name on every row. Ordering by RDate and Rno therefore
            ' lists lines by Rno, and the counter header below appears at most once. The first
            ' branch nets rows whose Flag is exactly 'CASH' and picks RecIss by sign, with zero or
            ' more giving 'I'.
            StrStr = "select Rno,'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' RDate,"
            StrStr = StrStr & "(Select Top 1 OperName from " & conset.MAINDB & ".Dbo.Operator  with (nolock) where oper_code=" & Val(Trim(MainForm.lblusercode.Text)) & ") CashCounterCode,Sum(Amount) Amount,(CASE WHEN Sum(Amount)>= 0 THEN 'I' ELSE 'R' END) RECISS,Flag from SKCashCounterReport" & Trim(conset.Node_Id) & "  with (nolock) WHERE FLAG='CASH' group by Flag,Rno  "
            StrStr = StrStr & "UNION ALL select Rno,'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' RDate,"
            StrStr = StrStr & "(Select Top 1 OperName from " & conset.MAINDB & ".Dbo.Operator  with (nolock) where oper_code=" & Val(Trim(MainForm.lblusercode.Text)) & ") CashCounterCode,Sum(Amount) Amount,RecIss,Flag from SKCashCounterReport" & conset.Node_Id & "  with (nolock) WHERE ISNULL(FLAG,'')<>'CASH' group by RecIss,Flag,Rno order by RDate,Rno"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            ' StrPrev starts empty, so a blank operator name adds no counter header.
            StrPrev = "" : Tot1 = 0 : GTot = 0 : Tot2 = 0
            Do While mcntr.Read
                StrCode = CStr(mcntr.Item("Cashcountercode") & "")
                ' A change of counter name adds a header row holding that name in column 0.
                If UCase(Trim(StrPrev)) <> UCase(Trim(StrCode)) Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = StrCode
                    .Item(.Row, 2) = "." 'Contains this char then Change Header style
                    StrPrev = StrCode
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                StrCode = CStr(mcntr.Item("Flag") & "")
                .Item(.Row, 0) = StrCode
                StrStr = CStr(mcntr.Item("Amount") & "")
                ' Amounts are shown unsigned: StrStr is reused to hold the absolute value, and
                ' only RecIss picks the column.
                If Val(StrStr) < 0 Then StrStr = (Val(StrStr) * -1)
                ' A zero amount leaves just the label in column 0 and changes no total.
                If Val(StrStr) <> 0 Then
                    ' Credit lines add to GTot and Tot1; debit lines add to Tot2 and subtract from
                    ' Tot1, so Tot1 tracks credits minus debits. With an opening of 1000 and sales
                    ' cash of 5000 as 'R', and cash in hand of 5800 as 'I', GTot is 6000, Tot2 is
                    ' 5800 and Tot1 is 200.
                    If UCase(Trim(CStr(mcntr.Item("RecIss") & ""))) = "R" Then
                        .Item(.Row, 1) = Format((Val(StrStr)), "0.00")
                        Tot1 = Val(Tot1) + Val(.Item(.Row, 1))
                        GTot = Val(GTot) + Val(.Item(.Row, 1))
                    Else
                        .Item(.Row, 2) = Format((Val(StrStr)), "0.00")
                        Tot1 = Val(Tot1) - Val(.Item(.Row, 2))
                        Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                    End If
                End If
            Loop
            ' TOTAL shows GTot in column 1 and Tot2 in column 2, each only when nonzero.
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "TOTAL"
                If Val(GTot) <> 0 Then
                    .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                End If
                If Val(Tot2) <> 0 Then
                    .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                End If
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If

            ' Difference puts the net on the opposite side so that the two columns balance. In the
            ' example above, Tot1 = 200 goes to column 2 as 200.00; a net of -150 would go to
            ' column 1 as 150.00. The row is styled cyan.
            If Val(Tot1) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Difference"
                If Val(Tot1) > 0 Then
                    .Item(.Row, 2) = Format((Val(Tot1)), "0.00")
                Else
                    .Item(.Row, 1) = Format((Val(Tot1) * -1), "0.00")
                End If
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, s)
                Next
            End If
            mcntr.Close()

            Tot1 = 0 : GTot = 0 : Tot2 = 0
            ' Card details list single Collection rows with flag 'R', not grouped, signed
            ' receipt-positive and labelled with the TCusCode customer name followed by RecIssNo.
            ' The ORDER BY on UpDated and UpTime sorts the union of both halves together.
            StrStr = "select RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=c.tcuscode) Details,UpDated,UpTime,Remarks from CollectionV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and flag='R' "
            StrStr = StrStr & " union all select RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=c.tcuscode) Details,UpDated,UpTime,Remarks from CollectionTmpV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and flag='R' order by UpDated,Uptime "
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    ' From this block on, the '*' marker goes on the blank spacer row above the
                    ' title, while the green style goes on the title row itself.
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Card Details"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ") & CStr(mcntr.Item("RecIssNo") & "")
                ' The remark goes into whichever column the amount does not use. A receipt of 1200
                ' shows 1200.00 in column 1 with its remark in column 2; an issue shows its amount
                ' in column 2 and the remark in column 1.
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    .Item(.Row, 2) = Trim(CStr(mcntr.Item("Remarks") & ""))
                    Tot1 = Val(Tot1) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    .Item(.Row, 1) = Trim(CStr(mcntr.Item("Remarks") & ""))
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            ' This total prints both sides, writing 0.00 for a side with nothing on it.
            If Val(Tot1) <> 0 Or Val(Tot2) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total"
                .Item(.Row, 1) = Format((Val(Tot1)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            ' Cheque details list flag 'Q' rows one per record, sorted by customer name and then
            ' by largest amount, with no remark column.
            StrStr = "select RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=c.tcuscode) Details from CollectionV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and flag='Q' "
            StrStr = StrStr & " union all select RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=c.tcuscode) Details from CollectionTmpV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and flag='Q' order by details,amount desc"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Cheque Details"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ") & CStr(mcntr.Item("RecIssNo") & "")
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    Tot1 = Val(Tot1) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            If Val(Tot1) <> 0 Or Val(Tot2) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total"
                .Item(.Row, 1) = Format((Val(Tot1)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            ' Voucher details sum flag 'VO' rows per TCusCode and Remarks, so one customer with
            ' two different remarks gets two lines.
            StrStr = "select Remarks,sum(case when RecIss='R' then Amount else -Amount end) Amount,(select top 1 cusname from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=D.TCuscode) Details from CollectionV" & Trim(conset.Node_Id) & " D  with (nolock)  where isnull(Flag,'')='VO' and isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & "  group by Tcuscode,Remarks "
            StrStr = StrStr & " union all select Remarks,sum(case when RecIss='R' then Amount else -Amount end) Amount,(select top 1 cusname from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=D.TCuscode) Details from CollectionTmpV" & Trim(conset.Node_Id) & " D  with (nolock)  where isnull(Flag,'')='VO' and isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & "  group by Tcuscode,Remarks Order by details"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Voucher Details"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' The voucher label is the customer name alone, without a document number.
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ")
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    .Item(.Row, 2) = Trim(CStr(mcntr.Item("Remarks") & ""))
                    Tot1 = Val(Tot1) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    .Item(.Row, 1) = Trim(CStr(mcntr.Item("Remarks") & ""))
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            If Val(Tot1) <> 0 Or Val(Tot2) <> 0 Or Val(GTot) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total "
                .Item(.Row, 1) = Format((Val(Tot1)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If


            ' SKCASHSALREP lists five rows with Sno 0 to 4 for each non-deleted group of SalesV
            ' lines sharing RDate, RefNo, RecIssNo, YearControl and Branch. The rows cover 'Cash
            ' Sales' (C), 'Cheque Sales' (Q), 'Card Sales' (R), 'Credit Sales' (CR) and 'Voucher
            ' Sales' (VO). Each amount is a correlated, issue-positive sum of non-deleted
            ' CollectionV rows of that flag matching all five keys; a mode with no collection
            ' gives NULL. A bill paid 300 in cash and 200 by card gets 300 on Sno 0, 200 on Sno 2
            ' and NULL on the other three.
            StrStr = "select 0 Sno,'Cash Sales' Details,(select sum(case when reciss='I' then amount else -amount end) from CollectionV" & Trim(conset.Node_Id) & "  with (nolock) where flag='C' and RefNo=C.RefNo and RecIssNo=C.RecIssNo and Yearcontrol=C.YearControl and Branch=C.Branch and RDate=C.Rdate and isnull(de,'')<>'Y' ) Amount,c.refno,C.RecIssNo into SKCASHSALREP" & Trim(conset.Node_Id) & " from SalesV" & Trim(conset.Node_Id) & " C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " group by c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch "
            StrStr = StrStr & " Union all select 1 Sno,'Cheque Sales' Details,(select sum(case when reciss='I' then amount else -amount end) from CollectionV" & Trim(conset.Node_Id) & "  with (nolock) where flag='Q' and RefNo=C.RefNo and RecIssNo=C.RecIssNo and Yearcontrol=C.YearControl and Branch=C.Branch and RDate=C.Rdate and isnull(de,'')<>'Y' ) Amount,c.refno,C.RecIssNo from SalesV" & Trim(conset.Node_Id) & " C with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " group by c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch "
            StrStr = StrStr & " Union all select 2 Sno,'Card Sales' Details,(select sum(case when reciss='I' then amount else -amount end) from CollectionV" & Trim(conset.Node_Id) & "  with (nolock) where flag='R' and RefNo=C.RefNo and RecIssNo=C.RecIssNo and Yearcontrol=C.YearControl and Branch=C.Branch and RDate=C.Rdate and isnull(de,'')<>'Y' ) Amount,c.refno,C.RecIssNo from SalesV" & Trim(conset.Node_Id) & " C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " group by c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch "
            StrStr = StrStr & " Union all select 3 Sno,'Credit Sales' Details,(select sum(case when reciss='I' then amount else -amount end) from CollectionV" & Trim(conset.Node_Id) & "  with (nolock) where flag='CR' and RefNo=C.RefNo and RecIssNo=C.RecIssNo and Yearcontrol=C.YearControl and Branch=C.Branch and RDate=C.Rdate and isnull(de,'')<>'Y' ) Amount,c.refno,C.RecIssNo from SalesV" & Trim(conset.Node_Id) & " C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " group by c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch "


            StrStr = StrStr & " Union all select 4 Sno,'Voucher Sales' Details,(select sum(case when reciss='I' then amount else -amount end) from CollectionV" & Trim(conset.Node_Id) & "  with (nolock) where flag='VO' and RefNo=C.RefNo and RecIssNo=C.RecIssNo and Yearcontrol=C.YearControl and Branch=C.Branch and RDate=C.Rdate and isnull(de,'')<>'Y' ) Amount,c.refno,C.RecIssNo from SalesV" & Trim(conset.Node_Id) & " C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " group by c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch "


            ' The Tmp half pairs SalesTmpV lines with CollectionTmpV rows only, so a bill's
            ' collections are looked up in the table of the same half.
            StrStr = StrStr & " union all select 0 Sno,'Cash Sales' Details,(select sum(case when reciss='I' then amount else -amount end) from CollectionTmpV" & Trim(conset.Node_Id) & "  with (nolock) where flag='C' and RefNo=C.RefNo and RecIssNo=C.RecIssNo and Yearcontrol=C.YearControl and Branch=C.Branch and RDate=C.Rdate and isnull(de,'')<>'Y' ) Amount,c.refno,C.RecIssNo from SalesTmpV" & Trim(conset.Node_Id) & " C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " group by c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch "
            StrStr = StrStr & " Union all select 1 Sno,'Cheque Sales' Details,(select sum(case when reciss='I' then amount else -amount end) from CollectionTmpV" & Trim(conset.Node_Id) & "  with (nolock) where flag='Q' and RefNo=C.RefNo and RecIssNo=C.RecIssNo and Yearcontrol=C.YearControl and Branch=C.Branch and RDate=C.Rdate and isnull(de,'')<>'Y' ) Amount,c.refno,C.RecIssNo from SalesTmpV" & Trim(conset.Node_Id) & " C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " group by c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch "
            StrStr = StrStr & " Union all select 2 Sno,'Card Sales' Details,(select sum(case when reciss='I' then amount else -amount end) from CollectionTmpV" & Trim(conset.Node_Id) & "  with (nolock) where flag='R' and RefNo=C.RefNo and RecIssNo=C.RecIssNo and Yearcontrol=C.YearControl and Branch=C.Branch and RDate=C.Rdate and isnull(de,'')<>'Y' ) Amount,c.refno,C.RecIssNo from SalesTmpV" & Trim(conset.Node_Id) & " C with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " group by c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch "
            StrStr = StrStr & " Union all select 3 Sno,'Credit Sales' Details,(select sum(case when reciss='I' then amount else -amount end) from CollectionTmpV" & Trim(conset.Node_Id) & "  with (nolock) where flag='CR' and RefNo=C.RefNo and RecIssNo=C.RecIssNo and Yearcontrol=C.YearControl and Branch=C.Branch and RDate=C.Rdate and isnull(de,'')<>'Y' ) Amount,c.refno,C.RecIssNo from SalesTmpV" & Trim(conset.Node_Id) & " C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " group by c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch "


            StrStr = StrStr & " Union all select 4 Sno,'Voucher Sales' Details,(select sum(case when reciss='I' then amount else -amount end) from CollectionTmpV" & Trim(conset.Node_Id) & "  with (nolock) where flag='VO' and RefNo=C.RefNo and RecIssNo=C.RecIssNo and Yearcontrol=C.YearControl and Branch=C.Branch and RDate=C.Rdate and isnull(de,'')<>'Y' ) Amount,c.refno,C.RecIssNo from SalesTmpV" & Trim(conset.Node_Id) & " C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " group by c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch "

            ' SKCASHSALREP is cleared right before the SELECT INTO that recreates it.
            conset.SKCLEAR("SKCASHSALREP" & Trim(conset.Node_Id), conset.TranCon)
            conset.SKCREATE(StrStr, conset.TranCon)
            Tot1 = 0
            GTot = 0
            Tot2 = 0
            ' The read drops NULL and zero amounts and groups by Sno, Details and RecIssNo. A bill
            ' number that appears in several sales groups, or in both halves, therefore becomes a
            ' single line, and Cnt counts the rows merged into it. Sorting by Sno keeps the modes
            ' in the fixed order cash, cheque, card, credit, voucher.
            mcntr = conset.SKDATA("select Sno,sum(Amount) Amount,Details,count(*) Cnt,RecIssNo from SKCASHSALREP" & Trim(conset.Node_Id) & "  with (nolock)  where isnull(amount,0)<>0 group by Sno,Details,RecIssNo having isnull(sum(amount),0) <>0 order by Sno,details", conset.TranCon)

            ' StrPrev starts with a value that none of the five Details literals can equal, so the
            ' first record always opens a new mode block.
            StrPrev = "xxxx..XXX" : R = 0
            Do While mcntr.Read
                If UCase(Trim(StrPrev)) <> UCase(Trim(CStr(mcntr.Item("Details") & ""))) Then
                    ' Before a new mode's title, the previous mode's total is written if it has
                    ' anything. On the first record all totals are zero, so no total row appears
                    ' ahead of the first title. The label shows the bill count, such as "Total ( 3
                    ' )".
                    If Val(Tot2) <> 0 Or Val(GTot) <> 0 Or Val(Tot1) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Total ( " & Format((Val(Tot1)), "0") & " )"
                        If Val(GTot) <> 0 Then .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                        If Val(Tot2) <> 0 Then .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                        For i = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, i, csr)
                        Next
                    End If
                    ' All totals restart at a mode change, including Tot1, the bill count, so
                    ' each mode shows its own count: 3 cash bills then 2 card bills
                    ' print Total ( 3 ) and then Total ( 2 ).
                    GTot = 0
                    Tot2 = 0
                    Tot1 = 0
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    ' The mode name becomes the block title. StrPrev stores it trimmed and
                    ' upper-cased, matching the comparison that detects the next change.
                    .Item(.Row, 0) = CStr(mcntr.Item("Details") & "")
                    StrPrev = UCase(Trim(CStr(mcntr.Item("Details") & "")))

                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' Each line is labelled with its bill number only; column 1 takes positive sums
                ' into GTot and column 2 takes the rest, unsigned, into Tot2.
                .Item(.Row, 0) = "No : " & Trim(CStr(mcntr.Item("RecIssNo") & ""))
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    GTot = Val(GTot) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                ' Cnt adds to Tot1, so a line that merged two rows counts as 2 in the block's bill
                ' count.
                Tot1 = Val(CStr(mcntr.Item("Cnt") & " ")) + Val(Tot1)
                R = R + 1
            Loop
            ' The last mode block has no following change to trigger its total, so its total is
            ' written here after the loop.
            If Val(Tot1) <> 0 Or Val(Tot2) <> 0 Or Val(GTot) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total ( " & Format((Val(Tot1)), "0") & " )"
                If Val(GTot) <> 0 Then .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                If Val(Tot2) <> 0 Then .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            ' SKCRSAL is cleared before the SELECT INTO below recreates it.
            conset.SKCLEAR("SKCRSAL" & conset.Node_Id, conset.TranCon)
            StrPrev = "999999999999999"
            ' SKCRSAL collects flag CR and CP rows whose EntryPoint contains "Receipt" or
            ' "Payment", signed receipt-positive. RemoveFlag starts as 'N' so that the update
            ' below can mark some of them.
            StrStr = "select EntryPoint,RDate,'N' RemoveFlag,RefNo,Branch,CashCounterCode,Node_Id,RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer with (nolock)  where cuscode=c.tcuscode) Details into SKCRSAL" & conset.Node_Id & " from CollectionV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and flag in('CR','CP') and (isnull(EntryPoint,'') like ('%Receipt%') or isnull(EntryPoint,'') like ('%Payment%')) "
            StrStr = StrStr & " union all select EntryPoint,RDate,'N' RemoveFlag,RefNo,Branch,CashCounterCode,Node_Id,RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=c.tcuscode) Details from CollectionTmpV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and flag in('CR','CP') and (isnull(EntryPoint,'') like ('%Receipt%') or isnull(EntryPoint,'') like ('%Payment%')) order by details,amount desc"
            conset.SKCREATE(StrStr, conset.TranCon)
            ' The update, run through SKCREATE, sets RemoveFlag 'Y' on rows that have a
            ' non-deleted Outstanding row with RecPay P or M on the same RefNo, RecIssNo,
            ' CashCounterCode, Node_Id and RDate. Marked rows leave the Receipts(O) and
            ' Payments(O) lists and appear in PAYMENT Details instead. A NULL in any of these key
            ' columns fails the equality test, so such rows stay unmarked.
            conset.SKCREATE("Update  SKCRSAL" & conset.Node_Id & " set RemoveFlag='Y' from SKCRSAL" & conset.Node_Id & " A  with (nolock) ,Outstanding B  with (nolock) where b.RecPay in('P','M') and a.refno=b.refno and a.recissno=b.recissno and a.cashcountercode=b.cashcountercode and a.node_id=b.node_id and isnull(b.de,'')<>'Y' and a.rdate=b.rdate ", conset.TranCon)
            ' Receipts(O) takes unmarked rows with a positive amount, so they land in column 1 and
            ' add to GTot.
            mcntr = conset.SKDATA("select EntryPoint,RecIssNo,Amount,Details from SKCRSAL" & conset.Node_Id & " c  with (nolock) where isnull(removeflag,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Amount,0)>0 order by EntryPoint,details,amount desc", conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Receipts(O)"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ") & CStr(mcntr.Item("RecIssNo") & "")
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    GTot = Val(GTot) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total"
                If Val(GTot) <> 0 Then .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                If Val(Tot2) <> 0 Then .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            StrPrev = "999999999999999"
            ' Payments(O) takes unmarked rows with a negative amount, shown unsigned in column 2
            ' and added to Tot2.
            mcntr = conset.SKDATA("select EntryPoint,RecIssNo,Amount,Details from SKCRSAL" & conset.Node_Id & " c  with (nolock) where isnull(removeflag,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Amount,0)<0 order by EntryPoint,details,amount desc", conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Payments(O)"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ") & CStr(mcntr.Item("RecIssNo") & "")
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    GTot = Val(GTot) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total"
                If Val(GTot) <> 0 Then .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                If Val(Tot2) <> 0 Then .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            '-------------------------SR Refund Card Details-------------------------------
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            ' SR refund details read the SalesReturn base table, grouped by RecIssNo, RefNo,
            ' Branch, RDate, UpStaff and SubCode, with Pieces and Total signed receipt-positive
            ' and the label taken from SubProduct. UPTIME is characters 12 to 21 of the style-100
            ' text of the first matching UpTime.
            StrStr = "select RecissNo,isnull(sum(case when isnull(RecIss,'')='R' then Pieces else -Pieces end),0) Pieces,isnull(sum(case when isnull(RecIss,'')='R' then Total else -Total end),0) Amount,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct  with (nolock) where Subcode=c.subcode) Details,substring(Convert(char(20),(SELECT top 1 UpTime FROM SALESRETURN  with (nolock) WHERE RDATE=C.RDATE AND UPSTAFF=C.UPSTAFF AND ISNULL(DE,'')<>'Y' AND REFNO=C.REFNO AND RECISSNO=C.RECISSNO AND BRANCH=C.BRANCH),100),12,10) UPTIME from SalesReturn c  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & "  group by RecIssno,REFNO,BRANCH,RDATE,UPSTAFF,SubCode order by details,amount desc"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "SR Refund Details"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = mcntr.Item("Details")
                ' Pieces print without a sign after the bill number, so RecIssNo 45 with Pieces -2
                ' shows as "No 45/2".
                If Val(CStr(mcntr.Item("Pieces") & "")) >= 0 Then
                    .Item(.Row, 1) = "No " & Trim(CStr(mcntr.Item("RecIssNo") & "")) & "/" & CStr(Val(Trim(CStr(mcntr.Item("Pieces") & ""))))
                Else
                    .Item(.Row, 1) = "No " & Trim(CStr(mcntr.Item("RecIssNo") & "")) & "/" & CStr(Val((Trim(CStr(mcntr.Item("Pieces") & "")) * -1)))
                End If
                ' Both signs print in column 2. A positive amount adds to Tot2, and a negative
                ' one, shown unsigned, adds to GTot, which the total row then puts in column 1. A
                ' refund of 750 shows 750.00 in column 2 and raises Tot2 by 750.
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    GTot = Val(GTot) + Val(.Item(.Row, 2))
                End If
                ' A non-blank UPTIME gets its own row under the item, holding that text in column
                ' 0.
                If Trim(CStr(mcntr.Item("UPTIME") & "")) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Trim(CStr(mcntr.Item("UPTIME") & ""))
                End If
                R = R + 1
            Loop
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total"
                .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            '-------------------------SR Exchange Card Details-------------------------------
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            ' SR exchange details take sales lines with negative Pieces, signed issue-positive,
            ' per RecIssNo and SubCode in each half. As with refunds, both signs print in column
            ' 2, but here positive sums go to GTot and negative ones to Tot2.
            StrStr = "select RecIssNo,isnull(sum(case when isnull(RecIss,'')='I' then Pieces else -Pieces end),0) Pieces,isnull(sum(case when isnull(RecIss,'')='I' then Total else -Total end),0) Amount,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct  with (nolock) where Subcode=c.subcode) Details from SalesV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(pieces,0)<0 and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & "  group by RecIssNo,SubCode "
            StrStr = StrStr & " union all select RecIssNo,isnull(sum(case when isnull(RecIss,'')='I' then Pieces else -Pieces end),0) Pieces,isnull(sum(case when isnull(RecIss,'')='I' then Total else -Total end),0) Amount,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct  with (nolock) where Subcode=c.subcode) Details from SalesTmpV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(pieces,0)<0 and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & "  group by RecIssNo,SubCode order by details,amount desc"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "SR Exchange Details"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ")
                If Val(CStr(mcntr.Item("Pieces") & "")) >= 0 Then
                    .Item(.Row, 1) = "No " & Trim(CStr(mcntr.Item("RecIssNo") & "")) & "/" & CStr(Val(Trim(CStr(mcntr.Item("Pieces") & ""))))
                Else
                    .Item(.Row, 1) = "No " & Trim(CStr(mcntr.Item("RecIssNo") & "")) & "/" & CStr(Val((Trim(CStr(mcntr.Item("Pieces") & "")) * -1)))
                End If
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    GTot = Val(GTot) + Val(.Item(.Row, 2))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total"
                .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            '-------------------------Home Delivery Card Details-------------------------------
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            ' Home delivery details sum Total per RecIssNo and TCusCode for lines with HomeDel
            ' 'Y'; the sum is not signed by RecIss.
            StrStr = "select RecIssNo,sum(Total) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=c.tcuscode) Details from SalesV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(homedel,'')='Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " group by recissno,tcuscode "
            StrStr = StrStr & " union all select RecIssNo,sum(Total) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=c.tcuscode) Details from SalesTmpV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(homedel,'')='Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " group by recissno,tcuscode order by details,amount desc"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Home Delivery Details"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ") & CStr(mcntr.Item("RecIssNo") & "")
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    GTot = Val(GTot) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total"
                .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            '------------------------------------Payment---------------------------------------------

            StrStr = "select EntryPoint,RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=c.cuscode) Details,Remarks from CollectionV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and flag='PA'"
            ' PAYMENT Details combines four sources: flag 'PA' rows from CollectionV and
            ' CollectionTmpV, the SKCRSAL rows marked 'Y' above with their stored sign, and
            ' CollTran petty cash transfers. The ORDER BY at the end sorts the whole union by
            ' EntryPoint, name and amount.
            StrStr = StrStr & " union all select EntryPoint,RecIssNo,Amount,Details,'' Remarks from SKCRSAL" & conset.Node_Id & " c  with (nolock) where isnull(removeflag,'')='Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' Transfers are issue-positive here. A transfer receipt of 1000 becomes -1000 and
            ' shows as 1000.00 in column 2, the same column the cash summary gives it.
            StrStr = StrStr & " union all select 'PETTYCASH TRANSFER' EntryPoint,RecIssNo,(case when reciss='I' then Amount else -Amount end) Amount,'TRANSFER PETTYCASH' Details,Remarks from CollTran  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and billtype in('TR')  "
            StrStr = StrStr & " union all select EntryPoint,RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=c.cuscode) Details,Remarks from CollectionTmpV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and flag='PA' order by EntryPoint,details,amount desc"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            StrPrev = "999999999999999"
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "PAYMENT Details"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ") & CStr(mcntr.Item("RecIssNo") & "")
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    GTot = Val(GTot) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                ' A non-blank remark gets its own row below the entry, styled in the blue
                ' SmallFont style.
                If Trim(CStr(mcntr.Item("Remarks") & "")) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Trim(CStr(mcntr.Item("Remarks") & ""))
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, cstyle1)
                    Next
                End If
                R = R + 1
            Loop
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total"
                .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            GTot = 0 : Tot1 = 0 : Tot2 = 0

            ' Loyalty details list flag 'LO' rows one per record, signed receipt-positive, with
            ' the TCusCode name and RecIssNo as the label.
            StrStr = "select RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer with (nolock)  where cuscode=c.tcuscode) Details from CollectionV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and flag='LO' "
            StrStr = StrStr & " union all select RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer with (nolock)  where cuscode=c.tcuscode) Details from CollectionTmpV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and flag='LO' order by details,amount desc"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "LOYALITY Details"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ") & CStr(mcntr.Item("RecIssNo") & "")
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    GTot = Val(GTot) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total"
                .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            ' Discount details do the same for flag 'LS'.
            StrStr = "select RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=c.tcuscode) Details from CollectionV" & Trim(conset.Node_Id) & " c with (nolock)  where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and flag='LS' "
            StrStr = StrStr & " union all select RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=c.tcuscode) Details from CollectionTmpV" & Trim(conset.Node_Id) & " c  with (nolock) where isnull(cashcounterreport,'')<>'N' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & StrStr1 & " and flag='LS' order by details,amount desc"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "DISCOUNT Details"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ") & CStr(mcntr.Item("RecIssNo") & "")
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    GTot = Val(GTot) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total"
                .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            '--------------------------------Order------------------------------------------------------------------------
            mcntr = conset.SKDATA("Select * from sysobjects where name='OrderBook' and xtype='U'", conset.TranCon)
            ' The order booking block runs only when sysobjects on conset.TranCon lists a user
            ' table (xtype 'U') named OrderBook, so databases without that table skip it.
            If mcntr.Read Then
                GTot = 0 : Tot1 = 0 : Tot2 = 0
                ' Orders are summed by OrderNo and TCusCode, so a customer with two orders gets
                ' two lines carrying the same name.
                StrStr = "select sum(Total) Amount,(select top 1 cusname from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=D.TCuscode) Details,count(*) Cnt from OrderBook D  with (nolock)  where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & "  group by OrderNo,Tcuscode Order by details"
                mcntr = conset.SKDATA(StrStr, conset.TranCon)
                R = 0
                Do While mcntr.Read
                    If R = 0 Then
                        .Rows.Count = .Rows.Count + 2
                        .Item(.Rows.Count - 2, 2) = "*"
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Order Booking Details"
                        For i = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, i, aCstyle)
                        Next
                    End If
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ")
                    If CStr(mcntr.Item("Amount") & "") > 0 Then
                        .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                        GTot = Val(GTot) + Val(.Item(.Row, 1))
                    Else
                        .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                        Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                    End If
                    R = R + 1
                Loop
                If Val(GTot) <> 0 Or Val(Tot2) <> 0 Or Val(Tot1) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Total "
                    .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                    .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, csr)
                    Next
                End If
            End If

            GTot = 0 : Tot1 = 0 : Tot2 = 0


            ' Order delivery details sum sales lines that carry a non-empty OrderNo, per OrderNo
            ' and TCusCode in each half.
            StrStr = "select sum(Total) Amount,(select top 1 cusname from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=D.TCuscode) Details,count(*) Cnt from SalesV" & Trim(conset.Node_Id) & " D   with (nolock) where isnull(OrderNo,'')<>'' and isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & "  group by OrderNo,Tcuscode "
            StrStr = StrStr & " union all select sum(Total) Amount,(select top 1 cusname from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=D.TCuscode) Details,count(*) Cnt from SalesTmpV" & Trim(conset.Node_Id) & " D   with (nolock) where isnull(OrderNo,'')<>'' and isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & "  group by OrderNo,Tcuscode Order by details"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Order Delivery Details"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ")
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    GTot = Val(GTot) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Or Val(Tot1) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total "
                .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If

            '-------------------------------Order Advance----------------------------------------------
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            ' Order advance details net flag 'OR' collections per TCusCode, receipt-positive. Each
            ' half gives its own line, so one customer can appear twice.
            StrStr = "select sum(case when RecIss='R' then Amount else -Amount end) Amount,(select top 1 cusname from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=D.TCuscode) Details from CollectionV" & Trim(conset.Node_Id) & " D  with (nolock)  where isnull(Flag,'')='OR' and isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & "  group by Tcuscode "
            StrStr = StrStr & " union all select sum(case when RecIss='R' then Amount else -Amount end) Amount,(select top 1 cusname from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=D.TCuscode) Details from CollectionTmpV" & Trim(conset.Node_Id) & " D  with (nolock)  where isnull(Flag,'')='OR' and isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & "  group by Tcuscode Order by details"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Order Advance Details"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ")
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    GTot = Val(GTot) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Or Val(Tot1) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total "
                .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If

            '-------------------------------D Purchase Credit----------------------------------------------
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            ' Credit purchases read the DPurchase base table for Flag 'D' and billtype 'CR',
            ' netting TotalAmt receipt-positive per CusCode, InvoiceNo and BillNo. StrStr1 is
            ' appended, so DPurchase must carry the filter's columns.
            StrStr = "select BillNo,sum(case when RecIss='R' then TotalAmt else -TotalAmt end) Amount,(select top 1 cusname from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=D.Cuscode) Details,InvoiceNo from DPurchase D   with (nolock) where isnull(Flag,'')='D' and isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & "  and billtype='CR' group by cuscode,InvoiceNo,BillNo Order by details"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "CREDIT PURCHASE "
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' The purchase label is the customer name with the invoice number in brackets.
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " (") & CStr(mcntr.Item("InvoiceNo") & "") & ")"
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    GTot = Val(GTot) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Or Val(Tot1) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total "
                .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            '-------------------------------Deleted Bills----------------------------------------------
            StrStr = "select BillNo,RECISSNO,sum(case when RecIss='R' then Total else -Total end) Amount,(select top 1 cusname from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=D.TCuscode) Details,DelReason from SalesV" & Trim(conset.Node_Id) & " D  with (nolock)  where isnull(de,'')='Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & "  group by tcuscode,delreason,BillNo,RECISSNO "
            ' Deleted sales is the only block that reads rows with De 'Y', which are in the work
            ' tables because the copies at the top did not filter on De. Sorting is by RECISSNO
            ' and then name across both halves.
            StrStr = StrStr & " union all select BillNo,RECISSNO,sum(case when RecIss='R' then Total else -Total end) Amount,(select top 1 cusname from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=D.TCuscode) Details,DelReason from SalesTmpV" & Trim(conset.Node_Id) & " D  with (nolock)  where isnull(de,'')='Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & "  group by tcuscode,delreason,BillNo,RECISSNO Order by RECISSNO,details"
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "DELETED SALES "
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " (") & CStr(mcntr.Item("RECISSNO") & "") & ")"
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    GTot = Val(GTot) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                ' Each deleted bill line is followed by a row holding its DelReason.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("DELREASON") & "")
                R = R + 1
            Loop
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Or Val(Tot1) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total "
                .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            ' Gift voucher details read GiftCoupon rows not marked adjt 'Y'. Remarks is the
            ' product name reached through GiftcouponMaster.GiftCode and SubProduct, and it goes
            ' in the column opposite the amount.
            StrStr = "select RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=c.cuscode) Details,UpDated,UpTime,(Select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where subcode=(Select top 1 GiftCode From " & conset.MAINDB & ".Dbo.GiftcouponMaster where CouponCode=C.CouponCode)) Remarks,CouponCode from GiftCoupon c  with (nolock) where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & " and isnull(adjt,'')<>'Y' Order by CouponCode,RecIssNo "
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Gift Voucher Details"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ") & CStr(mcntr.Item("RecIssNo") & "")
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    .Item(.Row, 2) = Trim(CStr(mcntr.Item("Remarks") & ""))
                    GTot = Val(GTot) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    .Item(.Row, 1) = Trim(CStr(mcntr.Item("Remarks") & ""))
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            ' R > 0 makes the total appear whenever there were records, even if they net to zero;
            ' the label carries the record count, such as "Total [ 3 ]".
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Or R > 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total [ " & CStr(R) & " ]"
                .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If
            GTot = 0 : Tot1 = 0 : Tot2 = 0
            ' Gift issue details filter GiftTrans on TranDate rather than RDate. DISTINCT
            ' collapses rows identical in every selected column, and SubCode is aliased CouponCode
            ' so the ordering follows the same name as in the voucher block.
            StrStr = "select distinct RecIssNo,(case when isnull(RecIss,'')='R' then Amount else -Amount end) Amount,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer  with (nolock) where cuscode=c.cuscode) Details,UpDated,UpTime,(Select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where subcode=C.SubCode) Remarks,SubCode CouponCode from GiftTrans c  with (nolock) where isnull(de,'')<>'Y' and TranDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & StrStr1 & " Order by CouponCode,RecIssNo "
            mcntr = conset.SKDATA(StrStr, conset.TranCon)
            R = 0
            Do While mcntr.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 2
                    .Item(.Rows.Count - 2, 2) = "*"
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Gift Issue Details"
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, aCstyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = CStr(mcntr.Item("Details") & " ") & CStr(mcntr.Item("RecIssNo") & "")
                If CStr(mcntr.Item("Amount") & "") > 0 Then
                    .Item(.Row, 1) = Format((Val(CStr(mcntr.Item("Amount") & ""))), "0.00")
                    .Item(.Row, 2) = Trim(CStr(mcntr.Item("Remarks") & ""))
                    GTot = Val(GTot) + Val(.Item(.Row, 1))
                Else
                    .Item(.Row, 2) = Format((Val(CStr(mcntr.Item("Amount") & "")) * -1), "0.00")
                    .Item(.Row, 1) = Trim(CStr(mcntr.Item("Remarks") & ""))
                    Tot2 = Val(Tot2) + Val(.Item(.Row, 2))
                End If
                R = R + 1
            Loop
            If Val(GTot) <> 0 Or Val(Tot2) <> 0 Or R > 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total [ " & CStr(R) & " ]"
                .Item(.Row, 1) = Format((Val(GTot)), "0.00")
                .Item(.Row, 2) = Format((Val(Tot2)), "0.00")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, csr)
                Next
            End If


            ' The three helper tables are cleared here. The SalesV, SalesTmpV, CollectionV and
            ' CollectionTmpV copies remain until the next click clears them at the top.
            conset.SKCLEAR("SKCashCounterReport" & conset.Node_Id, conset.TranCon)
            conset.SKCLEAR("SKCASHSALREP" & Trim(conset.Node_Id), conset.TranCon)
            conset.SKCLEAR("SKCRSAL" & conset.Node_Id, conset.TranCon)
            ' AutoSizeCols runs after all rows exist, so the widths fit the widest text in each
            ' column.
            .AutoSizeCols()

            ' Row 0, column 0 is made current and the grid takes focus, so the report opens at its
            ' top.
            .Row = 0
            .Col = 0

            .Focus()
        End With
    End Sub
End Class
