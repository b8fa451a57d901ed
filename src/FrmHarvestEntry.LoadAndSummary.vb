' FrmHarvestEntry: start, new entry, the key handlers of
' the entry and view fields, the summary report, the format-2 slip.
Imports System.Data.SqlClient
Partial Public Class FrmHarvestEntry
    Inherits System.Windows.Forms.Form

    ' The keys of an entry being edited (EntMode 2).
    Dim EReceiptNo As Long, ERefNo As Double, EYearNo As String = ""

    ''' <summary>
    ''' Sets up the harvest entry form, handles starting a new entry, and wires the key handlers
    ''' that move through the entry and view fields, along with the harvest outstanding summary
    ''' report. Load sets every date to today and fills the two fixed lists. It then calls each
    ''' lookup's KeyDown with a made-up F1 so that each lookup's F1 branch loads its list, and opens
    ''' a new entry before starting the timer. Enter on the member checks the code after the
    ''' backtick and then drives the bill-number field with two key events. The summary report reads
    ''' 'HARV' issue rows in OutStanding, and the edit keys later read that grid's columns by name.
    ''' </summary>
    Private Sub FrmHarvestEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DtpTranDate.Value = Today : DtpChqdate.Value = Today : DtpDueDate.Value = Today : DtpView.Value = Today : DtpViewTo.Value = Today
        CboColl.Items.AddRange({"CASH", "PETTYCASH", "CHEQUE", "CREDITCARD", "ONLINE"}) : cboPayRec.Items.AddRange({"PAYMENT", "RECEIPT"})
        Dim F1 As New KeyEventArgs(Keys.F1)
        ' Each handler's F1 branch fills its list, so the lists load here and reload whenever the
        ' user presses F1.
        CboBranch_KeyDown(CboBranch, F1) : cboProject_KeyDown(cboProject, F1) : CboBank_KeyDown(CboBank, F1)
        CmbParty1_KeyDown(CmbParty1, F1) : CboNode_KeyDown(CboNode, F1) : cbouser_KeyDown(cbouser, F1)
        CmdAdd_Click(CmdAdd, SKClick)
        SkTimer.Enabled = True
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' EntMode 1 marks a new entry, and the view frame is hidden so the entry fields are in
        ' front.
        cls() : EntMode = 1 : FrameView.Visible = False
        ' A NULL Active counts as active through isnull, and the list is reloaded on every new
        ' entry.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' Order by CashCounterCode", MainCon, "")
        ' The first item is the lowest CashCounterCode. With no active counters the text is left
        ' unchanged.
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
        DtpTranDate.Focus()
    End Sub

    Private Sub cls()
        CmbParty.Text = "" : CboTranNo.Items.Clear() : CboTranNo.Text = "" : TxtAmount.Text = "" : TxtRemarks.Text = "" : TxtChqNo.Text = "" : TxtDiscount.Text = "" : TxtTotal.Text = ""
        ' Rows.Count = 1 keeps only the header row, and the printing loops start at row 1.
        TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = "" : LstAdd.Items.Clear() : LstName.Clear() : Msf.Rows.Count = 1 : Msf.Clear()
        ' After Load has filled the list, the first item is CASH.
        If CboColl.Items.Count > 0 Then CboColl.Text = CboColl.Items(0)
    End Sub

    Private Sub calc()
        ' Each item's SubItems(2) is read with Val, so a blank or non-numeric amount counts as 0.
        ' Items of 120.5 and 79.5 give 200.00.
        TxtTotal.Text = Format(LstAdd.Items.Cast(Of ListViewItem).Sum(Function(L) Val(L.SubItems(2).Text)), "0.00")
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimized rather than closed, so its fields keep their values.
        MainForm.Picture1.Visible = True : Me.WindowState = FormWindowState.Minimized : MainForm.ViewSet()
    End Sub

    ' Enter on the member (also from the search list) shows the member's open harvest bills.
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code after the first backtick is read with Val, so "RAMU`105" passes. A text
            ' with no backtick is read whole, and a non-numeric start gives 0, which is refused.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            ' F1 first refills this member's bill list, and then the second event is passed.
            CboTranNo_KeyDown(CboTranNo, New KeyEventArgs(Keys.F1)) : CboTranNo_KeyDown(CboTranNo, E1)
        ElseIf e.KeyCode = Keys.F1 Then
            ' A NULL de is kept through isnull, so only customers marked 'Y' are left out.
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' Order by CusName", MainCon, "", 1)
        End If
    End Sub

    ' TxtRemarks' Enter clears the discount and passes its Enter here: the entry is saved.
    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        If e.KeyCode = Keys.Enter Then SAVE()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Ctrl+P prints the statement built from the Msf rows.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then OutPrint()
    End Sub

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Enter, TxtBal.Enter, TxtCr.Enter, TxtDiscount.Enter, TxtDr.Enter, TxtFrAmt.Enter, TxtSearchBillNo.Enter, TxtSearchBillNoTo.Enter, TxtToAmt.Enter, cbouser.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Leave, CmbParty1.Leave, TxtCr.Leave, TxtDiscount.Leave, TxtDr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBal_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtBal.Layout
        ' TxtBal has no Leave handler here, so its colour is reset on layout.
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged
    End Sub

    ' The view's filters in turn; Enter on the branch (CboBranchV) lists the entries.
    Private Sub ViewField_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown, DtpViewTo.KeyDown, TxtSearchBillNo.KeyDown, TxtSearchBillNoTo.KeyDown, TxtFrAmt.KeyDown, TxtToAmt.KeyDown
        Dim Order As Control() = {DtpView, DtpViewTo, TxtSearchBillNo, TxtSearchBillNoTo, CmbParty1, CboNode, cbouser, TxtFrAmt, TxtToAmt, CboBranchV}
        ' TxtToAmt, the last sender in this list, moves to CboBranchV, so the index stays inside
        ' Order. CmbParty1, CboNode and cbouser use their own handlers to move focus.
        If e.KeyCode = Keys.Enter Then Order(Array.IndexOf(Order, sender) + 1).Focus()
    End Sub

    Private Sub CmbParty1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboNode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' Order by CusName", MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.Enter Then
            cbouser.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Node ids are the distinct non-blank values found in CashCounter.
            CboNode = FillComboBoxNormal(CboNode, "select distinct Node_Id from CashCounter where isnull(Node_Id,'')<>'' Order by Node_Id", MainCon, "ALL")
        End If
    End Sub

    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtFrAmt.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            cbouser = FillComboBox1(cbouser, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' Order by OperName", MainCon, "ALL", 1)
        End If
    End Sub

    ''' <summary>The harvest outstanding report of the view's dates (and branch) in MsfReport: each open
    ''' issue with its receipts and balance, or one line a member with Summary.</summary>
    Private Sub cmdSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSummary.Click
        ' Receipt sums the non-deleted 'HARV' receipt rows that share the issue's BillNo, or 0
        ' when there are none. The branch filter is added only when the code after the backtick in
        ' CboBranchV reads nonzero.
        Dim Sql As String = "select O.RDate,O.RecIssNo,O.BillNo,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=O.CusCode) CusName,O.Amount," &
            "isnull((select sum(R.Amount) from OutStanding R where R.BillNo=O.BillNo and isnull(R.Flag,'')='HARV' and R.RecIss='R' and isnull(R.de,'')<>'Y'),0) Receipt," &
            "O.DueDate,O.Remarks,O.Flag PB,O.Branch,O.RefNo,O.YearControl,O.CashCounterCode,O.Node_Id from OutStanding O where isnull(O.Flag,'')='HARV' and isnull(O.de,'')<>'Y' " &
            "and O.RecPay='M' and O.RecIss='I' and O.RDate between @Fr and @To" & IIf(Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0, " and O.Branch=@Branch", "")
        ' With Summary, an issue of 1000 with receipts of 400 and an issue of 500 with none give
        ' Amount 1500, Receipt 400 and Balance 1100.
        Sql = IIf(ChkSummary.Checked, "select CusName,sum(Amount) Amount,sum(Receipt) Receipt,sum(Amount-Receipt) Balance from (" & Sql & ") T group by CusName order by CusName",
                  "select *,Amount-Receipt Balance from (" & Sql & ") T order by RDate,RecIssNo")
        Dim Da As New SqlDataAdapter(Sql, TranStr), Ds As New DataSet
        Da.SelectCommand.Parameters.AddWithValue("@Fr", DtpView.Value.Date) : Da.SelectCommand.Parameters.AddWithValue("@To", DtpViewTo.Value.Date)
        ' @Branch is added every time, and SQL Server ignores it when the text has no branch
        ' filter.
        Da.SelectCommand.Parameters.AddWithValue("@Branch", Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)))
        ' The table name carries Node_Id, but the grid reads Tables(0), the only table filled into
        ' Ds.
        Da.Fill(Ds, "SKHarvestSummary" & Node_Id)
        With MsfReport
            ' Binding replaces the grid's columns. The B and T keys read RefNo, Branch, Node_Id
            ' and the other key columns by name, and these exist only without Summary.
            .DataSource = Ds.Tables(0) : .Visible = True : .BringToFront() : .Focus()
        End With
    End Sub

    ''' <summary>Format 2's slip: its own layout is not in the program; it prints the format-3 slip.</summary>
    Private Sub Print2()
        Print3()
    End Sub
End Class
