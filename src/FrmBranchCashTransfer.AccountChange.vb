' Handles focus and keys for the bank and account-search combos on the branch cash transfer form,
' and moves the selected grid entry to a new account. When the search combo gets focus its list
' opens. Escape closes the search panel without changing data. Enter reads the account code after
' the backtick, then re-points the current grid row's CollTran and Collection records in one
' transaction on conset.TranCon. It then commits and reloads the grid through CmdView_Click.
Partial Public Class FrmBranchCashTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the combo with 0 on leave, the same call the search combo makes on leave.
    ''' </summary>
    Private Sub CboBank_Leave(sender As System.Object, e As System.EventArgs) Handles CboBank.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboFind_Enter(sender As System.Object, e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
        ' Sending F4 opens the combo's dropdown as soon as it gets focus.
        SendKeys.Send("{f4}")
    End Sub


    Private Sub CboFind_KeyDown(sender As Object, e As KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Blanks the shared find result so no earlier pick is kept, then closes the panel
            ' without touching the database.
            conset.FindResult = ""
            PanelFind.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' The panel closes before the check below, so it closes on invalid input too.
            PanelFind.Visible = False
            ' Takes the text after the first backtick as the new account code, e.g. "Name`1024"
            ' gives 1024. Without a backtick, InStr returns 0 and the whole text is read, which is
            ' usually 0 and rejected here.
            If Val(Trim(Mid(CboFind.Text, InStr(Trim(CboFind.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Account Name")
                Exit Sub
            End If
            ' Every key value comes from the grid's current row, so a row must be selected.
            With DataProduct
                ' Each update runs only if the one before it succeeded, all in one transaction that
                ' is rolled back when any of them fails. Every WHERE clause matches the row's old
                ' CusCode, so later updates still find their records after CollTran is re-pointed.
                If TranCreate(New SqlClient.SqlCommand("UpDate CollTran set CusCode=" & Val(Trim(Mid(CboFind.Text, InStr(Trim(CboFind.Text), "`") + 1))) & ",Transfered='',Edi='Y',Edistaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where CashCounterCode='" & Replace(Trim(.Item("CashCounterCode", .CurrentRow.Index).Value), "'", "''") & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and Cuscode=" & Val(.Item("CusCode", .CurrentRow.Index).Value) & " and node_id='" & Replace(Trim(.Item("Node_Id", .CurrentRow.Index).Value), "'", "''") & "' and RefNo=" & Val(Trim(.Item("RefNo", .CurrentRow.Index).Value)) & " and YearControl='" & Replace(Trim(.Item("YearControl", .CurrentRow.Index).Value), "'", "''") & "'", conset.TranCon), True) = True Then
                    ' Collection's TCusCode is matched on the old code and changed first, only for
                    ' rows whose EntryPoint is BRANCHCASHTRANSFER.
                    If TranCreate(New SqlClient.SqlCommand("UpDate Collection set TCusCode='" & Val(Trim(Mid(CboFind.Text, InStr(Trim(CboFind.Text), "`") + 1))) & "',Transfered='',Edi='Y',Edistaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where CashCounterCode='" & Replace(Trim(.Item("CashCounterCode", .CurrentRow.Index).Value), "'", "''") & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and TCusCode=" & Val(.Item("CusCode", .CurrentRow.Index).Value) & " and node_id='" & Replace(Trim(.Item("Node_Id", .CurrentRow.Index).Value), "'", "''") & "' AND RefNo=" & Val(Trim(.Item("RefNo", .CurrentRow.Index).Value)) & " and YearControl='" & Replace(Trim(.Item("YearControl", .CurrentRow.Index).Value), "'", "''") & "'  and EntryPoint='BRANCHCASHTRANSFER'", conset.TranCon)) = True Then
                        ' The same Collection rows then get their CusCode changed, matched on the
                        ' old CusCode.
                        If TranCreate(New SqlClient.SqlCommand("UpDate Collection set CusCode='" & Val(Trim(Mid(CboFind.Text, InStr(Trim(CboFind.Text), "`") + 1))) & "',Transfered='',Edi='Y',Edistaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where CashCounterCode='" & Replace(Trim(.Item("CashCounterCode", .CurrentRow.Index).Value), "'", "''") & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and Cuscode=" & Val(.Item("CusCode", .CurrentRow.Index).Value) & " and node_id='" & Replace(Trim(.Item("Node_Id", .CurrentRow.Index).Value), "'", "''") & "' AND RefNo=" & Val(Trim(.Item("RefNo", .CurrentRow.Index).Value)) & " and YearControl='" & Replace(Trim(.Item("YearControl", .CurrentRow.Index).Value), "'", "''") & "'  and EntryPoint='BRANCHCASHTRANSFER'", conset.TranCon)) = True Then
                            ' Commits only after all three updates have succeeded.
                            conset.TRANS.Commit()
                            MsgBox("Edit Succes")
                            ' Reloads the grid through the view button's handler so the row shows
                            ' its new account.
                            CmdView_Click(CmdView, conset.SKClick)
                        Else
                            MsgBox("Failure")
                        End If
                    Else
                        MsgBox("Failure")
                    End If
                Else
                    MsgBox("Failure")
                End If
            End With
        End If
    End Sub

    Private Sub CboFind_Leave(sender As Object, e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
