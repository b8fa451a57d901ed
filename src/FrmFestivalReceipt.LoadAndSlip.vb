' FrmFestivalReceipt: start, new entry, edit state,
' key handlers of the entry and view fields, the default receipt slip.
Imports System.Data.SqlClient
Partial Public Class FrmFestivalReceipt
    Inherits System.Windows.Forms.Form

    ' Entry mode (1 new, 2 edit) and the keys of the receipt being edited.
    Dim EntMode As Integer, ERecIssNo As Long, ERefNo As Double, EYearControl As String = "", ERDate As String = "", EBillNo As String = ""

    ''' <summary>
    ''' Startup fills every list before the call to CmdAdd_Click, so the first new entry starts with
    ''' loaded combos. The timer is enabled last, after the form is in new-entry mode.
    ''' </summary>
    Private Sub FrmFestivalReceipt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DtpTranDate.Value = Today : DtpView.Value = Today : DtpViewTo.Value = Today : DtpChqdate.Value = Today
        ' SAVE and CmdSave_Click read the mode by these names, in this order.
        CboColl.Items.Clear() : CboColl.Items.AddRange({"CASH", "CREDITCARD", "CHEQUE", "ONLINE"})
        ' Raising the branch F1 handler reuses its fill query and picks the first branch, so Load
        ' keeps no copy of that query.
        CboBranch_KeyDown(CboBranch, New KeyEventArgs(Keys.F1))
        ' Only active banks with a nonzero account code are listed.
        CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        ' Festival and ComboBox2 are loaded through their own F1 handlers, as if the user had
        ' pressed F1.
        CboFestival_KeyDown(CboFestival, New KeyEventArgs(Keys.F1)) : ComboBox2_KeyDown(ComboBox2, New KeyEventArgs(Keys.F1))
        ' Deleted customers (de = 'Y') are left out of this list.
        CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' Order by CusName", MainCon, "ALL", 1)
        CmdAdd_Click(CmdAdd, SKClick)
        SkTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' A new entry clears the fields, sets EntMode to 1 and rebuilds the LstAdd columns from
    ''' scratch.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        cls() : EntMode = 1
        With LstAdd
            .Clear()
            ' The column order matters, because calc sums SubItems(2), the Amount column.
            For Each C As String In {"Nos", "AcCode", "Amount", "Flag", "R/I", "Mode", "Remarks", "ChqNo", "ChqDate"} : .Columns.Add(C, 60) : Next
        End With
        ' The member row's project (MemberTrans.ProjectCode) comes from here; an edit looks it up again.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
        ' With no active project the combo text is left unchanged.
        If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0)
        CboCashCounter_KeyDown(CboCashCounter, New KeyEventArgs(Keys.F1))
        DtpTranDate.Focus()
    End Sub

    Private Sub cls()
        ' CboBranch, the dates and cboProject are not reset here, so they carry over into the next
        ' entry.
        CmbParty.Text = "" : CboFestival.Text = "" : TxtAmount.Text = "" : CboBank.Text = "" : TxtChqNo.Text = "" : TxtRemarks.Text = "" : TxtTotal.Text = ""
        TxtDiscount.Text = "" : TxtTDS.Text = "" : TxtOthers.Text = "" : CboOthers.Text = "" : CboColl.Text = "CASH" : LstAdd.Items.Clear() : LstName.Clear()
    End Sub

    Private Sub calc()
        ' Val turns blank or non-numeric amounts into 0, and an empty list gives "0.00". For
        ' example, rows of 100 and 50.5 give "150.50".
        TxtTotal.Text = Format(LstAdd.Items.Cast(Of ListViewItem).Sum(Function(L) Val(L.SubItems(2).Text)), "0.00")
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimised, not closed, so its fields and mode survive until it is shown
        ' again.
        MainForm.Picture1.Visible = True : Me.WindowState = FormWindowState.Minimized : MainForm.ViewSet()
    End Sub

    Private Sub DtpChqdate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqdate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub

    ' Items are "Name`Code" unpadded, as the edit (E on the list) sets the branch.
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Each item joins the branch name and code with a backtick.
            CboBranch = FillComboBoxNormal(CboBranch, "select Branch+'`'+convert(varchar,BranchCode) Name from Branch where isnull(Active,'')<>'N' Order by BranchCode", MainCon, "")
            If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        End If
    End Sub

    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        If e.KeyCode = Keys.Enter Then DtpViewTo.Focus()
    End Sub

    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtSearchBillNoTo.Focus()
    End Sub

    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then TxtToAmt.Focus()
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.Enter Then
            cbouser.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The node list holds distinct, non-empty node ids, plus an "ALL" entry.
            CboNode = FillComboBoxNormal(CboNode, "select distinct Node_Id from CashCounter where isnull(Node_Id,'')<>'' Order by Node_Id", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboNode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.SelectedIndexChanged
    End Sub

    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the user combo runs the view directly.
            CmdView_Click(CmdView, SKClick)
        ElseIf e.KeyCode = Keys.F1 Then
            cbouser = FillComboBox1(cbouser, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' Order by OperName", MainCon, "ALL", 1)
        End If
    End Sub

    ''' <summary>SRR50's slip: its own layout is not known, so it prints the festival receipt slip.</summary>
    Private Sub SalesPrint13()
        SalesPrint()
    End Sub

    ''' <summary>The festival receipt slip of the receipt SupSalPrint.txt names (RefNo, RecIssNo, BillType,
    ''' YearControl, BillDate), written to SupSales.txt and sent to the printer by SupSalPrint.Bat.</summary>
    Private Sub SalesPrint()
        ' L is the 46-dash rule line that matches the 46-column slip width.
        Dim V As New List(Of String), L As String = New String("-", 46)
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        ' V is indexed by line position: V(0) RefNo, V(1) RecIssNo, V(3) YearControl, V(4) date.
        ' V(2) is never read. A file with fewer than five lines makes V(4) throw.
        Do While Not EOF(1) : ap = LineInput(1) : V.Add(Trim(Mid(ap, InStr(1, ap, ":") + 1))) : Loop
        FileClose(1)
        Using Con As New SqlConnection(TranStr)
            Con.Open()
            Dim Cmd As New SqlCommand("select M.Amount,M.BType,M.Remarks,M.ChqNo,C.CusName,C.EmployeeNo,F.FunctionName from MemberTrans M left join " & MAINDB & ".Dbo.Customer C on C.CusCode=M.CusCode left join " & MAINDB & ".Dbo.FunctionMaster F on F.FunctionCode=M.FestivalCode where isnull(M.BillTypes,'')='FE' and isnull(M.de,'')<>'Y' and M.RefNo=@RefNo and M.RecIssNo=@RecIssNo and M.YearControl=@YearControl and M.RDate=@RDate", Con)
            ' CDate throws on a date line it cannot parse, before any output file is opened.
            Cmd.Parameters.AddWithValue("@RefNo", Val(V(0))) : Cmd.Parameters.AddWithValue("@RecIssNo", Val(V(1))) : Cmd.Parameters.AddWithValue("@YearControl", V(3)) : Cmd.Parameters.AddWithValue("@RDate", CDate(V(4)))
            Dim Rd As SqlDataReader = Cmd.ExecuteReader
            ' Exiting here happens before SupSales.txt is opened, so the previous slip in that
            ' file stays as it was. The Using block still disposes the connection.
            If Not Rd.Read Then MsgBox("Invalid Entry") : Exit Sub
            ' Only the first matching MemberTrans row is used for every field printed below.
            FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            For Each S As String In {Trim(COM), IIf(Trim(add1) = "", "", add1 & ", ") & add2, IIf(Trim(area) = "", "", area & ", ") & city, "PHONE: " & phone}
                ' Integer division centres each line, so a 10-character line gets (46-10)\2 = 18
                ' spaces. Math.Max keeps the padding at 0 for lines longer than 46.
                PrintLine(1, Space(Math.Max(0, (46 - Len(Trim(S))) \ 2)) & Trim(S))
            Next
            PrintLine(1, L) : PrintLine(1, Space(15) & "FESTIVAL RECEIPT") : PrintLine(1, L)
            ' The receipt number is padded to 26 columns so that "Date :" starts at column 27.
            PrintLine(1, LSet("Receipt No : " & V(1), 26) & "Date : " & V(4))
            PrintLine(1, "Member No  : " & Rd("EmployeeNo")) : PrintLine(1, "Name       : " & Rd("CusName")) : PrintLine(1, "Festival   : " & Rd("FunctionName"))
            PrintLine(1, L) : PrintLine(1, "Received Rs " & Format(Val(Rd("Amount") & ""), "0.00") & " /-") : PrintLine(1, "(" & SKPer.NoToWord(Val(Rd("Amount") & "")) & ")")
            ' Switch tests its pairs in order, and the final True pair makes CASH the default.
            ' RREC prints CARD, BREC prints CHEQUE with the cheque number, and OREC prints ONLINE.
            PrintLine(1, "by " & Interaction.Switch(Rd("BType") & "" = "RREC", "CARD", Rd("BType") & "" = "BREC", "CHEQUE " & Rd("ChqNo"), Rd("BType") & "" = "OREC", "ONLINE", True, "CASH"))
            ' Remarks get a line only when they are not blank.
            If Trim(Rd("Remarks") & "") <> "" Then PrintLine(1, Trim(Rd("Remarks") & ""))
            PrintLine(1, L) : PrintLine(1, "") : PrintLine(1, "") : PrintLine(1, "Member's Signature    Authorised Signature") : PrintLine(1, Chr(27) & "i")
            FileClose(1)
        End Using
        ' SupSalPrint.Bat and SupSales.txt are shared with Print2 and Print3, so whichever slip
        ' runs first creates the batch.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn") : PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' The loop sends the slip at least once and resends the same file on each Yes. No is the
        ' default button.
        Do
            Shell("""" & SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus)
        Loop While MsgBox("Do You Want Another Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes
    End Sub
End Class
