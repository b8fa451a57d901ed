' Rebuilds a single sales bill on the form's C1FlexGrid from a small text file and the sales
' database. ViewShowS first reads the bill key (token, bill number, label, year control and date)
' from SupSalPrint.txt. It then runs four queries in order: the bill lines from Sales and
' SalesTmp, per-flag collection adjustments, a one-row payment summary, and the customer record.
' Running totals built in the line loop (items, pieces, sales, returns, MRP value) feed the
' footer, savings and tendered rows, and the collection loop adds onto the same sales total before
' the tendered amount is shown. The first three queries share TranCon, which is closed and
' reopened before each one; the customer query goes through SKDATA on MainCon.
Imports System.Data.SqlClient
Imports System.Management
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class FrmCashCounterReportS
    Inherits Form

    ''' <summary>
    ''' Takes no arguments: everything it needs comes from the text file, the form-level names
    ''' SKCurDir, MAINDB, TRANDB, TranCon and MainCon, and the grid. Rows are only appended and
    ''' never cleared here, so calling it twice stacks a second bill under the first.
    ''' </summary>
    Private Sub ViewShowS()
        Dim i As Integer, LsTokenNo As Double, LiCmd As String, SR As SqlDataReader = Nothing, LDtBillDate As Date
        Dim LSHSName As Double, SLRowValues() As String = New String(5) {}, LSTokenShortName As String = ""
        Dim LsReportName As String = "", LNTPcs As Double = 0, LNTItems As Double = 0, LNBrowsePcs As Double = 0
        Dim LNSales As Double = 0, LNReturn As Double = 0, LNActualMrpTotal As Double = 0

        LNTPcs = 0 : LNTItems = 0 : LNSales = 0 : LNReturn = 0 : LNActualMrpTotal = 0 : LNBrowsePcs = 0
        ' Each of the first five lines holds one value after its first colon, and later lines are
        ' read but ignored. A line with no colon gives InStr 0, so Mid$ starts at 1 and the whole
        ' line is taken.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        i = 0 : LsReportName = ""
        Do While Not EOF(1)
            i = i + 1
            ap = LineInput(1)
            If i = 1 Then
                ' The token and bill number are Doubles, so the text after the colon is converted
                ' on assignment; it must be numeric or the conversion throws.
                LsTokenNo = Mid$(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 2 Then
                LSHSName = Mid$(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 3 Then
                LSTokenShortName = Mid$(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 4 Then
                ' The fourth value is passed as @YearControl to the first three queries and is
                ' written into the text of the customer query.
                LsReportName = Mid$(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 5 Then
                ' The fifth value is parsed as a date and passed through dd/MMM/yyyy text back
                ' into a Date, so only the day is kept. Every query below matches rdate against
                ' that same dd/MMM/yyyy text.
                Dim InputDate As Date = Mid$(ap, InStr(1, ap, ":") + 1)
                LDtBillDate = InputDate.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)

        With C1FlexGrid1
            .Width = 575
            ' Column 0 has zero width, so anything written there stays out of view; the five
            ' visible columns sum to 550 inside a 575-wide grid.
            .Cols(0).Width = 0 : .Cols(1).Width = 250 : .Cols(2).Width = 50 : .Cols(3).Width = 75 : .Cols(4).Width = 75 : .Cols(5).Width = 100
            ' Each row is added by growing Rows.Count by one and then writing to the new last
            ' index, a pattern used throughout.
            .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = Format$(LDtBillDate, "dd/MMM/yyyy")
            Dim SsStyleYellow1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            SsStyleYellow1 = .Styles.Add("Yellow") : SsStyleYellow1.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, SsStyleYellow1) : .SetCellStyle(.Rows.Count - 1, 2, SsStyleYellow1) : .SetCellStyle(.Rows.Count - 1, 3, SsStyleYellow1) : .SetCellStyle(.Rows.Count - 1, 4, SsStyleYellow1) : .SetCellStyle(.Rows.Count - 1, 5, SsStyleYellow1)
            ' Title row: the short name followed by the bill number. For example, a short name of
            ' SB and bill 125 give "SB BILL No : 125".
            LiCmd = Trim(LSTokenShortName) & " BILL No : " & Trim(LSHSName)
            .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = LiCmd

            Dim SsStyleBlue As C1.Win.C1FlexGrid.CellStyle = Nothing
            SsStyleBlue = .Styles.Add("blue") : SsStyleBlue.BackColor = Color.Blue : SsStyleBlue.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, SsStyleBlue)

            SLRowValues(0) = "Product Name" : SLRowValues(1) = "Pcs" : SLRowValues(2) = "MRP" : SLRowValues(3) = "Rate" : SLRowValues(4) = "Amount"

            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = SLRowValues(0) : .Item(.Rows.Count - 1, 2) = SLRowValues(1) : .Item(.Rows.Count - 1, 3) = SLRowValues(2) : .Item(.Rows.Count - 1, 4) = SLRowValues(3) : .Item(.Rows.Count - 1, 5) = SLRowValues(4)

            Dim SsStyleYellow As C1.Win.C1FlexGrid.CellStyle = Nothing
            SsStyleYellow = .Styles.Add("Yellow") : SsStyleYellow.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, SsStyleYellow) : .SetCellStyle(.Rows.Count - 1, 2, SsStyleYellow) : .SetCellStyle(.Rows.Count - 1, 3, SsStyleYellow) : .SetCellStyle(.Rows.Count - 1, 4, SsStyleYellow) : .SetCellStyle(.Rows.Count - 1, 5, SsStyleYellow)

            ' Bill lines come from both Sales and SalesTmp through union all. They are filtered by
            ' token (refno), bill number (RecIssNo), year control, rdate and a de value other than
            ' Y, and the product name is the first matching SubProname in MAINDB.
            LiCmd = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,* from Sales S where refno=" & Val(LsTokenNo) & " and RecIssNo=" & Val(LSHSName) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & LDtBillDate.ToString("dd/MMM/yyyy") & "' " & " union all select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,* from SalesTmp S where refno=" & Val(LsTokenNo) & " and RecIssNo=" & Val(LSHSName) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & LDtBillDate.ToString("dd/MMM/yyyy") & "' "
            Dim CMD As New SqlClient.SqlCommand(LiCmd, TranCon)
            CMD.Parameters.AddWithValue("@YearControl", Trim(LsReportName))
            ' TranCon may arrive open, so it is closed and reopened so that the command starts on
            ' a fresh connection.
            If CMD.Connection.State <> ConnectionState.Closed Then CMD.Connection.Close()
            CMD.Connection.Open() : SR = CMD.ExecuteReader : i = 9
            ' Adds one grid row per bill line; the running totals collected here drive every
            ' figure after the loop.
            Do While SR.Read
                LNTItems = LNTItems + 1 : i = i + 1
                LiCmd = IIf((SR.Item("PName") & "") = "", "", SR.Item("PName")) : SLRowValues(0) = LiCmd
                LiCmd = IIf((SR.Item("Pieces") & "") = "", "", SR.Item("Pieces")) : LNBrowsePcs = 0
                ' In this single-line If, everything after Else runs only for a non-zero count.
                ' The count is rounded to a whole number, and that rounded value becomes both this
                ' line's pieces and part of the total pieces; for example, 2.6 shows as 3 and adds
                ' 3.
                If Val(LiCmd) = 0 Then LiCmd = "" Else LiCmd = Format$(Val(LiCmd), "0") : LNBrowsePcs = Val(LiCmd) : LNTPcs = Val(LNTPcs) + Val(LiCmd)
                SLRowValues(1) = LiCmd
                LiCmd = IIf((SR.Item("FREE") & "") = "", "", SR.Item("FREE"))
                ' Free lines show FREE in the MRP column and add nothing to the MRP total.
                If UCase(Trim(LiCmd)) = "Y" Then
                    LiCmd = "FREE"
                Else
                    LiCmd = IIf((SR.Item("MRP") & "") = "", "", SR.Item("MRP"))
                    ' MRP value counts only when the line had pieces; for example, 3 pieces at MRP
                    ' 40.00 add 120 to LNActualMrpTotal.
                    If Val(LiCmd) = 0 Then LiCmd = "" Else LiCmd = Format$(Val(LiCmd), "0.00") : If Val(LNBrowsePcs) > 0 Then LNActualMrpTotal = Val(LNActualMrpTotal) + Val(LNBrowsePcs) * Val(LiCmd)
                End If
                SLRowValues(2) = LiCmd
                LiCmd = IIf((SR.Item("Rate") & "") = "", "", SR.Item("Rate"))
                ' A zero rate is left blank, as a zero MRP is.
                If Val(LiCmd) = 0 Then LiCmd = "" Else LiCmd = Format$(Val(LiCmd), "0.00")
                SLRowValues(3) = LiCmd
                LiCmd = IIf((SR.Item("Total") & "") = "", "", SR.Item("Total"))
                ' A positive line total adds to LNSales, and a negative one adds its absolute
                ' value to LNReturn; for example, -45.50 adds 45.50. A zero total is shown blank
                ' and counts toward neither.
                If Val(LiCmd) = 0 Then LiCmd = "" Else LiCmd = Format$(Val(LiCmd), "0.00") : If Val(LiCmd) > 0 Then LNSales = Val(LNSales) + Val(LiCmd) Else LNReturn = Val(LNReturn) + Val(Val(LiCmd) * -1)
                SLRowValues(4) = LiCmd
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = SLRowValues(0) : .Item(.Rows.Count - 1, 2) = SLRowValues(1) : .Item(.Rows.Count - 1, 3) = SLRowValues(2) : .Item(.Rows.Count - 1, 4) = SLRowValues(3) : .Item(.Rows.Count - 1, 5) = SLRowValues(4)
            Loop : i = i + 1
            ' Footer: the item count is joined to its label in column 1, total pieces go in column
            ' 2, and the net amount (sales minus returns) goes in column 5. For example, sales of
            ' 500 and returns of 45.50 give 454.50.
            SLRowValues(0) = "Tot.Items: " : SLRowValues(1) = LNTItems : SLRowValues(2) = "       Tot.Pcs. " : SLRowValues(3) = Val(LNTPcs) : SLRowValues(4) = " Total:" : SLRowValues(5) = Format$(LNSales - LNReturn, "0.00")
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = SLRowValues(0) & SLRowValues(1) : .Item(.Rows.Count - 1, 2) = SLRowValues(3) : .Item(.Rows.Count - 1, 5) = SLRowValues(5)

            Dim SsStyleYellow3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            SsStyleYellow3 = .Styles.Add("Yellow") : SsStyleYellow3.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, SsStyleYellow3) : .SetCellStyle(.Rows.Count - 1, 2, SsStyleYellow3) : .SetCellStyle(.Rows.Count - 1, 3, SsStyleYellow3) : .SetCellStyle(.Rows.Count - 1, 4, SsStyleYellow3) : .SetCellStyle(.Rows.Count - 1, 5, SsStyleYellow3)
            ' A savings row appears whenever gross sales differ from the MRP value of the pieces
            ' sold, and it shows the MRP total minus sales; for example, MRP 120 against sales 100
            ' shows 20.00. Lines with pieces but no MRP add to sales only, so the figure can come
            ' out negative.
            If Val(LNSales) - Val(LNActualMrpTotal) = 0 Then Else .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = "Your's Saving Rs." & Format$(Val(LNActualMrpTotal) - Val(LNSales), "0.00")
            ' When any return was found, gross sales and returns are also shown on separate rows
            ' beneath.
            If Val(LNReturn) > 0 Then
                .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = "Sales" : .Item(.Rows.Count - 1, 5) = LNSales
                .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = "Return" : .Item(.Rows.Count - 1, 5) = LNReturn
            End If

            ' Per-flag adjustments come from collection and collectionTmp for the listed flag
            ' codes. Each flag's amount is netted with R positive and anything else negative, and
            ' the having clause drops flags that net to zero. Because the two halves are grouped
            ' separately, the same flag can appear twice.
            LiCmd = "select (select top 1 flagdetail from " & MAINDB & ".dbo.flag  with (nolock) where flag=c.flag) Name,sum(case when reciss='R' then amount else -amount end) amount from collection c  with (nolock) where refno=" & Val(LsTokenNo) & " and RecIssNo=" & Val(LSHSName) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & LDtBillDate.ToString("dd/MMM/yyyy") & "' and isnull(flag,'') in('LS','OT','LO','CO','VO','VC') group by flag having sum(case when reciss='R' then amount else -amount end) <>0 " & " union all select (select top 1 flagdetail from " & MAINDB & ".dbo.flag  with (nolock) where flag=c.flag) Name,sum(case when reciss='R' then amount else -amount end) amount from collectionTmp c  with (nolock) where refno=" & Val(LsTokenNo) & " and RecIssNo=" & Val(LSHSName) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & LDtBillDate.ToString("dd/MMM/yyyy") & "' and isnull(flag,'') in('LS','OT','LO','CO','VO','VC') group by flag having sum(case when reciss='R' then amount else -amount end) <>0 "
            CMD = New SqlClient.SqlCommand(LiCmd, TranCon)
            CMD.Parameters.AddWithValue("@YearControl", Trim(LsReportName))
            ' Closing the connection also closes the bill-line reader still attached to it, which
            ' frees TranCon for this command.
            If CMD.Connection.State <> ConnectionState.Closed Then CMD.Connection.Close()
            CMD.Connection.Open() : SR = CMD.ExecuteReader
            Do While SR.Read
                ' A null amount leaves the text empty, which Val turns into 0.
                LiCmd = "" : If Not SR.Item("Amount") Is DBNull.Value Then LiCmd = Format$(Val(SR.Item("Amount")), "0.00")
                ' These amounts are added onto LNSales after the footer and savings rows are
                ' written, so they affect only the tendered amount shown later.
                LNSales = LNSales + Val(LiCmd)
                ' The name is padded or cut to 17 characters and the amount is right-aligned in
                ' 14, giving fixed-width text.
                SLRowValues(0) = LSet(SR.Item("name") & "", 17) & ": " : SLRowValues(1) = RSet(LiCmd, 14)
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = SLRowValues(0) : .Item(.Rows.Count - 1, 5) = SLRowValues(1)
            Loop

            LiCmd = "select sum(case when reciss='I' and isnull(flag,'')='CR' then amount when reciss='R' and isnull(flag,'')='CR' then -amount end) Credit,(select sum(case when RecIss='R' then amount else -Amount end) from OutStanding  with (nolock) where isnull(de,'')<>'Y' and cuscode=c.tcuscode and isnull(cuscode,0)<>0)CreditBal,(select sum(case when RecIss='R' then amount else -Amount end) from customerpoints  with (nolock) where isnull(de,'')<>'Y' and cuscode=c.tcuscode)Scheme,cashcountercode,(select top 1 OperName from " & MAINDB & ".Dbo.operator  with (nolock) where oper_code=c.upstaff) OperName,(select top 1 returncash from sales  with (nolock) where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch),(select top 1 UPTime from sales  with (nolock) where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch) UpTime,sum(case when reciss='I' and isnull(flag,'')<>'C' then amount when reciss='R' and isnull(flag,'')<>'C' then -amount end) Total,sum(case when reciss='I' and isnull(flag,'')='C' then amount when reciss='R' and isnull(flag,'')='C' then -amount end) Cash,(select top 1 returncash from sales  with (nolock) where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch and isnull(de,'')<>'Y') Diff from collection c  with (nolock) where refno=" & Val(LsTokenNo) & " and RecIssNo=" & Val(LSHSName) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & LDtBillDate.ToString("dd/MMM/yyyy") & "' group by c.tcuscode,cashcountercode,refno,yearcontrol,branch,upstaff,C.Recissno " & " union all select sum(case when reciss='I' and isnull(flag,'')='CR' then amount when reciss='R' and isnull(flag,'')='CR' then -amount end) Credit,(select sum(case when RecIss='R' then amount else -Amount end) from OutStanding  with (nolock) where isnull(de,'')<>'Y' and cuscode=c.tcuscode and isnull(cuscode,0)<>0)CreditBal,(select sum(case when RecIss='R' then amount else -Amount end) from customerpoints  with (nolock) where isnull(de,'')<>'Y' and cuscode=c.tcuscode)Scheme,cashcountercode,(select top 1 OperName from " & MAINDB & ".Dbo.operator  with (nolock) where oper_code=c.upstaff) OperName,(select top 1 returncash from salesTmp  with (nolock) where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch),(select top 1 UPTime from salesTmp  with (nolock) where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch) UpTime,sum(case when reciss='I' and isnull(flag,'')<>'C' then amount when reciss='R' and isnull(flag,'')<>'C' then -amount end) Total,sum(case when reciss='I' and isnull(flag,'')='C' then amount when reciss='R' and isnull(flag,'')='C' then -amount end) Cash,(select top 1 returncash from salesTmp  with (nolock) where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch and isnull(de,'')<>'Y') Diff from collectionTmp c  with (nolock) where refno=" & Val(LsTokenNo) & " and RecIssNo=" & Val(LSHSName) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & LDtBillDate.ToString("dd/MMM/yyyy") & "' group by c.tcuscode,cashcountercode,refno,yearcontrol,branch,upstaff,C.Recissno "
            CMD = New SqlClient.SqlCommand(LiCmd, TranCon)
            CMD.Parameters.AddWithValue("@YearControl", Trim(LsReportName))
            If CMD.Connection.State <> ConnectionState.Closed Then CMD.Connection.Close()
            CMD.Connection.Open() : SR = CMD.ExecuteReader
            If SR.Read Then
                LiCmd = "" : If Not SR.Item("scheme") Is DBNull.Value Then LiCmd = Format$(Val(SR.Item("scheme")), "0.00")
                ' The scheme balance, padded to 32, goes into column 0 of the next row written,
                ' and that column has zero width.
                If Val(LiCmd) <> 0 Then SLRowValues(0) = LSet("Scheme : " & LiCmd, 32) Else SLRowValues(0) = LSet("", 32)
                LiCmd = "" : If Not SR.Item("Cash") Is DBNull.Value Then LiCmd = Format$(Val(SR.Item("cash")), "0.00")
                Dim NoToCash As Double = Val(LiCmd)
                LiCmd = "" : If Not SR.Item("DIFF") Is DBNull.Value Then LiCmd = Format$(Val(SR.Item("DIFF")), "0.00")
                ' Cash received is Cash minus Diff; for example, Cash 500 and Diff 40 give 460.00.
                ' The row is skipped when the result is zero.
                NoToCash = Val(Val(LiCmd) * -1) + Val(NoToCash)
                If Val(NoToCash) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "CASH RECEIVED    :  " : .Item(.Rows.Count - 1, 5) = Format$(NoToCash, "0.00")
                End If
                LiCmd = "" : If Not SR.Item("Total") Is DBNull.Value Then LiCmd = Format$(Val(LiCmd) + Val(SR.Item("Total")), "0")
                ' The tendered amount comes from LNSales, which now includes the collection
                ' adjustments. It is rounded to a whole number and shown with two decimals as an
                ' absolute value; for example, -452.6 becomes 453.00.
                LiCmd = Format$(Val(LNSales), "0")
                If Val(LiCmd) <> 0 Then
                    If Val(LiCmd) < 0 Then
                        LiCmd = Format$(Val(LiCmd) * -1, "0.00")
                    Else : LiCmd = Format$(Val(LiCmd), "0.00")
                    End If
                    LiCmd = RSet(LiCmd, 14)
                    .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 0) = SLRowValues(0) : .Item(.Rows.Count - 1, 1) = "AMT TENDERED     :  " : .Item(.Rows.Count - 1, 5) = LiCmd
                Else
                    ' With nothing tendered, a row is still added to carry the scheme text in
                    ' column 0.
                    .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 0) = SLRowValues(0)
                End If

                ' The customer's credit balance and the tendered balance follow the same pattern;
                ' the tendered balance is Diff, shown as it is when non-zero.
                LiCmd = "" : If Not SR.Item("CreditBal") Is DBNull.Value Then LiCmd = Format$(Val(SR.Item("CreditBal")), "0.00")
                If Val(LiCmd) <> 0 Then SLRowValues(0) = LSet("Credit : " & LiCmd, 32) Else SLRowValues(0) = LSet("", 32)
                LiCmd = "" : If Not SR.Item("DIFF") Is DBNull.Value Then LiCmd = Format$(Val(SR.Item("DIFF")), "0.00")
                If Val(LiCmd) <> 0 Then
                    LiCmd = RSet(LiCmd, 14)
                    .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 0) = SLRowValues(0) : .Item(.Rows.Count - 1, 1) = "TENDERED BALANCE :  " : .Item(.Rows.Count - 1, 5) = LiCmd
                Else
                    .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 0) = SLRowValues(0)
                End If

                ' The counter code, the bill time as HH:mm and the operator name each get their
                ' own row in column 1.
                LiCmd = "" : If Not SR.Item("CashCountercode") Is DBNull.Value Then LiCmd = SR.Item("CashCountercode")
                SLRowValues(0) = LiCmd
                LiCmd = "" : If Not SR.Item("UPTIME") Is DBNull.Value Then LiCmd = Format$(SR.Item("UPTIME"), "HH:mm")
                SLRowValues(1) = LiCmd
                LiCmd = "" : If Not SR.Item("OperName") Is DBNull.Value Then LiCmd = SR.Item("OperName")
                .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = SLRowValues(0)
                .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = SLRowValues(1)
                .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = LiCmd
                LiCmd = ""
            End If
            ' A blank spacer row comes before the customer block and is added whether or not the
            ' summary query returned a row.
            .Rows.Count = .Rows.Count + 1
            ' The customer is looked up through SKDATA on MainCon, using the customer code from
            ' the first matching Sales or SalesTmp row. The year control is written in as a
            ' literal with single quotes doubled, because this text carries no parameters.
            LiCmd = "Select * from customer where CusCode=(Select top 1 TcusCode from " & TRANDB & ".Dbo.Sales S where refno=" & Val(LsTokenNo) & " and RecIssNo=" & Val(LSHSName) & " and yearcontrol='" & Replace(Trim(LsReportName), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & LDtBillDate.ToString("dd/MMM/yyyy") & "') " & " union all Select * from customer where CusCode=(Select top 1 TcusCode from " & TRANDB & ".Dbo.SalesTmp S where refno=" & Val(LsTokenNo) & " and RecIssNo=" & Val(LSHSName) & " and yearcontrol='" & Replace(Trim(LsReportName), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & LDtBillDate.ToString("dd/MMM/yyyy") & "') "
            ' The summary reader is closed before SR is reassigned.
            SR.Close()
            SR = SKDATA(LiCmd, MainCon)
            If SR.Read Then
                ' Appending an empty string turns a null field into text, so blank or missing
                ' fields are skipped by the Trim tests below.
                LiCmd = SR.Item("cuscode") & ""
                If Trim(LiCmd) <> "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = " " & LiCmd

                LiCmd = SR.Item("cusname") & ""
                If Trim(LiCmd) <> "" Then
                    .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = LiCmd

                    Dim SsStyleGreen3 As C1.Win.C1FlexGrid.CellStyle = Nothing
                    ' The customer name row is shown in yellow on green.
                    SsStyleGreen3 = .Styles.Add("Green") : SsStyleGreen3.BackColor = Color.Green : SsStyleGreen3.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, SsStyleGreen3)
                End If

                ' The door number and first address line share a row; if both are empty only a
                ' space remains, which the Trim test rejects.
                LiCmd = SR.Item("doorno") & " " & SR.Item("add1") & "" : If Trim(LiCmd) <> "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = LiCmd
                LiCmd = SR.Item("add2") & "" : If Trim(LiCmd) <> "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = LiCmd
                LiCmd = SR.Item("add3") & "" : If Trim(LiCmd) <> "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = LiCmd
                LiCmd = SR.Item("area") & "" : If Trim(LiCmd) <> "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = LiCmd
                ' City and pincode are joined with a space.
                LiCmd = SR.Item("city") & " " & SR.Item("pincode") & "" : If Trim(LiCmd) <> "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = LiCmd
                ' Phone and cell share one row under the same rule.
                LiCmd = SR.Item("phone") & " " & SR.Item("cell") & "" : If Trim(LiCmd) <> "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = LiCmd
            End If
            SR.Close()
        End With
    End Sub


End Class
