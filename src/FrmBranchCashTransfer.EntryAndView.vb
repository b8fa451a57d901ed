' Starts a branch cash transfer entry, picks its cash counter and branch, and lists saved
' transfers in a grid. CmdAdd_Click resets the entry list and sets EntMode to 1. When only one
' project exists, it loads that node's cash counters and hands the E1 event args to
' CboCashCounter_KeyDown, which fills the branch list and moves focus onward. CmdView_Click builds
' one SQL text from the view filters, adds a TOTAL row with UNION ALL, and binds the result to
' DataProduct.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data
Imports System.Math
Imports System.Drawing.SystemIcons
Imports System.Convert
Partial Public Class FrmBranchCashTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level state shared by the whole partial class; CmdAdd_Click sets EntMode to 1 when a
    ''' new entry begins.
    ''' </summary>
    Dim R, EntMode As Integer

    ''' <summary>
    ''' Exit does not close the form. It minimizes it and shows MainForm's picture, so the form
    ''' keeps its contents until it is restored.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Delete removes the first selected row, then renumbers the Nos text so rows stay numbered 1
    ''' to n. Deleting row 2 of 4 leaves rows numbered 1, 2, 3. calc() runs again after the removal.
    ''' </summary>
    Private Sub LstAdd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown

        Dim i As Integer = 0
        With LstAdd
            ' The selection count check guards SelectedItems(0); with several rows selected, each
            ' key press removes only one of them.
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
                calc()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Starts a new entry: clears petty cash and rebuilds the LstAdd columns from nothing before
    ''' any rows are added.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        ChkPettyCash.Checked = False
        With LstAdd
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            ' Width 0 keeps the account code in each row without showing it.
            .Columns.Add("AcctCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Name", 300, HorizontalAlignment.Left)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("Remarks", 300, HorizontalAlignment.Right)
        End With

        TxtAmount.Text = ""
        Tot()
        ' With a single project it is chosen automatically; otherwise focus goes to the project
        ' combo and F4 opens its dropdown.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items(0)
            ' Counters whose Active is 'N' are left out, and isnull lets a null Active count as
            ' active; only counters of the current Node_Id are listed.
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Trim(Node_Id) & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
            ' CboCashCounter_KeyDown acts only when the passed KeyCode is Enter, so this call goes
            ' on to the branch step only if E1 carries Enter.
            CboCashCounter_KeyDown(CboCashCounter, E1)
        Else
            cboProject.Focus()
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' An empty counter shows a message and reopens the dropdown. For the first list of company
    ''' codes, an already chosen branch passes straight to CboBranch_KeyDown, except SRR15, which
    ''' only focuses the branch combo. With no branch chosen, the branch list is filled and opened.
    ''' For every other code, exactly one branch must come back; it is selected and focus moves to
    ''' CboReverse.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) <> "" Then
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                    If Trim(CboBranch.Text) <> "" Then
                        If UCase(Trim(compcode)) = "SRR15" Then
                            CboBranch.Focus()
                            Exit Sub
                        End If
                        CboBranch_KeyDown(CboBranch, e)
                        Exit Sub
                    End If
                    If UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Or UCase(Trim(compcode)) = "SRR18" Then
                        ' Branch codes come from the MULTYBRANCHCODE parameter text, placed as is
                        ' inside IN(...). When that text is blank, Val(DefaultBranch) gives one
                        ' numeric code: a DefaultBranch of "3" yields "BranchCode in(3)". Branches
                        ' with active 'N' are left out.
                        CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
                    Else
                        CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
                    End If
                    CboBranch.Focus()
                    SendKeys.Send("{F4}")
                Else
                    If UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Or UCase(Trim(compcode)) = "SRR18" Then
                        CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
                    Else
                        CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
                    End If
                    ' More than one branch blocks the entry with a message, and none asks for a
                    ' branch to be created. Only a single branch is accepted and selected.
                    If CboBranch.Items.Count > 1 Then
                        MsgBox("Multy Branch Activate in This Cash Counter Code")
                        Exit Sub
                    ElseIf CboBranch.Items.Count = 1 Then
                        CboBranch.Text = CboBranch.Items(0)
                    Else
                        MsgBox("Please Create Branch")
                        Exit Sub
                    End If
                    CboReverse.Focus()
                End If
            Else
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
                SendKeys.Send("{F4}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the total box; Val reads the empty text as 0, so the box stays blank.
    ''' </summary>
    Private Sub Tot()
        TxtTotal.Text = ""

        If Val(TxtTotal.Text) = 0 Then TxtTotal.Text = ""
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Cn As SqlClient.SqlConnection
        Dim Da As SqlClient.SqlDataAdapter
        Dim DS As DataSet
        Dim Condt As String = ""
        ' Detail rows carry Sno 0 and look up branch and customer names from MAINDB tables. Only
        ' flags PA and RE are included, rows with de 'Y' are excluded, and the dates run from
        ' DtpFrDate to DtpToDate inclusive. TRANDATE is shown as dd/mm/yyyy by style 103.
        Condt = "select (select top 1 Branch from " & MAINDB & ".Dbo.Branch  with (nolock) where BranchCode=C.Branch) BranchName,CONVERT(VARCHAR(10), RDATE, 103) TRANDATE,(select top 1 cusname from " & MAINDB & ".Dbo.Customer  with (nolock) where cuscode=C.CusCode) CusName,CashCounterCode,RecIss,RecIssNo,Amount,Remarks,YearControl,RefNo,Node_Id,Branch,CusCode,0 Sno,RDate,convert(varchar,AuditDate,103) AuditDates,OthRemrks  from collection c  with (nolock) where isnull(flag,'') in('PA','RE') and rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and EntryPoint='BRANCHCASHTRANSFER' "

        ' PAYMENT keeps only PA and RECEIPT only RE; any other text keeps both.
        If Trim(CboTranTypeV.Text) = "PAYMENT" Then
            Condt = Condt & " and isnull(flag,'') in('PA')  "
        ElseIf Trim(CboTranTypeV.Text) = "RECEIPT" Then
            Condt = Condt & " and isnull(flag,'') in('RE')  "
        End If
        ' Without audit means AuditDate is null or empty. If neither radio is checked, no audit
        ' filter is applied.
        If RadioWOAudit.Checked = True Then
            Condt = Condt & " and isnull(AuditDate,'')=''  "
        ElseIf RadioAudit.Checked = True Then
            Condt = Condt & " and isnull(AuditDate,'')<>''  "
        End If
        If ChkFilter.Checked = True Then

            ' The party code is the text after the first backtick, read with Val: "Name`125" adds
            ' Cuscode=125. Without a backtick, InStr gives 0 and the whole text is read, so "Name"
            ' gives 0 and no filter is added.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <> 0 Then Condt = Condt & " and C.Cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            ' The node value is not concatenated into the text; it goes through the @NodeId
            ' parameter added before Fill. ALL or blank skips it.
            If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then Condt = Condt & " and node_id=@NodeId "
        End If
        ' The TOTAL row gets the same filters as the detail part so it sums exactly the listed
        ' rows. Receipts ('R') add and other rows subtract: a receipt of 500 and a payment of 200
        ' give 300.
        Condt = Condt & " union all select Null BranchName,Null TRANDATE,'TOTAL' CusName,Null CashCounterCode,Null RecIss,Null RecIssno,sum(case when RecIss='R' then Amount Else -Amount End) Amount,Null Remarks,Null YearControl,Null RefNo,Null Node_Id,Null Branch,Null CusCode,1 Sno,Null RDate,Null AuditDates,Null OthRemrks  from collection c  with (nolock) where isnull(flag,'') in('PA','RE') and rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and EntryPoint='BRANCHCASHTRANSFER' "

        If Trim(CboTranTypeV.Text) = "PAYMENT" Then
            Condt = Condt & " and isnull(flag,'') in('PA')  "
        ElseIf Trim(CboTranTypeV.Text) = "RECEIPT" Then
            Condt = Condt & " and isnull(flag,'') in('RE')  "
        End If
        If RadioWOAudit.Checked = True Then
            Condt = Condt & " and isnull(AuditDate,'')=''  "
        ElseIf RadioAudit.Checked = True Then
            Condt = Condt & " and isnull(AuditDate,'')<>''  "
        End If
        If ChkFilter.Checked = True Then

            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <> 0 Then Condt = Condt & " and C.Cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then Condt = Condt & " and node_id=@NodeId "
        End If
        ' Sorting on Sno first puts the TOTAL row (Sno 1) after every detail row.
        Condt = Condt & " Order by Sno,RDate,CashcounterCode,RecIssNo"
        Cn = New SqlClient.SqlConnection
        Cn.ConnectionString = TranStr
        Try
        Cn.Open()
        Da = New SqlClient.SqlDataAdapter(Condt, Cn)
        ' The parameter is added whether or not the node filter put @NodeId into the text.
        Da.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(CboNode.Text))
        DS = New DataSet
        ' The table name carries Node_Id, and the binding below must use the same name.
        Da.Fill(DS, "SKCashTrans" & Node_Id)
        Finally
            ' The connection is disposed even if Fill throws; the exception then leaves the
            ' handler before the grid is touched.
            Cn.Dispose()
        End Try
        With DataProduct
            .Visible = True
            ' Clearing DataSource first makes the grid rebind to the new table from scratch.
            .DataSource = Nothing
            .DataSource = DS.Tables("SKCashTrans" & Node_Id)
            ' These grid column indexes follow the order of the SELECT list: 0 is BranchName and
            ' 15 is AuditDates. Columns 8 to 14 run from YearControl to RDate and are hidden, and so
            ' is 16, OthRemrks.
            ' Reordering the SELECT list means updating these lines.
            .Columns(0).Width = 135
            .Columns(1).Width = 75
            .Columns(2).Width = 250
            .Columns(3).Width = 50
            .Columns(4).Width = 30
            .Columns(5).Width = 60
            .Columns(6).Width = 100
            .Columns(7).Width = 200
            .Columns(8).Visible = False
            .Columns(9).Visible = False
            .Columns(10).Visible = False
            .Columns(11).Visible = False
            .Columns(12).Visible = False
            .Columns(13).Visible = False
            .Columns(14).Visible = False
            .Columns(15).Width = 75
            .Columns(16).Visible = False
            .RowsDefaultCellStyle.BackColor = System.Drawing.Color.PowderBlue
            .Refresh()
        End With
    End Sub

    Private Sub DataProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataProduct.Enter
        ' Entering the grid lists its key commands in LblHelp.
        LblHelp.Text = "[DELETE] DELETE THE RECORD  [A] AMOUNT EDIT  [N] NAME EDIT  [R] REMARKS EDIT  [F3] AUDIT / AUDIT RELEASE"
    End Sub

End Class
