' Builds a sales report for the picked date range and shows it in the Msf grid. The click handler
' assembles one UNION ALL query over Sales, tagging each branch with Rno (row kind) and Sno
' (section), so the final ORDER BY interleaves per-day headings, item lines and per-tax-rate
' subtotals. When the range covers more than one day, range totals follow. The result is filled
' into a DataSet and bound to the grid, and each row is then coloured by its row-kind code.
' TranStr, MAINDB and Node_Id are class members read here.
Imports System.Data.SqlClient
Partial Public Class FrmCashCounterReportS
    Inherits System.Windows.Forms.Form

#Region "View"
    Private Sub CmdSalesView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalesView.Click
        Dim K As Integer, I As Integer
        Dim qry As String = ""
        K = 0 : I = 0
        Dim ConSales As SqlConnection
        Dim DaSales As SqlDataAdapter
        Dim DsSales As DataSet
        Dim Bdr As C1.Win.C1FlexGrid.CellStyle, BrwhiteStyle As C1.Win.C1FlexGrid.CellStyle, BbStyle As C1.Win.C1FlexGrid.CellStyle, BcStyle As C1.Win.C1FlexGrid.CellStyle, BgStyle As C1.Win.C1FlexGrid.CellStyle, BrStyle As C1.Win.C1FlexGrid.CellStyle, BdRtstyle As C1.Win.C1FlexGrid.CellStyle, BYellowStyle As C1.Win.C1FlexGrid.CellStyle
        ' The grid is placed and shown before the query runs, so it appears even if the query
        ' later fails.
        With Msf
            .Visible = True
            .Left = 0
            .Top = 210
            .Width = 1007
            .Height = 456
        End With
        ConSales = New SqlConnection
        ConSales.ConnectionString = TranStr
        ' The connection is opened explicitly, so Fill leaves it open, which is why it is closed
        ' by hand after Fill.
        ConSales.Open()
        ' Item lines (Rno 1) give one row per subproduct per day. They group by the stored TaxPer
        ' but output 0, so a subproduct sold at two tax rates yields two detail rows with the same
        ' name.
        qry = "select 0 TaxPer,1 Rno,1 Sno,D.SubCode,RDate,SubProName DETAILS,Sum(d.Pieces) Pieces,Sum(Amount) Amount from Sales D "
        ' MAINDB prefixes the SubProduct table with another database. The left join keeps sales
        ' whose SubCode has no match, leaving DETAILS null for them.
        qry = qry & " Left join " & MAINDB & ".Dbo.SubProduct S On S.SubCode=D.SubCode "
        ' Rows whose De is 'Y' are left out; isnull makes a null De count as not 'Y'. Every branch
        ' repeats this filter so all subtotals agree with the item lines.
        qry = qry & " Where isnull(D.De,'')<>'Y' and D.RDate between @FrDate and @ToDate "
        qry = qry & " group by TaxPer,RDate,SubProName,D.SubCode "
        qry = qry & " union all "
        ' The day heading (Rno 0) shows the date as dd/mm/yyyy (style 103), with null Pieces and
        ' Amount so only the label shows.
        qry = qry & " select 0 TaxPer,0 Rno,1 Sno,0 SubCode,RDate,CONVERT(VARCHAR(10), RDate, 103) SubProName,NULL Pieces,Null Amount from Sales D "
        qry = qry & " Left join " & MAINDB & ".Dbo.SubProduct S On S.SubCode=D.SubCode "
        qry = qry & " Where isnull(D.De,'')<>'Y' and D.RDate between @FrDate and @ToDate "
        qry = qry & " group by RDate "
        qry = qry & " union all "
        ' Rno 2, 3 and 4 give one Sales, Tax and Total row per tax rate per day, read from the
        ' AMOUNT, Tax and Total columns respectively.
        qry = qry & " select TaxPer,2 Rno,1 Sno,0 SubCode,RDate,'SALES '+ cast(TaxPer as varchar(10)) + '%' SubProName,NULL Pieces,Sum(AMOUNT) Amount from Sales D "
        qry = qry & " Left join " & MAINDB & ".Dbo.SubProduct S On S.SubCode=D.SubCode "
        qry = qry & " Where isnull(D.De,'')<>'Y' and D.RDate between @FrDate and @ToDate "
        qry = qry & " group by TaxPer,RDate "
        qry = qry & " union all "
        qry = qry & " select TaxPer,3 Rno,1 Sno,0 SubCode,RDate,'Tax   '+ cast(TaxPer as varchar(10)) + '%' SubProName,NULL Pieces,Sum(Tax) Amount from Sales D "
        qry = qry & " Left join " & MAINDB & ".Dbo.SubProduct S On S.SubCode=D.SubCode "
        qry = qry & " Where isnull(D.De,'')<>'Y' and D.RDate between @FrDate and @ToDate "
        qry = qry & " group by TaxPer,RDate "
        qry = qry & " union all "
        qry = qry & " select TaxPer,4 Rno,1 Sno,0 SubCode,RDate,'Total '+ cast(TaxPer as varchar(10)) + '%' SubProName,Sum(d.Pieces) Pieces,Sum(Total) Amount from Sales D "
        qry = qry & " Left join " & MAINDB & ".Dbo.SubProduct S On S.SubCode=D.SubCode "
        qry = qry & " Where isnull(D.De,'')<>'Y' and D.RDate between @FrDate and @ToDate "
        qry = qry & " group by TaxPer,RDate "
        qry = qry & " union all "
        ' The day total (Rno 5) sums Total across all tax rates, so it equals the sum of that
        ' day's Rno 4 rows.
        qry = qry & " select 0 TaxPer,5 Rno,1 Sno,0 SubCode,RDate,'Day Total' SubProName,Sum(d.Pieces) Pieces,Sum(Total) Amount from Sales D "
        qry = qry & " Left join " & MAINDB & ".Dbo.SubProduct S On S.SubCode=D.SubCode "
        qry = qry & " Where isnull(D.De,'')<>'Y' and D.RDate between @FrDate and @ToDate "
        qry = qry & " group by RDate "
        ' Range totals are added only when the two picker dates differ, so a single-day report
        ' ends at its day total.
        If DtpFrDate.Value.Date <> DtpToDate.Value.Date Then
            qry = qry & " union all "
            ' Range totals use Sno 2 and a null RDate, so they sort after every day's rows. They
            ' group by TaxPer alone, summing across all days.
            qry = qry & " select TaxPer,6 Rno,2 Sno,0 SubCode,Null RDate,'Sales Total '+ cast(TaxPer as varchar(10)) + '%' SubProName,Null Pieces,Sum(AMOUNT) Amount from Sales D "
            qry = qry & " Left join " & MAINDB & ".Dbo.SubProduct S On S.SubCode=D.SubCode "
            qry = qry & " Where isnull(D.De,'')<>'Y' and D.RDate between @FrDate and @ToDate "
            qry = qry & " group by TaxPer "
            qry = qry & " union all "
            qry = qry & " select TaxPer,7 Rno,2 Sno,0 SubCode,Null RDate,'Tax Total '+ cast(TaxPer as varchar(10)) + '%' SubProName,Null Pieces,Sum(Tax) Amount from Sales D "
            qry = qry & " Left join " & MAINDB & ".Dbo.SubProduct S On S.SubCode=D.SubCode "
            qry = qry & " Where isnull(D.De,'')<>'Y' and D.RDate between @FrDate and @ToDate "
            qry = qry & " group by TaxPer "
            qry = qry & " union all "
            qry = qry & " select TaxPer,8 Rno,2 Sno,0 SubCode,Null RDate,'Total '+ cast(TaxPer as varchar(10)) + '%' SubProName,Sum(d.Pieces) Pieces,Sum(Total) Amount from Sales D "
            qry = qry & " Left join " & MAINDB & ".Dbo.SubProduct S On S.SubCode=D.SubCode "
            qry = qry & " Where isnull(D.De,'')<>'Y' and D.RDate between @FrDate and @ToDate "
            qry = qry & " group by TaxPer "
            qry = qry & " union all "
            ' The grand total (Sno 3, Rno 9) has no GROUP BY, so it is one row over the whole
            ' range.
            qry = qry & " select 0 TaxPer,9 Rno,3 Sno,0 SubCode,Null RDate,'Grand Total' SubProName,Sum(d.Pieces) Pieces,Sum(Total) Amount from Sales D "
            qry = qry & " Left join " & MAINDB & ".Dbo.SubProduct S On S.SubCode=D.SubCode "
            qry = qry & " Where isnull(D.De,'')<>'Y' and D.RDate between @FrDate and @ToDate "
        End If
        ' Example for a day with 5% and 12% sales: heading, item lines, SALES 5%, SALES 12%, Tax
        ' 5%, Tax 12%, Total 5%, Total 12%, Day Total. Rows of one kind sort by rate before the
        ' next kind starts.
        qry = qry & " order by Sno,RDate,Rno,TaxPer "
        DaSales = New SqlDataAdapter(qry, ConSales)
        ' Only the date part of each picker is passed. BETWEEN includes both ends, so a From and
        ' To on the same day select that day.
        DaSales.SelectCommand.Parameters.Add("@FrDate", SqlDbType.DateTime).Value = DtpFrDate.Value.Date
        DaSales.SelectCommand.Parameters.Add("@ToDate", SqlDbType.DateTime).Value = DtpToDate.Value.Date
        DsSales = New DataSet
        ' The table name carries Node_Id, and the grid is bound by that same name below.
        DaSales.Fill(DsSales, "SKSalRepView" & Node_Id)
        ConSales.Close()

        With Msf
            ' The grid is cleared first so the rebind replaces the earlier columns instead of
            ' reusing them.
            .DataSource = Nothing
            .DataSource = DsSales.Tables("SKSalRepView" & Node_Id)
            ' The first five query columns (TaxPer, Rno, Sno, SubCode, RDate) are hidden. Only
            ' DETAILS, Pieces and Amount stay visible at the widths set next.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Width = 300
            .Cols(6).Width = 75
            .Cols(7).Width = 100
            .Refresh()
            .Focus()

            BrwhiteStyle = Nothing : Bdr = Nothing : BYellowStyle = Nothing : BgStyle = Nothing : BdRtstyle = Nothing : BcStyle = Nothing : BrStyle = Nothing : BbStyle = Nothing : BYellowStyle = Nothing
            ' Each style is created by name on the grid and then given its back colour. They are
            ' used only in the colouring loop below.
            BYellowStyle = .Styles.Add("Yellow")
            BYellowStyle.BackColor = Color.Yellow
            BbStyle = Nothing
            BbStyle = .Styles.Add("Cyan")
            BbStyle.BackColor = Color.Cyan
            BrwhiteStyle = Nothing
            BrwhiteStyle = .Styles.Add("White")
            BrwhiteStyle.BackColor = Color.White
            Bdr = Nothing
            Bdr = .Styles.Add("Blue")
            Bdr.BackColor = Color.MediumPurple
            BgStyle = Nothing
            BgStyle = .Styles.Add("Green")
            BgStyle.BackColor = Color.LimeGreen
            BdRtstyle = Nothing
            BdRtstyle = .Styles.Add("Rose")
            BdRtstyle.BackColor = Color.LightPink
            BrStyle = Nothing
            BrStyle = .Styles.Add("Gray")
            BrStyle.BackColor = Color.LightGray
            BcStyle = Nothing
            BcStyle = .Styles.Add("Orange")
            BcStyle.BackColor = Color.Orange

            ' Row 0 is the header row, so colouring starts at 1. Each matching row is painted
            ' across every column, hidden ones included.
            For K = 1 To .Rows.Count - 1
                ' The value in column 1 is compared with the Rno codes from the query: heading 0
                ' turns green, Sales 2 and 6 yellow, items 1 white, Tax 3 and 7 cyan, Total 4 and
                ' 8 orange, and day total 5 pink. Because the first match wins, the later tests
                ' for 6 and 7 are never reached. The grand total (9) falls to the final Else and
                ' turns yellow.
                If Val(.Item(K, 1)) = 0 Or Val(.Item(K, 1)) = 40 Or Val(.Item(K, 1)) = 20 Or Val(.Item(K, 1)) = 60 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(K, I, BgStyle)
                    Next
                ElseIf Val(.Item(K, 1)) = 2 Or Val(.Item(K, 1)) = 6 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(K, I, BYellowStyle)
                    Next
                ElseIf Val(.Item(K, 1)) = 1 Or Val(.Item(K, 1)) = 21 Or Val(.Item(K, 1)) = 31 Or Val(.Item(K, 1)) = 41 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(K, I, BrwhiteStyle)
                    Next
                ElseIf Val(.Item(K, 1)) = 3 Or Val(.Item(K, 1)) = 7 Or Val(.Item(K, 1)) = 33 Or Val(.Item(K, 1)) = 43 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(K, I, BbStyle)
                    Next
                ElseIf Val(.Item(K, 1)) = 4 Or Val(.Item(K, 1)) = 8 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(K, I, BcStyle)
                    Next
                ElseIf Val(.Item(K, 1)) = 5 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(K, I, BdRtstyle)
                    Next
                ElseIf Val(.Item(K, 1)) = 6 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(K, I, BbStyle)
                    Next
                ElseIf Val(.Item(K, 1)) = 7 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(K, I, Bdr)
                    Next
                ElseIf Val(.Item(K, 1)) = 9999 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(K, I, BrStyle)
                    Next
                Else
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(K, I, BYellowStyle)
                    Next
                End If
            Next

            ' Free merging lets adjacent cells with equal content merge, in rows and columns that
            ' permit it.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        End With
        ' FileClose with no arguments closes every file opened through FileOpen.
        FileClose()
        ' The message appears only after the query, binding and colouring have all finished.
        MsgBox("Process Finished")
    End Sub
#End Region

End Class
