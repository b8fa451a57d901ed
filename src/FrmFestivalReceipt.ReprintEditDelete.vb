' Handles keyboard shortcuts on the receipt grid MsfView, acting on the selected row through
' .Item(.Row, column). D writes that row's keys to a text file and offers to print it, and Ctrl+P
' prints the whole grid. Delete runs permission and backup checks, then soft-deletes the receipt
' in Collection and MemberTrans. E loads the row back into the entry controls, setting the E* key
' fields and EntMode = 2 for the later edit.
Imports System.Data.SqlClient

Partial Public Class FrmFestivalReceipt
    Inherits System.Windows.Forms.Form

    Private Sub MsfView_KeyDown(sender As Object, e As KeyEventArgs) Handles MsfView.KeyDown

        Dim DR As SqlDataReader = Nothing
        Dim vWheRes As String = ""
        Dim VFlag As Boolean
        ' The file is fully written and closed before RecPrint can run. Because FileClose sits in
        ' the Finally block, file number 1 is released even if reading or formatting a cell fails.
        If e.KeyCode = Keys.D Then
            With MsfView
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                Try
                ' Each label is padded to 12 characters so the colons line up: "RefNo" takes 5
                ' plus 7 spaces, "RecIssNo" 8 plus 4, and "YearControl" 11 plus 1. Appending ""
                ' before Val turns an empty cell into 0.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "REcIssNo") & ""))
                ' BillType is always written as "I", whatever the row holds.
                PrintLine(1, "BillType" & Space(4) & ":" & "I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))
                Finally
                    FileClose(1)
                End Try
                ' The shared Msg* variables configure FrmMsgBox1. MsgReturn is preset to "No", so
                ' RecPrint runs only if the dialog leaves MsgReturn as "Yes".
                MsgReturn = "No" : MsgMessage = "Do You Want Print ?" : MsgTitle = "S.Solsatro" : MsgShow = "2" : MsgFocus = "1"
                FrmMsgBox1.ShowDialog()
                If MsgReturn = "Yes" Then
                    RecPrint()
                End If
            End With
            Exit Sub
        ElseIf (e.KeyCode = Keys.P And e.Modifiers = Keys.Control) Then
            If MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.Solsatro") = MsgBoxResult.Yes Then
                ' The report title carries the From and To dates of the two view pickers, for
                ' example "FESTIVAL RECEIPTS  DATE : 01/Apr/2023 - 30/Apr/2023".
                vWheRes = "FESTIVAL RECEIPTS  DATE : " & Format(DtpView.Value, "dd/MMM/yyyy") & " - " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
                Dim Printdoc As System.Drawing.Printing.PrintDocument
                Printdoc = MsfView.PrintParameters.PrintDocument
                With Printdoc.DefaultPageSettings
                    .Landscape = False
                End With
                ' The grid fills the footer placeholders {0} and {1} with the page number and page
                ' count. The flags show the preview, page setup and print dialogs before printing.
                MsfView.PrintGrid("FESTIVALReceiptREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ActualSize Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, vWheRes, " " & vbTab & "Page {0} of {1}")
            End If
        ElseIf (e.KeyCode = Keys.Delete) Then
            ' Deleting needs a nonzero user code on MainForm and the SK20 right from SKAccess.
            ' Either failure exits before any database work.
            If Val(Trim(MainForm.lblusercode.Text)) = 0 Then
                MsgBox("Invalid User") : Exit Sub
            End If
            If SKAccess("SK20", Val(Trim(MainForm.lblusercode.Text))) = False Then
                MsgBox("You are not Authorised") : Exit Sub
            End If
            With MsfView
                ' The receipt may not be deleted if its Collection row, matched on every key
                ' column, has bckup = 'Y'. A row whose bckup is null becomes '' through isnull,
                ' does not match, and so can still be deleted.
                vWheRes = "select * from Collection C where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and reciss='R' and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(.Item(.Row, "CashCounterCode") & ""), "'", "''") & "' and node_id='" & Replace(Trim(.Item(.Row, "Node_Id") & ""), "'", "''") & "' and isnull(bckup,'')='Y'"
                DR = SKDATA(vWheRes, TranCon)
                If DR.Read() = True Then
                    DR.Close() : MsgBox("Not Allow Delete") : Exit Sub
                End If
                DR.Close()
                If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then
                    VFlag = False
                    ' The reason is checked after trimming and must be at least 10 characters. A
                    ' cancelled InputBox returns an empty string and fails the check, so nothing
                    ' is updated.
                    Dim vReason As String = InputBox("Delete Reason", "S.Solsatro")
                    If Len(Trim(vReason)) < 10 Then
                        MsgBox("Reason Minimum 10 Letters") : Exit Sub
                    End If
                    ' This is a soft delete: it sets de to 'Y', clears Transfered, and stamps the
                    ' reason, date, staff code and time. The time is built without padding, so
                    ' 9:05:03 is stored as "9:5:3". MemberTrans, limited to BillTypes 'FE', is
                    ' updated only after the Collection update returns True. VFlag is True only
                    ' when both updates succeed.
                    If SKCREATE("Update Collection  set Transfered='',DelReason='" & Replace(Trim(vReason), "'", "''") & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(.Item(.Row, "CashCounterCode") & ""), "'", "''") & "' and node_id='" & Replace(Trim(.Item(.Row, "Node_ID") & ""), "'", "''") & "' ", TranCon) = True Then
                        If SKCREATE("Update MemberTrans set Transfered='',DelReason='" & Replace(Trim(vReason), "'", "''") & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(BillTypes,'') in('FE') and refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(.Item(.Row, "CashCounterCode") & ""), "'", "''") & "' and node_id='" & Replace(Trim(.Item(.Row, "Node_ID") & ""), "'", "''") & "' ", TranCon) = True Then
                            VFlag = True
                        End If
                    End If
                    If VFlag = True Then
                        ' After a successful delete, the view command runs again so the grid
                        ' reflects the change.
                        CmdView_Click(CmdView, SKClick)
                    Else
                        MsgBox("Fail")
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.E Then
            With MsfView
                ' CmdAdd_Click runs before the row values are copied in, so these assignments
                ' overwrite anything it sets. ERecIssNo, ERefNo, EYearControl and ERDate keep the
                ' original keys that the queries below use.
                CmdAdd_Click(CmdAdd, SKClick)
                ERecIssNo = Val(.Item(.Row, "RecIssNo") & "") : ERefNo = Val(.Item(.Row, "RefNo") & "") : EYearControl = Trim(.Item(.Row, "YearControl") & "") : ERDate = Format(.Item(.Row, "RDate"), "dd/MMM/yyyy")
                TxtChqNo.Text = Trim(.Item(.Row, "ChqNo") & "")
                TxtRemarks.Text = Trim(.Item(.Row, "Remarks") & "")
                ' The BType codes map to the collection mode, and any unrecognised code falls back
                ' to CASH. The Collection check further down can still change the mode to
                ' PETTYCASH.
                If UCase(Trim(.Item(.Row, "BType") & "")) = "CREC" Then
                    CboColl.Text = "CASH"
                ElseIf UCase(Trim(.Item(.Row, "BType") & "")) = "RREC" Then
                    CboColl.Text = "CREDITCARD"
                ElseIf UCase(Trim(.Item(.Row, "BType") & "")) = "BREC" Then
                    CboColl.Text = "CHEQUE"
                ElseIf UCase(Trim(.Item(.Row, "BType") & "")) = "OREC" Then
                    CboColl.Text = "ONLINE"
                Else
                    CboColl.Text = "CASH"
                End If
                If Trim(.Item(.Row, "ChqDate") & "") <> "" Then DtpChqdate.Text = Format(.Item(.Row, "ChqDate"), "dd/MMM/yyyy")
                DtpTranDate.Value = Format(.Item(.Row, "RDate"), "dd/MMM/yyyy")
                ' EBillNo comes from the matching Collection row. If no row exists, the method
                ' exits with the controls only partly filled and EntMode not yet set.
                DR = SKDATA("select * from Collection where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(.Item(.Row, "CashCounterCode") & ""), "'", "''") & "' and node_id='" & Replace(Trim(.Item(.Row, "Node_ID") & ""), "'", "''") & "' ", TranCon)
                If DR.Read() = True Then
                    EBillNo = Trim(DR.Item("BillNo") & "")
                Else
                    DR.Close() : MsgBox("Invlid Bill") : Exit Sub
                End If
                DR.Close()
                ' Combo text uses the form "Name`Code". The queries below take the code back out
                ' with Mid after the backtick: for "Main`3", InStr gives 5 and Mid from position 6
                ' yields "3".
                CboBranch.Text = Trim(.Item(.Row, "BranchName") & "") & "`" & Val(.Item(.Row, "Branch") & "")
                ' The project list is filled with only the row's own project. An empty list stops
                ' the load before EntMode is set.
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where projectcode=" & Val(.Item(.Row, "ProjectCode") & "") & " Order By ProjectCode", MainCon, "")
                If cboProject.Items.Count > 0 Then
                    cboProject.Text = cboProject.Items(0)
                Else
                    MsgBox("Project Name Empty") : Exit Sub
                End If

                ' EntMode is set to 2 only once the bill and project checks above have passed.
                EntMode = 2
                CboFestival.Text = Trim(.Item(.Row, "FestivalName") & "")
                CmbParty.Text = Trim(.Item(.Row, "Name") & "") & "`" & Val(.Item(.Row, "CusCode") & "")
                ' The party's KeyDown handler is called directly with E1, so the party lookup runs
                ' as if a key had been pressed.
                CmbParty_KeyDown(CmbParty, E1)
                ' This totals the non-deleted 'FE' MemberTrans lines for the receipt, grouped by
                ' OthersAcCode, and only the first group is read. A zero total leaves its text box
                ' unchanged.
                DR = SKDATA("Select Sum(Amount) Amount,Sum(TDS) TDS,sum(Others) Others,OthersACCode,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.OthersACCode) OtherAcName,Sum(Discount) Discount  from MemberTrans D where isnull(D.BillTypes,'') in('FE') and isnull(de,'')<>'Y' and RecIssNo=" & ERecIssNo & " and RefNo=" & ERefNo & " and YearControl='" & Replace(EYearControl, "'", "''") & "' and RDate='" & ERDate & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " group by OthersAcCode ", TranCon)
                If DR.Read() = True Then
                    If Val(DR.Item("Tds") & "") <> 0 Then
                        TxtTDS.Text = Format(Val(DR.Item("Tds") & ""), "0.00")
                    End If
                    If Val(DR.Item("Discount") & "") <> 0 Then
                        TxtDiscount.Text = Format(Val(DR.Item("Discount") & ""), "0.00")
                    End If
                    If Val(DR.Item("Others") & "") <> 0 Then
                        TxtOthers.Text = Format(Val(DR.Item("Others") & ""), "0.00")
                    End If
                    If Val(DR.Item("Amount") & "") <> 0 Then
                        TxtAmount.Text = Format(Val(DR.Item("Amount") & ""), "0.00")
                    End If
                    CboOthers.Text = Trim(DR.Item("OtherAcName") & "") & "`" & Val(Trim(DR.Item("OthersAcCode") & ""))
                End If
                DR.Close()
                DtpTranDate.Checked = True
                ' A bank name is looked up only for flags Q, R and O. For a cash row with flag 'C'
                ' the subquery gives null, CusName is empty, and CboBank keeps its current text.
                DR = SKDATA("Select top 1 CashCounterReport,BillDate,CusCode,(Select top 1 BankName from " & MAINDB & ".Dbo.BankMaster where BankAcCode=D.Cuscode and isnull(Active,'')<>'N' and isnull(D.Flag,'') in('Q','R','O') ) CusName  from Collection D where isnull(de,'')<>'Y' and RecIssNo=" & ERecIssNo & " and RefNo=" & ERefNo & " and YearControl='" & Replace(EYearControl, "'", "''") & "' and RDate='" & ERDate & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and flag in('C','Q','R','O')  ", TranCon)
                If DR.Read() = True Then
                    If Trim(DR.Item("CusName") & "") <> "" Then
                        CboBank.Text = Trim(DR.Item("CusName") & "") & "`" & Val(Trim(DR.Item("CusCode") & ""))
                    End If
                    ' The transaction date is checked by default and is unchecked only when the
                    ' Collection row has no BillDate.
                    If Trim(DR.Item("BillDate") & "") = "" Then
                        DtpTranDate.Checked = False
                    End If
                    ' When CashCounterReport is 'N', the mode becomes PETTYCASH, overriding the
                    ' mode chosen from BType.
                    If UCase(Trim(DR.Item("CashCounterReport") & "")) = "N" Then
                        CboColl.Text = "PETTYCASH"
                    End If
                End If
                DR.Close()
                TxtSearch.Visible = False : TxtAmount.Focus()
            End With
        End If
    End Sub

End Class
