' Loads one branch's bills for a date range and cash counter into the Msf grid, then totals them
' into the text boxes. CmdView_Click gets the branch code from the combo, checks that the branch
' exists and builds the connection to the transaction database. It then runs one grouped query
' that also splits each bill's payments by collection flag, binds the result, sizes the columns
' and calls calc. calc reads the bound grid rows back, so it must run after each rebind. The other
' handlers move focus between the inputs, tint the branch combo and reload its list on F1.
Imports System.Data.SqlClient
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' The SRR60 company code is handled entirely by SRR60BillNo and none of the code below
        ' runs for it.
        If UCase(Trim(compcode)) = "SRR60" Then
            SRR60BillNo()
            Exit Sub
        End If
        Dim SalCon As SqlConnection
        Dim RdSal As SqlDataReader
        Dim BrCompCode As String = ""
        Dim HeadTrancode As String = ""
        Dim Sql, SkCon As String
        Dim sqlDa As SqlDataAdapter
        Dim SKSalDs As DataSet
        Dim SKSalView As C1.Win.C1FlexGrid.C1FlexGrid

        ' The branch code is the number after the first backtick in the combo text, for example
        ' "Main`3" gives 3. Text with no backtick makes InStr return 0, so Mid takes the whole
        ' text and Val of a name like "Main" gives 0, which is rejected.
        If Val(Trim(Microsoft.VisualBasic.Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Branch")
            Exit Sub
        End If
        BrCompCode = ""
        HeadTrancode = ""
        RdSal = SKDATA("Select * from Branch where BranchCode=" & Val(Trim(Microsoft.VisualBasic.Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), MainCon)
        If RdSal.Read = True Then
            BrCompCode = Trim(RdSal("CompCode") & "")
        End If
        RdSal.Close()
        If Trim(BrCompCode) = "" Then MsgBox("Transaction DataBase Not Found") : Exit Sub
        BrCompCode = compcode
        HeadTrancode = BrCompCode & "MAIN"
        ' The database name is compcode plus four characters of TRANDB starting at position 6. For
        ' example, compcode "ABC" and TRANDB "ABCDE1234" give "ABC1234", and HeadTrancode becomes
        ' "ABCMAIN".
        BrCompCode = BrCompCode & Mid(Trim(TRANDB), 6, 4)
        SkCon = ""
        SkCon = TranStr
        ' The branch connection string is TranStr with the HeadTranDB name swapped for the derived
        ' database name.
        SkCon = Replace(SkCon, Trim(HeadTranDB), Trim(BrCompCode))
        SalCon = New SqlConnection
        SalCon.ConnectionString = SkCon
        SalCon.Open()
        ' The Finally block closes the wait form, re-enables this form and disposes the connection
        ' even if the query or grid setup throws.
        Try
            SKSalView = Msf
            FrmPleaseWait.Show()
            Enabled = False
            FrmEnableForm = Me
            ' The grid column indices set below follow the order of this select list, so any
            ' column added or moved here must be matched in the width and visibility lines.
            Sql = "select convert(varchar,Rdate,103) BillDates,(Select Top 1 CusName From " & HeadTrancode & ".Dbo.Customer where CusCode=D.TCusCode) CusName,TCusCode,RecIssNo,"
            Sql = Sql & "Metal,sum(Weight) Weight,Sum(CASE WHEN RECISS='I' THEN Total END) Sales,Sum(CASE WHEN RECISS='R' THEN Total END) Purchase,"
            Sql = Sql & "(select sum(case when flag='C' then (case when RecIss='I' then Amount else -Amount end) end) from "
            Sql = Sql & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Cash,"
            Sql = Sql & "(select sum(case when flag='CR' then (case when RecIss='I' then Amount else -Amount end) end) from "
            Sql = Sql & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Credit,"
            Sql = Sql & "(select sum(case when flag='CH' then (case when RecIss='I' then Amount else -Amount end) end) from "
            Sql = Sql & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Chit,"
            Sql = Sql & "(select sum(case when flag='R' then (case when RecIss='I' then Amount else -Amount end) end) from "
            Sql = Sql & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Card,"
            Sql = Sql & "(select sum(case when flag='Q' then (case when RecIss='I' then Amount else -Amount end) end) from "
            Sql = Sql & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Cheque,"
            Sql = Sql & " RDate,De,BillNo,YearControl,Branch,RefNo,SerNo SalBillNo,"
            ' Every row is loaded with Allow 'Y', so calc adds each row to the selected totals
            ' unless its Allow cell holds another value.
            Sql = Sql & "'Y' Allow "
            Sql = Sql & " from Sales D "
            Sql = Sql & " where BillType in('SA','OD','SR','CR','CS','CC','MU','VO') "
            Sql = Sql & " and Branch=" & Val(Trim(Microsoft.VisualBasic.Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            ' Both dates are inclusive, and only bills with a non-empty BillDate and de not equal
            ' to 'Y' are kept.
            Sql = Sql & " and Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
            Sql = Sql & " and isnull(BillDate,'')<>'' "
            ' The cash counter is sent as a parameter, not joined into the query text.
            Sql = Sql & " and CashCounterCode=@CashCounterCode "
            ' Weight, Sales and Purchase are summed per bill and metal, so a bill with two metals
            ' gives two rows, and both rows carry that bill's payment subquery values.
            Sql = Sql & " group by TCusCode,RDate,Metal,De,RecIssNo,BillNo,YearControl,Branch,SerNo,RefNo"
            Sql = Sql & " order by RDate,RecIssNo"
            sqlDa = New SqlClient.SqlDataAdapter(Sql, SalCon)
            sqlDa.SelectCommand.Parameters.AddWithValue("@CashCounterCode", Trim(CboCashCounter.Text))
            SKSalDs = New DataSet
            sqlDa.Fill(SKSalDs, "SKSalDel" & Node_Id)
            SalCon.Close()
            SKSalView.DataSource = Nothing
            SKSalView.DataSource = SKSalDs.Tables("SKSalDel" & Node_Id)
            SKSalView.Refresh()
            SKSalView.Cols(0).Width = 75
            SKSalView.Cols(1).Width = 250
            SKSalView.Cols(2).Visible = False
            SKSalView.Cols(3).Width = 75
            SKSalView.Cols(4).Width = 50
            SKSalView.Cols(5).Width = 50
            SKSalView.Cols(6).Width = 75
            SKSalView.Cols(7).Width = 90 'PUR
            SKSalView.Cols(8).Width = 90
            SKSalView.Cols(9).Width = 90
            SKSalView.Cols(10).Width = 90
            SKSalView.Cols(11).Width = 90
            SKSalView.Cols(12).Width = 90
            SKSalView.Cols(13).Visible = False
            SKSalView.Cols(14).Visible = False
            SKSalView.Cols(15).Visible = False
            SKSalView.Cols(16).Visible = False
            SKSalView.Cols(17).Visible = False
            SKSalView.Cols(18).Visible = False
            ' The totals are rebuilt from the rows that were just bound.
            calc()
        Finally
            FrmPleaseWait.Close()
            Enabled = True
            SalCon.Dispose()
        End Try
        SKSalView = Nothing
    End Sub
    ''' <summary>
    ''' Accumulates each total by reading its own text box through Val, adding the row value and
    ''' writing it back formatted to two decimals.
    ''' </summary>
    Private Sub calc()
        Dim K As Integer
        Dim SalView As C1.Win.C1FlexGrid.C1FlexGrid
        ' All the boxes are cleared first because the running sums start from their current text,
        ' and any leftover value would be added in.
        TxtTotSales.Text = ""
        TxtTotSeleSales.Text = ""
        TxtTotBalSales.Text = ""
        TxtTotPurChase.Text = ""
        TxtTotSelePurchase.Text = ""
        TxtTotBalPurchase.Text = ""
        TxtTotSalesG.Text = ""
        TxtTotSeleSalesG.Text = ""
        TxtTotBalSalesG.Text = ""
        TxtTotPurChaseG.Text = ""
        TxtTotSelePurchaseG.Text = ""
        TxtTotBalPurchaseG.Text = ""
        TxtTotSalesS.Text = ""
        TxtTotSeleSalesS.Text = ""
        TxtTotBalSalesS.Text = ""
        TxtTotPurChaseS.Text = ""
        TxtTotSelePurchaseS.Text = ""
        TxtTotBalPurchaseS.Text = ""
        TxtTotCash.Text = ""
        TxtTotSeleCash.Text = ""
        TxtTotBalCash.Text = ""
        SalView = Msf
        ' The loop starts at row 1 because row 0 is the header. An empty or NULL cell gives Val 0.
        For K = 1 To SalView.Rows.Count - 1
            TxtTotSales.Text = Format(Val(TxtTotSales.Text) + Val(SalView(K, "Sales") & ""), "0.00")
            TxtTotPurChase.Text = Format(Val(TxtTotPurChase.Text) + Val(SalView(K, "Purchase") & ""), "0.00")
            TxtTotCash.Text = Format(Val(TxtTotCash.Text) + Val(SalView(K, "Cash") & ""), "0.00")
            ' Rows whose Metal is "S" go to the boxes ending in S, and every other value,
            ' including blank, goes to the boxes ending in G.
            If UCase(Trim(SalView(K, "Metal") & "")) = "S" Then
                TxtTotSalesS.Text = Format(Val(TxtTotSalesS.Text) + Val(SalView(K, "Sales") & ""), "0.00")
                TxtTotPurChaseS.Text = Format(Val(TxtTotPurChaseS.Text) + Val(SalView(K, "Purchase") & ""), "0.00")
            Else
                TxtTotSalesG.Text = Format(Val(TxtTotSalesG.Text) + Val(SalView(K, "Sales") & ""), "0.00")
                TxtTotPurChaseG.Text = Format(Val(TxtTotPurChaseG.Text) + Val(SalView(K, "Purchase") & ""), "0.00")
            End If
            ' Only rows whose Allow is "Y" count toward the selected totals.
            If UCase(Trim(SalView(K, "Allow") & "")) = "Y" Then
                TxtTotSeleSales.Text = Format(Val(TxtTotSeleSales.Text) + Val(SalView(K, "Sales") & ""), "0.00")
                TxtTotSelePurchase.Text = Format(Val(TxtTotSelePurchase.Text) + Val(SalView(K, "Purchase") & ""), "0.00")
                TxtTotSeleCash.Text = Format(Val(TxtTotSeleCash.Text) + Val(SalView(K, "Cash") & ""), "0.00")
                If UCase(Trim(SalView(K, "Metal") & "")) = "S" Then
                    TxtTotSeleSalesS.Text = Format(Val(TxtTotSeleSalesS.Text) + Val(SalView(K, "Sales") & ""), "0.00")
                    TxtTotSelePurchaseS.Text = Format(Val(TxtTotSelePurchaseS.Text) + Val(SalView(K, "Purchase") & ""), "0.00")
                Else
                    TxtTotSeleSalesG.Text = Format(Val(TxtTotSeleSalesG.Text) + Val(SalView(K, "Sales") & ""), "0.00")
                    TxtTotSelePurchaseG.Text = Format(Val(TxtTotSelePurchaseG.Text) + Val(SalView(K, "Purchase") & ""), "0.00")
                End If
            End If
            ' Each balance is the running total minus the selected total, recomputed on every
            ' pass, so the value after the last row is final. With no data rows the balance boxes
            ' stay empty.
            TxtTotBalSales.Text = Format(Val(TxtTotSales.Text) - Val(TxtTotSeleSales.Text), "0.00")
            TxtTotBalPurchase.Text = Format(Val(TxtTotPurChase.Text) - Val(TxtTotSelePurchase.Text), "0.00")
            TxtTotBalCash.Text = Format(Val(TxtTotCash.Text) - Val(TxtTotSeleCash.Text), "0.00")
            TxtTotBalSalesG.Text = Format(Val(TxtTotSalesG.Text) - Val(TxtTotSeleSalesG.Text), "0.00")
            TxtTotBalPurchaseG.Text = Format(Val(TxtTotPurChaseG.Text) - Val(TxtTotSelePurchaseG.Text), "0.00")
            TxtTotBalSalesS.Text = Format(Val(TxtTotSalesS.Text) - Val(TxtTotSeleSalesS.Text), "0.00")
            TxtTotBalPurchaseS.Text = Format(Val(TxtTotPurChaseS.Text) - Val(TxtTotSelePurchaseS.Text), "0.00")
        Next
        SalView = Nothing
    End Sub
    ''' <summary>
    ''' Str is late-bound, so it must expose a backcolor property. Pattern 1 gives aqua, and any
    ''' other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        ' The combo is tinted while it has focus and reset to white on Leave.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter moves on to the from date.
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
        ' F1 reloads the branch list. A non-zero DEFAULTBRANCHCODE lists that branch first (Rno
        ' 1), then the others, and a zero value lists them by name.
        If e.KeyCode = Keys.F1 Then
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        ' Enter on the to date goes straight to the View button.
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub

End Class
