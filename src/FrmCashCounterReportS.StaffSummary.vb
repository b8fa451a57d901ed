' Builds a staff-by-date cash counter summary in C1FlexGrid2 for the date range, branch, cash
' counter and user chosen on the form. SplReport first fills several work tables through conset,
' each suffixed with Node_Id. These are the bill-level payment splits (SKCASHSALREP, fed by the
' collection aggregate in SKCASHSALREPCol), the distinct bills (SKSalesCnt), and one long UNION
' ALL into SKCashCounterReport of sales, returns, card transactions and collections. Every row of
' that union carries an Rno sort key, a Flag caption and a RecIss direction. A distinct query over
' that table creates one grid column per Flag/RecIss/Rno key, and a second query fills one grid
' row per staff name and date by matching the same key. Yellow Total rows are added after each
' date, after the last date, and as a grand total, and the work tables are cleared again at the
' end.
Imports System.Data.SqlClient
Partial Public Class FrmCashCounterReportS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and reads every input from form controls. The order of steps matters:
    ''' each work table is read by queries built after it, and the header row must be complete
    ''' before any data row is matched against it.
    ''' </summary>
    Private Sub SplReport()
        Dim rs As SqlDataReader = Nothing
        Dim strsql As String
        Dim CurRow As Integer
        Dim strSqlQry As String = ""
        Dim StrSqlQry1 As String
        Dim BilAmt, BilVal, MiscAmt As Double
        Dim flag As Boolean
        Dim plRowIndex As Integer
        Dim BalAmt, TOTBilAmt As Double
        Dim CurCol, OldCol As Integer
        Dim CurRowIndex As Integer
        Dim Dta1 As String
        Dim Staffname, Staffcode, Staffcode1, Staffname1, Rnno As String
        Dim Fields() As String
        Dim slNo As Boolean
        Dim cstyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim TstyleList As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim CCode As String = ""

        ' Combo texts carry a caption, then a backtick, then a code, and Mid after InStr takes the
        ' code. For example, "Main`3" gives 3 and adds AND ISNULL(BRANCH,0) = 3. With no backtick,
        ' InStr returns 0 and the whole text is used; a code that evaluates to 0 adds no branch
        ' filter.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
            CCode = CCode & " AND ISNULL(BRANCH,0) = " & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If

        ' The counter filter is skipped when the code part is ALL or empty. Single quotes are
        ' doubled so that a code containing one stays inside the SQL string literal.
        If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) <> "ALL" And Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) <> "" Then
            CCode = CCode & " AND ISNULL(CASHCOUNTERCODE,'') = '" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'"
        End If

        ' A non-empty user code restricts every query below that appends CCode to rows whose
        ' upstaff equals it.
        If Not Trim(Mid(CboUser.Text, InStr(Trim(CboUser.Text), "`") + 1)) = "" Then
            CCode = CCode & " AND ISNULL(upstaff,'') = '" & Replace(Trim(Mid(CboUser.Text, InStr(Trim(CboUser.Text), "`") + 1)), "'", "''") & "'"
        End If

        ' Builds one row per bill (the GROUP BY keys) for each of four payment kinds, Sno 1 to 4,
        ' from Sales and SalesTmp. The INTO on the first SELECT creates SKCASHSALREP with the
        ' types of the union's columns, so the 999999999999.99 placeholder gives Amount a decimal
        ' type with two places, wide enough for the amounts written later.
        strSqlQry = "select c.recissno,c.yearcontrol,c.branch,c.UpStaff,C.CashcounterCode,C.RDate,1 Sno,'Cash Sales' Details,999999999999.99 Amount,c.refno" &
                    " into SKCASHSALREP" & Trim(conset.Node_Id) &
                    " from Sales C  with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode &
                    " group by c.UpStaff,C.CashcounterCode,c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch "
        ' SalesTmp rows use the same filters and keys as Sales, so a bill is picked up whichever
        ' of the two tables holds it.
        strSqlQry = strSqlQry & " union all select c.recissno,c.yearcontrol,c.branch,c.UpStaff,C.CashcounterCode,C.RDate,1 Sno,'Cash Sales' Details,999999999999.99 Amount,c.refno" &
                    " from SalesTmp C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode &
        " group by c.UpStaff,C.CashcounterCode,c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch "
        ' Cheque (2), card (3) and credit (4) rows start at 0. The Sno values later become the Rno
        ' sort keys of these columns in the main union.
        strSqlQry = strSqlQry &
        " Union all select c.recissno,c.yearcontrol,c.branch,c.UpStaff,C.CashcounterCode,C.RDate,2 Sno,'Cheque Sales' Details,0 Amount,c.refno" &
                    " from Sales C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode &
        " group by c.UpStaff,C.CashcounterCode,c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch " &
        " Union all select c.recissno,c.yearcontrol,c.branch,c.UpStaff,C.CashcounterCode,C.RDate,2 Sno,'Cheque Sales' Details,0 Amount,c.refno" &
        " from SalesTmp C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode &
        " group by c.UpStaff,C.CashcounterCode,c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch " &
        " Union all select c.recissno,c.yearcontrol,c.branch,c.UpStaff,C.CashcounterCode,C.RDate,3 Sno,'Card Sales' Details,0 Amount,c.refno" &
        " from Sales C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode &
        " group by c.UpStaff,C.CashcounterCode,c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch " &
        " Union all select c.recissno,c.yearcontrol,c.branch,c.UpStaff,C.CashcounterCode,C.RDate,3 Sno,'Card Sales' Details,0 Amount,c.refno" &
        " from SalesTmp C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode &
        " group by c.UpStaff,C.CashcounterCode,c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch " &
        " Union all select c.recissno,c.yearcontrol,c.branch,c.UpStaff,C.CashcounterCode,C.RDate,4 Sno,'Credit Sales' Details,0 Amount,c.refno" &
        " from Sales C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode &
        " group by c.UpStaff,C.CashcounterCode,c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch " &
        " Union all select c.recissno,c.yearcontrol,c.branch,c.UpStaff,C.CashcounterCode,C.RDate,4 Sno,'Credit Sales' Details,0 Amount,c.refno" &
        " from SalesTmp C  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode &
        " group by c.UpStaff,C.CashcounterCode,c.Rdate,c.refno,c.recissno,c.yearcontrol,c.branch "
        ' The table is cleared before SELECT INTO, which requires that its target does not exist
        ' yet.
        conset.SKCLEAR("SKCASHSALREP" & Trim(conset.Node_Id), conset.TranCon)
        conset.SKCREATE(strSqlQry, conset.TranCon)

        ' Resets the placeholder, so a payment kind with no matching collection stays at 0 and is
        ' then dropped by the HAVING clause in the main union.
        conset.SKCREATE("Update SKCASHSALREP" & Trim(conset.Node_Id) & " Set Amount= 0", conset.TranCon)

        conset.SKCLEAR("SKCASHSALREPCol" & Trim(conset.Node_Id), conset.TranCon)
        ' Nets collection amounts per bill, date and payment flag, counting issues as positive and
        ' every other RecIss as negative; for example, 1000 issued and 200 with RecIss R give 800.
        ' No CCode filter is applied here, because the joins in the updates below limit the rows
        ' to bills already in SKCASHSALREP.
        strSqlQry = "select Flag,RefNo,RecIssno,YearControl,Branch,RDate,sum(case when reciss='I' then amount else -amount end) Amount" &
                    " into SKCASHSALREPCol" & Trim(conset.Node_Id) & " from collection with (nolock)  where " &
                " flag in('C','Q','R','CR') and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and  isnull(de,'')<>'Y' group by Rdate,refno,recissno,yearcontrol,branch,flag "
        strSqlQry = strSqlQry &
                    " union all select Flag,RefNo,RecIssno,YearControl,Branch,RDate,sum(case when reciss='I' then amount else -amount end) Amount" &
                    " from collectionTmp  with (nolock) where " &
             " flag in('C','Q','R','CR') and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and  isnull(de,'')<>'Y' group by Rdate,refno,recissno,yearcontrol,branch,flag "
        conset.SKCREATE(strSqlQry, conset.TranCon)

        ' Copies each bill's net into its matching payment row by flag: C goes to Cash Sales, and
        ' the next three statements map Q to Cheque, R to Card and CR to Credit. A match needs
        ' refno, recissno, branch, yearcontrol and rdate all to be equal.
        conset.SKCREATE("Update SKCASHSALREP" & Trim(conset.Node_Id) & " Set Amount=B.Amount from SKCASHSALREP" & Trim(conset.Node_Id) & " a with (nolock) ,SKCASHSALREPcol" & Trim(conset.Node_Id) & " b  with (nolock) where a.refno=b.refno and a.recissno=b.recissno and a.branch=b.branch and a.details='Cash Sales' and b.flag='C' and a.yearcontrol=b.yearcontrol and a.rdate=b.rdate ", conset.TranCon)

        conset.SKCREATE("Update SKCASHSALREP" & Trim(conset.Node_Id) & " Set Amount=B.Amount from SKCASHSALREP" & Trim(conset.Node_Id) & " a with (nolock) ,SKCASHSALREPcol" & Trim(conset.Node_Id) & " b  with (nolock) where a.refno=b.refno and a.recissno=b.recissno and a.branch=b.branch and a.details='Cheque Sales' and b.flag='Q' and a.yearcontrol=b.yearcontrol and a.rdate=b.rdate ", conset.TranCon)

        conset.SKCREATE("Update SKCASHSALREP" & Trim(conset.Node_Id) & " Set Amount=B.Amount from SKCASHSALREP" & Trim(conset.Node_Id) & " a with (nolock) ,SKCASHSALREPcol" & Trim(conset.Node_Id) & " b  with (nolock) where a.refno=b.refno and a.recissno=b.recissno and a.branch=b.branch and a.details='Card Sales' and b.flag='R' and a.yearcontrol=b.yearcontrol and a.rdate=b.rdate ", conset.TranCon)

        conset.SKCREATE("Update SKCASHSALREP" & Trim(conset.Node_Id) & " Set Amount=B.Amount from SKCASHSALREP" & Trim(conset.Node_Id) & " a with (nolock) ,SKCASHSALREPcol" & Trim(conset.Node_Id) & " b  with (nolock) where a.refno=b.refno and a.recissno=b.recissno and a.branch=b.branch and a.details='Credit Sales' and b.flag='CR' and a.yearcontrol=b.yearcontrol and a.rdate=b.rdate ", conset.TranCon)

        ' Collects distinct bill identities, counted later as SALESCOUNT; the DISTINCT applies
        ' within each side of the UNION ALL.
        conset.SKCLEAR("SKSalesCnt" & Trim(conset.Node_Id), conset.TranCon)
        strSqlQry = "select distinct RecIssNo,RefNo,Node_Id,Branch,UpStaff,cashcountercode,RDate into SKSalesCnt" & conset.Node_Id & " from sales  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' " & CCode & "  "
        strSqlQry = strSqlQry & " union all select distinct RecIssNo,RefNo,Node_Id,Branch,UpStaff,cashcountercode,RDate from salesTmp  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' " & CCode & "  "
        conset.SKCREATE(strSqlQry, conset.TranCon)

        ' Starts the main union that creates SKCashCounterReport with UpStaff, Rno, RDate,
        ' cashcountercode, Amount, RecIss and flag. Rno is the column sort key. Lines with
        ' non-negative or null pieces are summed into SALES under Rno 12, per staff, counter and
        ' date.
        strSqlQry = "select UpStaff,12 Rno,RDate,cashcountercode,sum(case when isnull(pieces,0)>= 0 then total else 0 end) Amount,'R' RecIss,'SALES' flag" &
                    " into SKCashCounterReport" & conset.Node_Id & " from sales  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' " & CCode & " group by upstaff,cashcountercode,RDate "
        strSqlQry = strSqlQry & " union all select UpStaff,12 Rno,RDate,cashcountercode,sum(case when isnull(pieces,0)>= 0 then total else 0 end) Amount,'R' RecIss,'SALES' flag from salesTmp  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' " & CCode & " group by upstaff,cashcountercode,RDate "

        ' Lines with negative pieces become positive SALES RETURN amounts under Rno 10. For
        ' example, totals of 500 at 2 pieces and -100 at -1 piece give SALES 500 and SALES RETURN
        ' 100.
        strSqlQry = strSqlQry & " union all select UpStaff,10 Rno,RDate,cashcountercode,sum(case when isnull(pieces,0)<0 then total*-1 else 0 end) Amount,'I' RecIss,'SALES RETURN' flag from sales  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode & "  group by upstaff,cashcountercode,RDate"
        strSqlQry = strSqlQry & " union all select UpStaff,10 Rno,RDate,cashcountercode,sum(case when isnull(pieces,0)<0 then total*-1 else 0 end) Amount,'I' RecIss,'SALES RETURN' flag from salesTmp  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode & "  group by upstaff,cashcountercode,RDate"

        ' Card transactions give PAY IN (RecIss R, Rno 0) and PAY OUT (RecIss I, Rno 14) as plain
        ' sums per staff, counter and date.
        strSqlQry = strSqlQry & " union all select UpStaff,0 Rno,RDate,cashcountercode,sum(Amount) Amount,RecIss,'PAY IN' flag from CardTrans  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode & " AND RECISS='R' group by upstaff,cashcountercode,RDate,RecIss "
        strSqlQry = strSqlQry & " union all select UpStaff,14 Rno,RDate,cashcountercode,sum(Amount) Amount,RecIss,'PAY OUT' flag from CardTrans  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode & " AND RECISS='I' group by upstaff,cashcountercode,RDate,RecIss "
        strSqlQry = strSqlQry & " union all select UpStaff,15 Rno,RDate,cashcountercode,sum(case when reciss='R' then amount else -amount end) Amount,(case when sum(case when reciss='R' then amount else -amount end)>0 then 'I' else 'R' end) RecIss" &
                ",(select top 1 flagdetail from " & conset.MAINDB & ".Dbo.flag  with (nolock) where flag='C') Flag" &
                " from CardTrans c   with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode & " group by upstaff,cashcountercode,RDate "
        ' Rows of salesReturn share Rno 10 and the SALES RETURN caption with the negative-piece
        ' sales lines, so both land in one column.
        strSqlQry = strSqlQry & " union all select UpStaff,10 Rno,RDate,cashcountercode,sum(total) Amount,'I' RecIss,'SALES RETURN' flag from salesReturn  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  " & CCode & "  group by upstaff,cashcountercode,RDate"
        strSqlQry = strSqlQry & " union all select UpStaff,15 Rno,RDate,cashcountercode,sum(case when reciss='I' then amount else -amount end) Amount,(case when sum(case when reciss='I' then amount else -amount end)>0 then 'I' else 'R' end) RecIss" &
        ",(select top 1 flagdetail from " & conset.MAINDB & ".Dbo.flag  with (nolock) where flag=C.flag) Flag" &
        " from collection c  with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag in('C')  " & CCode & " group by upstaff,cashcountercode,flag,RDate "
        strSqlQry = strSqlQry & " union all select UpStaff,15 Rno,RDate,cashcountercode,sum(case when reciss='I' then amount else -amount end) Amount,(case when sum(case when reciss='I' then amount else -amount end)>0 then 'I' else 'R' end) RecIss" &
               ",(select top 1 flagdetail from " & conset.MAINDB & ".Dbo.flag  with (nolock) where flag=C.flag) Flag" &
               " from collectionTmp c  with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag in('C')  " & CCode & " group by upstaff,cashcountercode,flag,RDate "
        ' Counts SKSalesCnt rows per staff, counter and date as SALESCOUNT under Rno 12, so the
        ' bill count sorts next to the SALES column.
        strSqlQry = strSqlQry & " union all select UpStaff,12 Rno,RDate,cashcountercode,count(*) Amount,'R' RecIss,'SALESCOUNT' flag from SKsalescnt" & conset.Node_Id &
                    "  with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") &
                    "' group by upstaff,cashcountercode,RDate "

        ' RO collections under Rno 9998 are netted as receipts minus issues, while PA (11) and LS
        ' (13) below are netted as issues minus receipts. RecIss is set from the sign in each
        ' case, but it does not reach the column key, because 9998, 11 and 13 are in the fixed Rno
        ' list.
        strSqlQry = strSqlQry & " union all select UpStaff,9998 Rno,RDate,cashcountercode,sum(case when reciss='R' then amount else -amount end) Amount,(case when sum(case when reciss='R' then amount else -amount end)>0 then 'R' else 'I' end) RecIss,(select top 1 flagdetail from " & conset.MAINDB & ".Dbo.flag  with (nolock) where flag=C.flag) Flag from collection c  with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag in('RO')  " & CCode & " group by upstaff,cashcountercode,flag,RDate "
        strSqlQry = strSqlQry & " union all select UpStaff,9998 Rno,RDate,cashcountercode,sum(case when reciss='R' then amount else -amount end) Amount,(case when sum(case when reciss='R' then amount else -amount end)>0 then 'R' else 'I' end) RecIss,(select top 1 flagdetail from " & conset.MAINDB & ".Dbo.flag  with (nolock) where flag=C.flag) Flag from collectionTmp c  with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag in('RO')  " & CCode & " group by upstaff,cashcountercode,flag,RDate "

        strSqlQry = strSqlQry & " union all select UpStaff,11 Rno,RDate,cashcountercode,sum(case when reciss='I' then amount else -amount end) Amount,(case when sum(case when reciss='I' then amount else -amount end)>0 then 'R' else 'I' end) RecIss,(select top 1 flagdetail from " & conset.MAINDB & ".Dbo.flag with (nolock)  where flag=C.flag) Flag from collection c  with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag in('PA')  " & CCode & " group by upstaff,cashcountercode,flag,RDate "
        strSqlQry = strSqlQry & " union all select UpStaff,11 Rno,RDate,cashcountercode,sum(case when reciss='I' then amount else -amount end) Amount,(case when sum(case when reciss='I' then amount else -amount end)>0 then 'R' else 'I' end) RecIss,(select top 1 flagdetail from " & conset.MAINDB & ".Dbo.flag  with (nolock) where flag=C.flag) Flag from collectionTmp c  with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag in('PA')  " & CCode & " group by upstaff,cashcountercode,flag,RDate "
        strSqlQry = strSqlQry & " union all select UpStaff,13 Rno,RDate,cashcountercode,sum(case when reciss='I' then amount else -amount end) Amount,(case when sum(case when reciss='I' then amount else -amount end)>0 then 'R' else 'I' end) RecIss,(select top 1 flagdetail from " & conset.MAINDB & ".Dbo.flag with (nolock)  where flag=C.flag) Flag from collection c  with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag in('LS')  " & CCode & " group by upstaff,cashcountercode,flag,RDate "
        strSqlQry = strSqlQry & " union all select UpStaff,13 Rno,RDate,cashcountercode,sum(case when reciss='I' then amount else -amount end) Amount,(case when sum(case when reciss='I' then amount else -amount end)>0 then 'R' else 'I' end) RecIss,(select top 1 flagdetail from " & conset.MAINDB & ".Dbo.flag where flag=C.flag) Flag from collectionTmp c   with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag in('LS')  " & CCode & " group by upstaff,cashcountercode,flag,RDate "

        ' Q collections under Rno 801 are also grouped by RecIss, and 801 is outside the fixed
        ' list, so the receipt and issue sides produce separate columns.
        strSqlQry = strSqlQry & " union all select UpStaff,801 Rno,RDate,cashcountercode,sum(case when reciss='I' then amount else -amount end) Amount,(case when sum(case when reciss='I' then amount else -amount end)>0 then 'I' else 'R' end) RecIss,(select top 1 flagdetail from " & conset.MAINDB & ".Dbo.flag  with (nolock) where flag=C.flag) Flag from collection c   with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag in('Q')  " & CCode & " group by upstaff,cashcountercode,flag,RDate,RecIss "
        strSqlQry = strSqlQry & " union all select UpStaff,801 Rno,RDate,cashcountercode,sum(case when reciss='I' then amount else -amount end) Amount,(case when sum(case when reciss='I' then amount else -amount end)>0 then 'I' else 'R' end) RecIss,(select top 1 flagdetail from " & conset.MAINDB & ".Dbo.flag  with (nolock) where flag=C.flag) Flag from collectionTmp c   with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag in('Q')  " & CCode & " group by upstaff,cashcountercode,flag,RDate,RecIss "

        ' SALESTOTAL runs from the 1st of the From date's month to the To date, so a From date on
        ' the 15th still counts sales from the 1st. It carries the To date as its RDate, so it
        ' lands on the last date's grid row.
        strSqlQry = strSqlQry & " union all select UpStaff,9999 Rno,'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' RDate,cashcountercode,sum(case when isnull(pieces,0)>= 0 then total else 0 end) Amount,'R' RecIss,'SALESTOTAL' flag from sales  with (nolock) where RDate >='01/" & Format(DtpFrDate.Value, "MMM/yyyy") & "' and Rdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' " & CCode & " group by upstaff,cashcountercode "
        strSqlQry = strSqlQry & " union all select UpStaff,9999 Rno,'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' RDate,cashcountercode,sum(case when isnull(pieces,0)>= 0 then total else 0 end) Amount,'R' RecIss,'SALESTOTAL' flag from salesTmp with (nolock)  where RDate >='01/" & Format(DtpFrDate.Value, "MMM/yyyy") & "' and Rdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' " & CCode & " group by upstaff,cashcountercode "

        ' With the monthly view on, CURSALES (Rno 10000) adds range sales per date. Once dates are
        ' folded to months, these sum to each month's sales within the range.
        If ChkMonthSummary.Checked = True Then
            strSqlQry = strSqlQry & " union all select UpStaff,10000 Rno,RDate,cashcountercode,sum(case when isnull(pieces,0)>= 0 then total else 0 end) Amount,'R' RecIss,'CURSALES' flag from sales  with (nolock) where RDate >='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and Rdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' " & CCode & " group by upstaff,cashcountercode,RDate "
            strSqlQry = strSqlQry & " union all select UpStaff,10000 Rno,RDate,cashcountercode,sum(case when isnull(pieces,0)>= 0 then total else 0 end) Amount,'R' RecIss,'CURSALES' flag from salesTmp  with (nolock) where RDate >='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and Rdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' " & CCode & " group by upstaff,cashcountercode,RDate "
        End If

        ' Brings in the per-bill payment split as the Cash, Cheque, Card and Credit Sales columns
        ' (Rno 1 to 4). Groups whose amount nets to 0 are left out.
        strSqlQry = strSqlQry & " union all select UpStaff,Sno,Rdate,CashCounterCode,sum(Amount) Amount,'R' RecIss,Details flag from SKCASHSALREP" & Trim(conset.Node_Id) & "  with (nolock) group by Sno,Details,UpStaff,CashcounterCode,Rdate having isnull(sum(amount),0) <>0 "
        ' Every collection flag outside the listed ones goes under Rno 801, split by RecIss. These
        ' share the cheque sort position and are ordered among themselves by caption.
        strSqlQry = strSqlQry & " union all select UpStaff,801 Rno,RDate,cashcountercode,sum(amount) Amount,RecIss,(select top 1 flagdetail from " & conset.MAINDB & ".Dbo.flag  with (nolock) where flag=C.flag) Flag from collection c   with (nolock) where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag not in('S','SR','T','C','RO','PA','LS','Q')  " & CCode & " group by upstaff,cashcountercode,flag,RecIss,RDate "
        strSqlQry = strSqlQry & " union all select UpStaff,801 Rno,RDate,cashcountercode,sum(amount) Amount,RecIss,(select top 1 flagdetail from " & conset.MAINDB & ".Dbo.flag  with (nolock) where flag=C.flag) Flag from collectionTmp c  with (nolock)  where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and flag not in('S','SR','T','C','RO','PA','LS','Q')  " & CCode & " group by upstaff,cashcountercode,flag,RecIss,RDate "


        ' Creates SKCashCounterReport from the whole union; the INTO on the first SELECT fixes the
        ' column types for every branch.
        conset.SKCLEAR("SKCashCounterReport" & conset.Node_Id, conset.TranCon)
        conset.SKCREATE(strSqlQry, conset.TranCon)

        ' Resets the grid to a single header row with the User and Date columns; the data columns
        ' are appended below, one per key.
        C1FlexGrid2.Clear()
        C1FlexGrid2.Rows.Count = 1
        C1FlexGrid2.Cols.Count = 0
        C1FlexGrid2.Cols.Count = 2
        C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

        strSqlQry = "select distinct (CASE WHEN Sum(Amount)>= 0 THEN 'I' ELSE 'R' END)  RECISS,flag,rno from SKCashCounterReport" & Trim(conset.Node_Id) & "  with (nolock) WHERE FLAG='CASH' group by upstaff,flag,Rno union select distinct (CASE WHEN Sum(Amount)>= 0 THEN 'I' ELSE 'R' END)  RECISS,flag,rno from SKCashCounterReport" & Trim(conset.Node_Id) & "  with (nolock) WHERE rno in(0,1,2,3,4,10,11,13,14,12,9998,9999,10000) group by upstaff,flag,Rno union select distinct RECISS,flag,rno from SKCashCounterReport" & Trim(conset.Node_Id) & "  with (nolock) WHERE isnull(FLAG,'')<>'CASH' and rno not in(0,1,2,3,4,10,11,13,14,12,9998,9999,10000) order by rno,flag"

        ' Lists each distinct column key, ordered by Rno and then caption. Rows whose Flag is
        ' CASH, or whose Rno is in the fixed list, get a blank RecIss, so receipts and issues
        ' share one column. All other rows keep their RecIss, so each direction gets its own
        ' column.
        strSqlQry = "select distinct '' RECISS,flag,rno from SKCashCounterReport" & Trim(conset.Node_Id) & "  with (nolock) WHERE FLAG='CASH' group by upstaff,flag,Rno union select distinct ''  RECISS,flag,rno from SKCashCounterReport" & Trim(conset.Node_Id) & "  with (nolock) WHERE rno in(0,1,2,3,4,10,11,13,14,12,9998,9999,10000) group by upstaff,flag,Rno union select distinct RECISS,flag,rno from SKCashCounterReport" & Trim(conset.Node_Id) & "  with (nolock) WHERE isnull(FLAG,'')<>'CASH' and rno not in(0,1,2,3,4,10,11,13,14,12,9998,9999,10000) order by rno,flag"


        rs = conset.SKDATA(strSqlQry, conset.TranCon)

        ' Each key read adds one column 90 pixels wide. The User and Date labels are rewritten on
        ' every pass, so they are set only when at least one key exists.
        Do While rs.Read
            C1FlexGrid2(C1FlexGrid2.Row, 0) = "User"
            C1FlexGrid2(C1FlexGrid2.Row, 1) = "Date"
            C1FlexGrid2.Cols.Count = C1FlexGrid2.Cols.Count + 1
            C1FlexGrid2.Cols(C1FlexGrid2.Cols.Count - 1).Width = 90
            ' The header cell holds caption, RecIss, a backtick and the Rno, for example SALES`12.
            ' Data rows are matched against this exact text, so the suffix after the backtick is
            ' removed only after all rows are filled.
            C1FlexGrid2(C1FlexGrid2.Row, C1FlexGrid2.Cols.Count - 1) = Trim(rs!Flag & "") & Trim(rs!RecIss & "") & "`" & rs!rno & ""
        Loop

        ' For the monthly view, the report table is copied and every RDate in the copy is moved to
        ' the 1st of its month, so grouping by RDate in the query below yields one row per staff
        ' and month.
        If ChkMonthSummary.Checked = True Then
            conset.SKCLEAR("SKCashCounterReport1" & conset.Node_Id, conset.TranCon)
            strSqlQry = "Select * into SKCashCounterReport1" & conset.Node_Id & " from SKCashCounterReport" & conset.Node_Id & "  with (nolock) "
            conset.SKCREATE(strSqlQry, conset.TranCon)

            ' The date is rebuilt as text from '01/', the month name and the year, then cast back,
            ' so any day of a month becomes that month's 1st.
            conset.SKCREATE("UpDate SKCashCounterReport1" & conset.Node_Id & " Set  RDate=cast('01/'+ DATENAME(MM, RDate) + '/' + CAST(YEAR(RDate) AS VARCHAR(4)) AS smalldatetime) ", conset.TranCon)


            ' Uses the same three branches as the header query, so each row's key matches one
            ' header. The staff name comes from the operator table by upstaff, and ordering by
            ' RDate, StaffName and Rno keeps each staff and date together.
            strSqlQry = "select (select opername from " & conset.MAINDB & ".dbo.operator  with (nolock) where oper_code=c.upstaff) StaffName, UpStaff,Rno,RDate,Sum(amount) Amount,''  RECISS,Flag" &
                          " from SKCashCounterReport1" & Trim(conset.Node_Id) & " c  with (nolock) WHERE FLAG='CASH' group by RDate,Flag,Rno,upstaff" &
            " union all select (select opername from " & conset.MAINDB & ".dbo.operator with (nolock)  where oper_code=c.upstaff) StaffName, UpStaff,Rno,RDate,Sum(amount) Amount,''  RECISS,Flag" &
            " from SKCashCounterReport1" & Trim(conset.Node_Id) & " c  with (nolock) WHERE rno in(0,1,2,3,4,10,11,13,14,12,9998,9999,10000) group by RDate,Flag,Rno,upstaff" &
            " UNION ALL select (select opername from " & conset.MAINDB & ".dbo.operator  with (nolock) where oper_code=c.upstaff) StaffName, UpStaff,Rno,RDate,Sum(amount) Amount,RecIss,Flag" &
            " from SKCashCounterReport1" & conset.Node_Id & " c  with (nolock) WHERE ISNULL(FLAG,'')<>'CASH' and rno not in(0,1,2,3,4,10,11,13,14,12,9998,9999,10000) group by RDate,reciss,Flag,Rno,upstaff order by RDate,StaffName,Rno"
        Else
            ' Day-level form of the query above, reading SKCashCounterReport directly.
            strSqlQry = "select (select opername from " & conset.MAINDB & ".dbo.operator  with (nolock) where oper_code=c.upstaff) StaffName, UpStaff,Rno,RDate,Sum(amount) Amount,''  RECISS,Flag" &
                          " from SKCashCounterReport" & Trim(conset.Node_Id) & " c  with (nolock) WHERE FLAG='CASH' group by RDate,Flag,Rno,upstaff" &
            " union all select (select opername from " & conset.MAINDB & ".dbo.operator  with (nolock) where oper_code=c.upstaff) StaffName, UpStaff,Rno,RDate,Sum(amount) Amount,''  RECISS,Flag" &
            " from SKCashCounterReport" & Trim(conset.Node_Id) & " c  with (nolock) WHERE rno in(0,1,2,3,4,10,11,13,14,12,9998,9999,10000) group by RDate,Flag,Rno,upstaff" &
            " UNION ALL select (select opername from " & conset.MAINDB & ".dbo.operator with (nolock)  where oper_code=c.upstaff) StaffName, UpStaff,Rno,RDate,Sum(amount) Amount,RecIss,Flag" &
            " from SKCashCounterReport" & conset.Node_Id & " c  with (nolock) WHERE ISNULL(FLAG,'')<>'CASH' and rno not in(0,1,2,3,4,10,11,13,14,12,9998,9999,10000) group by RDate,reciss,Flag,Rno,upstaff order by RDate,StaffName,Rno"
        End If
        ' CurRowIndex marks the first data row of the current date group, while Dta1 and Staffname
        ' hold the keys of the current grid row.
        rs = conset.SKDATA(strSqlQry, conset.TranCon)
        strsql = ""
        BilAmt = 0
        CurCol = 0
        CurRow = 0
        CurRowIndex = 1
        Staffname = ""
        Dta1 = ""
        Do While rs.Read
            ' A new grid row starts whenever the date or the staff name (compared
            ' case-insensitively) changes, so all rows for one staff name on one date fill the
            ' same grid row across its columns.
            If Format(rs!Rdate, "dd/MMM/yyyy") <> Trim(Dta1) Or UCase(Trim(rs!Staffname & "")) <> UCase(Trim(Staffname)) Then
                ' On a date change after the first date, a yellow Total row is appended under the
                ' previous date's rows before the new row starts.
                If Format(rs!Rdate, "dd/MMM/yyyy") <> Trim(Dta1) And Trim(Dta1) <> "" Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                    cstyle = Nothing
                    cstyle = C1FlexGrid2.Styles.Add("Yellow")
                    cstyle.BackColor = Color.Yellow

                    ' Sums rows CurRowIndex through the row above the Total into the Total, column
                    ' by column from column 2, and rewrites each cell as 0.00 format or blank when
                    ' zero. With only the two fixed columns, the inner loop never runs and the row
                    ' stays unlabelled.
                    For CurRow = CurRowIndex To C1FlexGrid2.Rows.Count - 2
                        For CurCol = 2 To C1FlexGrid2.Cols.Count - 1
                            C1FlexGrid2(C1FlexGrid2.Row, 0) = "Total"
                            C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 0, cstyle)
                            C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 1, cstyle)

                            ' Blank cells read as 0 through Val, so a total can start from an
                            ' empty cell.
                            C1FlexGrid2(C1FlexGrid2.Row, CurCol) = Val(C1FlexGrid2(C1FlexGrid2.Row, CurCol)) + (Val(C1FlexGrid2(CurRow, CurCol)))
                            C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, CurCol, cstyle)
                            If Val(C1FlexGrid2(CurRow, CurCol)) <> 0 Then
                                C1FlexGrid2(CurRow, CurCol) = Format(Val(C1FlexGrid2(CurRow, CurCol)), "0.00")
                            Else
                                C1FlexGrid2(CurRow, CurCol) = ""
                            End If
                            If Val(C1FlexGrid2(C1FlexGrid2.Row, CurCol)) <> 0 Then
                                C1FlexGrid2(C1FlexGrid2.Row, CurCol) = Format(Val(C1FlexGrid2(C1FlexGrid2.Row, CurCol)), "0.00")
                            Else
                                C1FlexGrid2(C1FlexGrid2.Row, CurCol) = ""
                            End If
                        Next
                    Next
                    ' The For loop leaves CurRow one past its end, which is the Total row, so
                    ' CurRowIndex points at the next row to be added. For example, data rows 1 to
                    ' 3 with the Total at 4 give a CurRowIndex of 5.
                    CurRowIndex = CurRow + 1
                End If

                ' Group keys compare dates in dd/MMM/yyyy, while the grid cell shows them as
                ' dd/MM/yyyy.
                Dta1 = Format(rs!Rdate, "dd/MMM/yyyy")
                Staffname = rs!staffname & ""
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
            End If
            ' The name is padded to 100 characters, followed by a backtick and the staff code; the
            ' 130-pixel column shows only the name.
            C1FlexGrid2(C1FlexGrid2.Row, 0) = LSet(rs!staffname & "", 100) & "`" & rs!upstaff & ""
            C1FlexGrid2(C1FlexGrid2.Row, 1) = Format(rs!rdate, "dd/MM/yyyy")
            ' Rebuilds this row's column key exactly as the header text was built; strSqlQry is
            ' reused here as a plain string.
            strSqlQry = Trim(rs!flag & "") & Trim(rs!RecIss & "") & "`" & Trim(rs!rno & "")
            For CurCol = 2 To C1FlexGrid2.Cols.Count - 1
                If UCase(Trim(C1FlexGrid2(0, CurCol))) = UCase(Trim(strSqlQry)) Then
                    ' Adds to any amount already in the cell, so rows that share a key on one grid
                    ' row accumulate.
                    C1FlexGrid2(C1FlexGrid2.Row, CurCol) = Val(C1FlexGrid2(C1FlexGrid2.Row, CurCol)) + Val(rs!Amount & "")
                    ' Positive sums are shown with two decimals and zero as blank. Negative sums
                    ' keep the raw number until the total passes below reformat every data cell.
                    If Val(C1FlexGrid2(C1FlexGrid2.Row, CurCol)) <> 0 Then
                        If Val(C1FlexGrid2(C1FlexGrid2.Row, CurCol)) > 0 Then
                            C1FlexGrid2(C1FlexGrid2.Row, CurCol) = Format(Val(C1FlexGrid2(C1FlexGrid2.Row, CurCol)), "0.00")
                        End If
                    Else
                        C1FlexGrid2(C1FlexGrid2.Row, CurCol) = ""
                    End If
                End If
            Next
        Loop

        If Val(BilAmt) <> 0 Then
            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
            C1FlexGrid2(C1FlexGrid2.Row, 0) = "Difference"
            If Val(BilAmt) > 0 Then
                C1FlexGrid2(C1FlexGrid2.Row, 2) = Format(Val(BilAmt), "0.00")
            Else
                C1FlexGrid2(C1FlexGrid2.Row, 1) = Format(Val(BilAmt) * -1, "0.00")
            End If
        End If

        rs.Close()

        C1FlexGrid2.Width = 1007
        C1FlexGrid2.Left = 0
        C1FlexGrid2.Cols(0).Width = 130
        C1FlexGrid2.Cols(1).Width = 80
        ' Strips the backtick and Rno from each header only now, since matching needed the full
        ' key; for example, SALES`12 is shown as SALES.
        For CurCol = 2 To C1FlexGrid2.Cols.Count - 1
            If InStr(C1FlexGrid2(0, CurCol), "`") > 0 Then
                C1FlexGrid2(0, CurCol) = Mid(C1FlexGrid2(0, CurCol), 1, InStr(C1FlexGrid2(0, CurCol), "`") - 1)
            End If
            C1FlexGrid2.Cols(CurCol).Width = 80
        Next

        ' Adds the Total row for the last date group, which the loop above never closes because no
        ' later date follows it.
        C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
        C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

        cstyle = Nothing
        cstyle = C1FlexGrid2.Styles.Add("Yellow")
        cstyle.BackColor = Color.Yellow

        For CurRow = CurRowIndex To C1FlexGrid2.Rows.Count - 2
            For CurCol = 2 To C1FlexGrid2.Cols.Count - 1
                C1FlexGrid2(C1FlexGrid2.Row, 0) = "Total"
                C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 0, cstyle)
                C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 1, cstyle)

                C1FlexGrid2(C1FlexGrid2.Row, CurCol) = Val(C1FlexGrid2(C1FlexGrid2.Row, CurCol)) + (Val(C1FlexGrid2(CurRow, CurCol)))
                C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, CurCol, cstyle)
                If Val(C1FlexGrid2(CurRow, CurCol)) <> 0 Then
                    C1FlexGrid2(CurRow, CurCol) = Format(Val(C1FlexGrid2(CurRow, CurCol)), "0.00")
                Else
                    C1FlexGrid2(CurRow, CurCol) = ""
                End If
                If Val(C1FlexGrid2(C1FlexGrid2.Row, CurCol)) <> 0 Then
                    C1FlexGrid2(C1FlexGrid2.Row, CurCol) = Format(Val(C1FlexGrid2(C1FlexGrid2.Row, CurCol)), "0.00")
                Else
                    C1FlexGrid2(C1FlexGrid2.Row, CurCol) = ""
                End If
            Next
        Next
        C1FlexGrid2.Cols(C1FlexGrid2.Cols.Count - 1).Width = 125

        ' Appends the grand total row, summing every row above it.
        C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
        C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

        cstyle = Nothing
        cstyle = C1FlexGrid2.Styles.Add("Yellow")
        cstyle.BackColor = Color.Yellow

        For CurRow = 1 To C1FlexGrid2.Rows.Count - 2
            For CurCol = 2 To C1FlexGrid2.Cols.Count - 1
                C1FlexGrid2(C1FlexGrid2.Row, 0) = "Total"
                C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 0, cstyle)
                C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 1, cstyle)

                ' Rows labelled Total are skipped so date subtotals are not counted twice. The
                ' pass still reformats every cell above as 0.00 format or blank.
                If C1FlexGrid2(CurRow, 0) <> "Total" Then
                    C1FlexGrid2(C1FlexGrid2.Row, CurCol) = Val(C1FlexGrid2(C1FlexGrid2.Row, CurCol)) + (Val(C1FlexGrid2(CurRow, CurCol)))
                End If

                C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, CurCol, cstyle)
                If Val(C1FlexGrid2(CurRow, CurCol)) <> 0 Then
                    C1FlexGrid2(CurRow, CurCol) = Format(Val(C1FlexGrid2(CurRow, CurCol)), "0.00")
                Else
                    C1FlexGrid2(CurRow, CurCol) = ""
                End If
                If Val(C1FlexGrid2(C1FlexGrid2.Row, CurCol)) <> 0 Then
                    C1FlexGrid2(C1FlexGrid2.Row, CurCol) = Format(Val(C1FlexGrid2(C1FlexGrid2.Row, CurCol)), "0.00")
                Else
                    C1FlexGrid2(C1FlexGrid2.Row, CurCol) = ""
                End If
            Next
        Next
        ' In the monthly view, answering No, which is the default button, keeps only the Total
        ' rows.
        If ChkMonthSummary.Checked = True Then
            If MsgBox("User Wise BreakUp", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
RepeatClear:
                ' Scans from row 1 to the row above the grand total; each removal shifts the rows
                ' up, so the scan restarts from row 1 through the label. Dta1 keeps the date of
                ' the last removed row and fills the empty Date cell of the next Total, so rows A,
                ' B, Total, C, Total, Grand become Total (B's month), Total (C's month), Grand.
                For CurRow = 1 To C1FlexGrid2.Rows.Count - 2
                    If UCase(Trim(C1FlexGrid2(CurRow, 0))) <> "TOTAL" Then
                        Dta1 = C1FlexGrid2(CurRow, 1)
                        C1FlexGrid2.RemoveItem(CurRow)
                        GoTo RepeatClear
                    Else
                        If Trim(C1FlexGrid2(CurRow, 1)) = "" Then
                            C1FlexGrid2(CurRow, 1) = Dta1
                        End If
                    End If
                Next
            End If
        End If
        ' Freezes User and Date as fixed columns only when data columns exist.
        If C1FlexGrid2.Cols.Count > 2 Then
            C1FlexGrid2.Cols.Fixed = 2
        End If

        C1FlexGrid2.Refresh()
        ' Clears every work table, including SKCashCounterReport1 even when the monthly view was
        ' off.
        conset.SKCLEAR("SKCashCounterReport1" & conset.Node_Id, conset.TranCon)

        conset.SKCLEAR("SKCashCounterReport" & conset.Node_Id, conset.TranCon)
        conset.SKCLEAR("SKCASHSALREPCol" & Trim(conset.Node_Id), conset.TranCon)
        conset.SKCLEAR("SKCASHSALREP" & Trim(conset.Node_Id), conset.TranCon)
        conset.SKCLEAR("SKSalesCnt" & Trim(conset.Node_Id), conset.TranCon)
    End Sub

End Class
