' Handles keystrokes on the DataProduct grid of branch cash transfer entries. Each key acts on the
' selected row's voucher, identified by cash counter code, receipt/issue number, node id,
' reference number and year control. F3 sets or releases an audit stamp on Collection rows through
' SKCREATE. Delete, A, R and O soft-delete or edit CollTran and then Collection through
' TranCreate, which shares TranCon and the TRANS transaction between calls, so the first call of
' each action passes First to begin the transaction and the last success commits it. N fills a
' party list for the find panel.
Imports System.Data.SqlClient
Partial Public Class FrmBranchCashTransfer
    Inherits System.Windows.Forms.Form

    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        With DataProduct
            If e.KeyCode = Keys.Escape Then
            ElseIf e.KeyCode = Keys.F3 Then
                ' A non-empty AuditDates cell marks the voucher as audited, so F3 toggles: an
                ' audited row is offered release and any other row is stamped. The release path
                ' always ends with Exit Sub, whether or not the user confirmed, so a No answer
                ' leaves the audit untouched instead of falling through to stamp it again.
                If Trim(.Item("AuditDates", .CurrentRow.Index).Value & "") <> "" Then
                    Dim Ans As Boolean
                    ' DefaultButton2 makes No the default, so pressing Enter on this prompt keeps
                    ' the audit.
                    Ans = MsgBox("This Data Already Audit Are You Release Audit", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.Yes
                    If Ans = True Then
                        ' Releasing sets AuditDate to Null but still overwrites AuditStaff and
                        ' AuditTime with the current user and time. Rows with de='Y' are skipped,
                        ' so soft-deleted lines keep their audit fields. The time is built
                        ' unpadded from its parts, so 9:05:03 is written as 9:5:3.
                        If SKCREATE("Update Collection  set Transfered='',AuditDate=Null ,AuditStaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",AuditTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y' and CashCounterCode='" & SqlText(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and node_id='" & SqlText(.Item("Node_Id", .CurrentRow.Index).Value) & "' AND RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "'  and EntryPoint='BRANCHCASHTRANSFER'", TranCon) = False Then
                            MsgBox("Failed Kindly ReTry")
                        Else
                            ' Only this grid cell is cleared; the grid is not reloaded here.
                            .Item("AuditDates", .CurrentRow.Index).Value = ""
                        End If

                    End If
                    Exit Sub
                End If
                ' Stamps each Collection row of the voucher for this entry point that is not
                ' soft-deleted with today's date in dd/MMM/yyyy form. Like every write in this
                ' handler, it also resets Transfered to empty.
                If SKCREATE("Update Collection  set Transfered='',AuditDate='" & Now.ToString("dd/MMM/yyyy") & "',AuditStaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",AuditTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y' and CashCounterCode='" & SqlText(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and node_id='" & SqlText(.Item("Node_Id", .CurrentRow.Index).Value) & "' AND RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "'  and EntryPoint='BRANCHCASHTRANSFER'", TranCon) = False Then
                    MsgBox("Failed Kindly ReTry")
                Else
                    ' The grid cell gets dd/MM/yyyy, while the database was sent the abbreviated
                    ' month form.
                    .Item("AuditDates", .CurrentRow.Index).Value = Now.ToString("dd/MM/yyyy")
                End If
            ElseIf e.KeyCode = Keys.Delete Then
                ' Delete is soft: rows get de='Y' plus the staff, date and time. Collection is
                ' changed only after CollTran succeeds, in one transaction. If the Collection update
                ' then fails, the CollTran change is rolled back and the user sees Failure.
                If TranCreate(New SqlCommand("UpDate CollTran set Transfered='',de='Y',destaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where CashCounterCode='" & SqlText(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and node_id='" & SqlText(.Item("Node_Id", .CurrentRow.Index).Value) & "' and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "'", TranCon), True) = True Then
                    ' Called without First, so it runs inside the TRANS begun by the CollTran
                    ' update. Unlike that update, it is also limited to
                    ' EntryPoint='BRANCHCASHTRANSFER'. Neither update filters on CusCode, so every
                    ' line of the voucher is marked deleted.
                    If TranCreate(New SqlCommand("UpDate Collection set Transfered='',de='Y',destaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where CashCounterCode='" & SqlText(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and node_id='" & SqlText(.Item("Node_Id", .CurrentRow.Index).Value) & "' AND RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "'  and EntryPoint='BRANCHCASHTRANSFER'", TranCon)) = True Then
                        TRANS.Commit()
                        MsgBox("Delete Sucess")
                        ' The view is refreshed through the View button's handler only after the
                        ' commit.
                        CmdView_Click(CmdView, SKClick)
                    Else
                        MsgBox("Failure")
                    End If
                Else
                    MsgBox("Failure")
                End If
            ElseIf e.KeyCode = Keys.A Then
                Dim Val1 As Double, Ans1 As String
                ' An empty or cancelled prompt writes nothing. Val stops at the first non-numeric
                ' character, so "12a" becomes 12.
                Ans1 = InputBox("Enter The Amount", "R.Anand", Val(.Item("Amount", .CurrentRow.Index).Value))
                If Trim(Ans1) = "" Then Exit Sub
                Val1 = Val(Ans1)
                ' CollTran is written first, and Collection only when that succeeds, in one
                ' transaction that is rolled back when any of the updates fails.
                If TranCreate(New SqlCommand("UpDate CollTran set Amount=" & Val1 & ",Transfered='',Edi='Y',Edistaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where CashCounterCode='" & SqlText(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and node_id='" & SqlText(.Item("Node_Id", .CurrentRow.Index).Value) & "' and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "' and CusCode=" & Val(.Item("CusCode", .CurrentRow.Index).Value), TranCon), True) = True Then
                    If TranCreate(New SqlCommand("UpDate Collection set Amount=" & Val1 & ",Transfered='',Edi='Y',Edistaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where CashCounterCode='" & SqlText(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and node_id='" & SqlText(.Item("Node_Id", .CurrentRow.Index).Value) & "' AND RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "'  and EntryPoint='BRANCHCASHTRANSFER' and CusCode=" & Val(.Item("CusCode", .CurrentRow.Index).Value), TranCon)) = True Then
                        ' The voucher's cash rows carry its total: they move by the line's change.
                        Dim Cash As New SqlCommand("UpDate Collection set Amount=Amount+@Diff where flag='C' and CashCounterCode=@Cc and RecIssno=@No and node_id=@Node AND RefNo=@Ref and YearControl=@Yc and EntryPoint='BRANCHCASHTRANSFER'", TranCon)
                        ' @Diff is the new amount less the grid's old amount, which is still
                        ' unchanged because the grid is only refreshed after the commit. For
                        ' example, a grid value of 500 and an entry of 650 give @Diff 150, so each
                        ' flag='C' row rises by 150; entering 400 lowers them by 100. These values
                        ' go in as parameters, so no quote doubling is needed.
                        Cash.Parameters.AddWithValue("@Diff", Val1 - Val(.Item("Amount", .CurrentRow.Index).Value)) : Cash.Parameters.AddWithValue("@Cc", Trim(.Item("CashCounterCode", .CurrentRow.Index).Value & "")) : Cash.Parameters.AddWithValue("@No", Val(.Item("RecIssNo", .CurrentRow.Index).Value))
                        Cash.Parameters.AddWithValue("@Node", Trim(.Item("Node_Id", .CurrentRow.Index).Value & "")) : Cash.Parameters.AddWithValue("@Ref", Val(.Item("RefNo", .CurrentRow.Index).Value)) : Cash.Parameters.AddWithValue("@Yc", Trim(.Item("YearControl", .CurrentRow.Index).Value & ""))
                        ' A failure here also rolls back both Amount updates, so a line amount is
                        ' never committed without the matching change to the cash rows.
                        If TranCreate(Cash) = True Then
                            TRANS.Commit()
                            MsgBox("Edit Succes")
                            CmdView_Click(CmdView, SKClick)
                        Else
                            MsgBox("Failure")
                        End If
                    Else
                        MsgBox("Failure")
                    End If
                Else
                    MsgBox("Failure")
                End If
            ElseIf e.KeyCode = Keys.R Then
                Dim Val1 As String
                ' A cancelled prompt returns an empty string, which clears the remarks in both
                ' tables, in one transaction. Input is trimmed and uppercased before saving.
                Val1 = UCase(Trim(InputBox("Enter The Remarks", "R.Anand", Trim(.Item("Remarks", .CurrentRow.Index).Value & "").ToString)))
                ' CollTran is matched on the five voucher keys only, and Collection also on
                ' EntryPoint. There is no CusCode filter, so every line of the voucher gets the
                ' same remarks. Single quotes are doubled here with Replace because Val1 does not
                ' go through SqlText.
                If TranCreate(New SqlCommand("UpDate CollTran set Remarks='" & Replace(Val1, "'", "''") & "',Transfered='',Edi='Y',Edistaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where CashCounterCode='" & SqlText(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and node_id='" & SqlText(.Item("Node_Id", .CurrentRow.Index).Value) & "' and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "'", TranCon), True) = True Then
                    If TranCreate(New SqlCommand("UpDate Collection set Remarks='" & Replace(Val1, "'", "''") & "',Transfered='',Edi='Y',Edistaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where CashCounterCode='" & SqlText(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and node_id='" & SqlText(.Item("Node_Id", .CurrentRow.Index).Value) & "' AND RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "'  and EntryPoint='BRANCHCASHTRANSFER'", TranCon)) = True Then
                        TRANS.Commit()
                        MsgBox("Edit Succes")
                        CmdView_Click(CmdView, SKClick)
                    Else
                        MsgBox("Failure")
                    End If
                Else
                    MsgBox("Failure")
                End If
            ElseIf e.KeyCode = Keys.O Then
                Dim Val2 As String
                ' Follows the same flow as the R key but writes OthRemrks; cancelling the prompt
                ' likewise clears this column in both tables.
                Val2 = UCase(Trim(InputBox("Enter The Other Remarks", "R.Anand", Trim(.Item("OthRemrks", .CurrentRow.Index).Value & "").ToString)))
                If TranCreate(New SqlCommand("UpDate CollTran set OthRemrks='" & Replace(Val2, "'", "''") & "',Transfered='',Edi='Y',Edistaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where CashCounterCode='" & SqlText(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and node_id='" & SqlText(.Item("Node_Id", .CurrentRow.Index).Value) & "' and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "'", TranCon), True) = True Then
                    If TranCreate(New SqlCommand("UpDate Collection set OthRemrks='" & Replace(Val2, "'", "''") & "',Transfered='',Edi='Y',Edistaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where CashCounterCode='" & SqlText(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and RecIssno=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and node_id='" & SqlText(.Item("Node_Id", .CurrentRow.Index).Value) & "' AND RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "'  and EntryPoint='BRANCHCASHTRANSFER'", TranCon)) = True Then
                        TRANS.Commit()
                        MsgBox("Edit Succes")
                        CmdView_Click(CmdView, SKClick)
                    Else
                        MsgBox("Failure")
                    End If
                Else
                    MsgBox("Failure")
                End If
            ElseIf e.KeyCode = Keys.N Then
                ' Shows the find panel at a fixed size and position on the form.
                With PanelFind
                    .Visible = True
                    .Width = 523
                    .Height = 220
                    .Top = 78
                    .Left = 237
                    .Refresh()
                End With
                With CboFind
                    .Items.Clear()
                    ' For the listed company codes, only heads whose customer has category
                    ' ACCOUNTS and is not soft-deleted are offered, via an inner join. For other
                    ' codes, every AcHeadMaster head that is not soft-deleted is listed, with its
                    ' name looked up by a subquery, which gives a null name when no customer
                    ' matches.
                    If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "GGGGG" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "FFFFF" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRAG" Or UCase(Trim(compcode)) = "SRR98" Or UCase(Trim(compcode)) = "SRR90" Or UCase(Trim(compcode)) = "SRR91" Or UCase(Trim(compcode)) = "SRR92" Or UCase(Trim(compcode)) = "SRRAC" Or UCase(Trim(compcode)) = "SRRAD" Or UCase(Trim(compcode)) = "SRRAE" Or UCase(Trim(compcode)) = "SRRAV" Or UCase(Trim(compcode)) = "SRRA9" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
                        MainForm.StrSql = New SqlCommand("select B.CUSNAME ,A.CusCode  from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName", TranCon)
                    Else
                        MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y'  Order By CusName", TranCon)
                    End If
                    ' The connection is closed first if it is in any state other than Closed, so
                    ' that Open does not throw on a connection that is already open.
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                        MainForm.StrSql.Connection.Close()
                    End If
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    ' The rows are read through a reader held on MainForm.RSS, and R counts them
                    ' so an empty list can be detected.
                    MainForm.RSS = MainForm.StrSql.ExecuteReader()
                    R = 0
                    Do While MainForm.RSS.Read()
                        ' Each entry is the trimmed name and numeric code joined by a backtick, so
                        ' a head with code 12 becomes "NAME`12". A null code reads as 0 through
                        ' Val.
                        .Items.Add(Trim(MainForm.RSS.Item("CusName") & "") & "`" & Val(MainForm.RSS.Item("CusCode") & ""))
                        R = R + 1
                    Loop
                    If R > 0 Then
                        ' The first party is preselected. An empty result leaves the combo cleared
                        ' and shows a message instead.
                        .Text = .Items(0)
                        .Focus()
                    Else
                        MsgBox("Party Name Empty")
                    End If
                End With
                CboFind.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Turns a cell value into text for a quoted SQL literal. Concatenating with "" turns Nothing
    ''' or DBNull into an empty string, the result is trimmed, and each single quote is doubled, so
    ''' it's becomes it''s.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Replace(Trim(value & ""), "'", "''")
    End Function

    ''' <summary>
    ''' Runs the command on TranCon inside TRANS; First reopens TranCon and begins TRANS. On failure
    ''' TRANS is rolled back, undoing the statements before it too, and False is returned.
    ''' </summary>
    Private Function TranCreate(ByVal Cmd As SqlCommand, Optional ByVal First As Boolean = False) As Boolean
        Try
            ' Each action passes True on its first statement, so it starts with a reopened
            ' connection and a new transaction; later calls reuse the TRANS this creates.
            If First = True Then
                Reopen(TranCon)
                TRANS = TranCon.BeginTransaction
            End If
            ' The connection and transaction are assigned on every call, so a command built on any
            ' connection still runs in TRANS. Val(SqlTimeOut) turns an empty or non-numeric
            ' setting into 0, which SqlCommand treats as no time limit.
            Cmd.Connection = TranCon : Cmd.Transaction = TRANS : Cmd.CommandTimeout = Val(SqlTimeOut)
            Cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' After a commit or rollback, a SqlTransaction's Connection is Nothing, so this check
            ' avoids rolling back a finished transaction, such as when BeginTransaction itself
            ' fails and TRANS still holds the last committed one. Returning False makes each
            ' caller show Failure without committing.
            If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
            Return False
        End Try
    End Function

End Class
