' Handles keyboard and focus events for the branch combo, the branch-change panel and several view
' options on the harvest entry form. Enter on CboBranchV runs either the view or the summary
' command, while F1 and Alt+1 reload its branch list with a query chosen by company code and the
' HeadOffice flag. CboFind, shown inside PanelFind, moves the selected MsfReport row's Collection
' and OutStanding records to another branch and then reruns the summary when both updates succeed.
' The remaining handlers pass the sender to BackColorSk, with no second argument on Enter and 0 or
' 2 on Leave, or move focus on Enter.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Management

Partial Public Class FrmHarvestEntry
    Inherits System.Windows.Forms.Form

    Private Sub CboBranchV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchV.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' While the grid is hidden, Enter runs CmdView; once MsfReport is visible, Enter
            ' reruns the summary instead, with SKClick passed as the event arguments.
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' For this group of company codes, the list is limited to the branch codes in the
            ' MULTYBRANCHCODE parameter text, or to DefaultBranch when that text is blank. For
            ' example, a parameter of "3,5" gives IN(3,5), and a blank parameter with
            ' DefaultBranch 7 gives IN(7).
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Or UCase(Trim(compcode)) = "SRR18" Then
                CboBranchV = FillComboBox1(CboBranchV, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "CPRKE" Or UCase(Trim(compcode)) = "HOANN" Then
                ' For these company codes, every active branch is listed, ordered by name, and
                ' "ALL" is passed as FillComboBox1's fourth argument.
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL", 1)
            Else
                ' Other companies see only the branch whose compcode matches their own unless
                ' HeadOffice is set, in which case every active branch is listed. Single quotes in
                ' compcode are doubled so they do not break the string literal.
                If HeadOffice = False Then
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL", 1)
                Else
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                End If
            End If
            ' After a reload, the first entry is selected so the combo shows a value; the count
            ' check avoids indexing an empty list.
            If CboBranchV.Items.Count > 0 Then
                CboBranchV.Text() = CboBranchV.Items.Item(0)
            End If
        ElseIf (e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt) Or (e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt) Then
            ' Alt+1 from either the top row or the numeric keypad uses the same company list minus
            ' SRR18 and adds the default branch to the parameter list. For example, "3,5" with
            ' DefaultBranch 7 gives IN(3,5,7). Unlike F1, the second company group falls through
            ' to the HeadOffice test, and "ALL" is never passed.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                CboBranchV = FillComboBox1(CboBranchV, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) + "," & Val(DefaultBranch)) & ") ", MainCon, "", 1)
            Else
                If HeadOffice = False Then
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
                Else
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                End If
            End If
            If CboBranchV.Items.Count > 0 Then
                CboBranchV.Text() = CboBranchV.Items.Item(0)
            End If
        End If
    End Sub

    Private Sub CboBranchV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub ChkOpening_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOpening.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender)
        ' Sending F4 drops the list open as soon as the combo gets focus.
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        ' Escape discards the choice by clearing FindResult and hiding the panel without touching
        ' the database.
        If e.KeyCode = Keys.Escape Then
            FindResult = ""
            PanelFind.Visible = False

        ElseIf e.KeyCode = Keys.Enter Then
            PanelFind.Visible = False
            ' The target branch code is the number after the first backquote in the combo text, so
            ' "North`12" yields 12. Text with no backquote is read from its start, and a name such
            ' as "North" gives Val 0, which is rejected.
            If Val(Trim(Mid(CboFind.Text, InStr(Trim(CboFind.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Branch Name")
                Exit Sub
            End If
            ' The user code from the main form is written as EdiStaff, so a zero code stops the
            ' update.
            If Val(Trim(MainForm.lblusercode.Text)) = 0 Then
                MsgBox("Invalid User")
                Exit Sub
            End If
            Dim Rs As SqlDataReader = Nothing
            Dim SqlStr56 As String
            Dim SqlStr58 As String
            Dim SqlStr59 As String

            SqlStr56 = ""
            If MsgBox("Confirm Branch UpDate", MsgBoxStyle.YesNo, "M.Raman") = MsgBoxResult.Yes Then
                Dim DesTran As Boolean = False
                Dim OldBr As String
                ' The row's current branch is kept as "Branch Change : n" and stored in DelReason
                ' on both tables.
                OldBr = "Branch Change : " & Val(MsfReport.Item(MsfReport.Row, "Branch"))

                ' The WHERE clause matches the selected grid row on RefNo, RecIssNo, the old
                ' Branch, YearControl, RDate in dd/MMM/yyyy form, CashCounterCode and Node_Id.
                ' EdiTime is built from unpadded parts, so 9:05:03 is stored as "9:5:3".
                SqlStr58 = "Update Collection  set Branch=" & Val(Trim(Mid(CboFind.Text, InStr(Trim(CboFind.Text), "`") + 1))) & ",Transfered='',DelReason='" & Trim(OldBr) & "',Edi='Y',EdiStaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' "
                ' OutStanding is updated only when SKCREATE reports success for the Collection
                ' update; both statements run on TranCon.
                If SKCREATE(SqlStr58, TranCon) = True Then
                    ' The same row keys are reused, but only OutStanding rows whose Flag is HARV
                    ' are moved.
                    SqlStr59 = "Update OutStanding set Branch=" & Val(Trim(Mid(CboFind.Text, InStr(Trim(CboFind.Text), "`") + 1))) & ",Transfered='',DelReason='" & Trim(OldBr) & "',Edi='Y',EdiStaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Flag,'') in('HARV') and refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' "
                    If SKCREATE(SqlStr59, TranCon) = True Then
                        DesTran = True
                    End If

                End If
                ' DesTran becomes True only when both updates succeed, so a Collection success
                ' followed by an OutStanding failure still shows "Fail".
                If DesTran = True Then
                    MsgBox("UpDate Success")
                    ' The summary is rerun so the grid shows the record under its new branch.
                    cmdSummary_Click(cmdSummary, SKClick)
                Else
                    MsgBox("Fail")
                End If

                ' These run only after a Yes answer; answering No leaves FindResult unchanged.
                FindResult = ""
                PanelFind.Visible = False
            End If
        End If
    End Sub

    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub RadioPBView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioPBView.Enter
        BackColorSk(sender)
    End Sub

    Private Sub RadioPBView_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioPBView.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioJewelView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioJewelView.Enter
        BackColorSk(sender)
    End Sub

    Private Sub RadioJewelView_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioJewelView.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioAllView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAllView.Enter
        BackColorSk(sender)
    End Sub

    Private Sub RadioAllView_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAllView.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkSalary_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSalary.CheckedChanged

    End Sub

    Private Sub ChkSalary_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSalary.Enter
        BackColorSk(sender)
    End Sub

    ''' <summary>
    ''' Enter on the salary check box moves focus on to the party combo rather than toggling the
    ''' box.
    ''' </summary>
    Private Sub ChkSalary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSalary.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        End If
    End Sub

    Private Sub ChkSalary_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSalary.Leave
        BackColorSk(sender, 2)
    End Sub


    Private Sub TxtSearch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.Enter
        BackColorSk(sender)
    End Sub

End Class
