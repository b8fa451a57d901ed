' Lists festival receipts for a date range in the MsfView grid. Clicking View copies matching
' MemberTrans rows into a per-node scratch table, SKFESOV plus the trimmed Node_Id. For five
' company codes it then filters and annotates that table row by row from the slash-separated
' Remarks field. It finally reads the table back with subtotal and total rows appended and binds
' the result to the grid. The scratch table is created and read through TranCon and ViewCon, but
' per-row updates, deletes and inserts go through MainCon using a TRANDB-qualified name, so TRANDB
' has to name the database where TranCon created the table.
Imports System.Data.SqlClient
Partial Public Class FrmFestivalReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs as one pass: build the scratch table, optionally prune and annotate it, then query it
    ''' with totals and bind the grid. Every failed SKCREATE call shows a message and leaves through
    ''' Exit Sub. In that case the grid keeps its previous contents, MsfSpecial stays hidden, and
    ''' the scratch table keeps whatever rows it had reached.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        MsfSpecial.Visible = False
        ' ViewCon is only used for the final fill. The Using block closes it on every exit path,
        ' including the early Exit Sub returns.
        Using ViewCon As New SqlConnection
        ViewCon.ConnectionString = TranStr
        ViewCon.Open()
        Dim SDA As SqlDataAdapter
        Dim DSTMP As DataSet
        Dim PSTR As String = ""
        ' SKCLEAR gets the per-node table name before the SELECT ... INTO below creates it. SQL
        ' Server's SELECT INTO fails if the target table already exists. Because the name includes
        ' Node_Id, each node gets its own scratch table.
        Call SKCLEAR("SKFESOV" & Trim(Node_Id), TranCon)
        ' Amount is stored net of deductions, and the gross value is kept as Amounts. For example,
        ' Amount 1000, Discount 50, TDS 20 and Others NULL give 1000-(50+20+0)=930. RecdBy turns
        ' BType into a payment-mode label, and any other or empty BType becomes CASH. TotAmount
        ' adds receipts and subtracts issues across live FE rows that share RefNo, YearControl and
        ' RecIssNo. TmpRecIssNo starts as a bigint 0 for later updates, and Sno 0 marks detail
        ' rows. The date range is inclusive at both ends.
        PSTR = "Select BillNo,BType,ProjectCode,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where Branchcode=O.Branch) BranchName,CusCode,RDate,convert(varchar, Rdate, 103) RecDate,convert(varchar, Billdate, 103) BillDate,(isnull(Amount,0)-(isnull(Discount,0)+isnull(TDS,0)+isnull(Others,0))) Amount,RecIss,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=o.cuscode) CusName,RecIssno,(case when isnull(BType,'')='RREC' then 'CREDIT CARD'  when isnull(BType,'')='BREC' then 'CHEQUE' when isnull(BType,'')='OREC' then 'ONLINE' else 'CASH' end ) RecdBy,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,InvoiceNo,0 Sno,Rno,Amount Amounts,Discount,TDS,Others,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=O.OthersAcCode) OthersAc,(select sum(Case when RecIss='R' then Amount else -Amount end) from MemberTrans where isnull(BillTypes,'') in('FE') and isnull(de,'')<>'Y' and RefNo=o.RefNo and YearControl=o.YearControl and RecIssNo=o.RecIssNo) TotAmount,cast(0 as bigint) TmpRecIssNo,(select top 1 FunctionName from " & MAINDB & ".Dbo.FunctionMaster where FunctionCode=O.FestivalCode) FestivalName,FestivalCode into SKFESOV" & Trim(Node_Id) & "  from MemberTrans O where isnull(O.BillTypes,'') in('FE') and isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' "

        ' The range is applied only when the From number is above 0. The To box is used exactly as
        ' typed, so an empty To makes the upper bound 0 and no row satisfies From>0 and <=0.
        If Val(TxtSearchBillNo.Text) > 0 Then
            PSTR = PSTR & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If
        ' Combo items carry their code after a backtick. For "NAME`12", InStr returns 5, Mid
        ' starts at 6, and Val gives 12. With no backtick, InStr returns 0 and Mid returns the
        ' whole text, whose Val is 0 unless the text starts with digits. A result of 0 skips the
        ' filter.
        If Val(Mid(Trim(ComboBox2.Text), InStr(Trim(ComboBox2.Text), "`") + 1)) <> 0 Then
            PSTR = PSTR & " and isnull(O.FestivalCode,0) =" & Val(Mid(Trim(ComboBox2.Text), InStr(Trim(ComboBox2.Text), "`") + 1)) & " "
        End If
        ' Party filter, parsed from the backtick suffix the same way as the festival combo; a code
        ' of 0 means no party filter.
        If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then
            PSTR = PSTR & " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If
        ' ALL or an empty node box leaves node_id unfiltered. Quotes are doubled so a typed
        ' apostrophe stays inside the SQL literal.
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            PSTR = PSTR & " and node_id='" & Replace(Trim(CboNode.Text), "'", "''") & "' "
        End If
        ' Applied only when the user combo text holds a backtick. upstaff is cast to decimal so it
        ' is compared as a number rather than as text.
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            PSTR = PSTR & " and cast(upstaff as decimal(20,5)) =" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If
        ' This WHERE refers to MemberTrans.Amount, the gross column, not the net Amount alias from
        ' the SELECT list. An empty To box gives an upper bound of 0.
        If Val(TxtFrAmt.Text) <> 0 Then
            PSTR = PSTR & " and amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If
        ' On failure the scratch table may not exist, so nothing after this point can run.
        If SKCREATE(PSTR, TranCon) = False Then
            MsgBox("Create Error Kindly ReTry")
            Exit Sub
        End If
        ' Remarks-based filtering, missing-number rows and collector names apply only to these
        ' five company codes. Other companies go straight to the report query.
        If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRR01" Then
            Dim RS As SqlDataReader = Nothing
            Dim RECBOOKNO As String = ""
            Dim VFLAG As Boolean = False
            ' The gap question is asked only for the receipt book filter. Its default button is
            ' No, so pressing Enter leaves gaps out.
            If Trim(CboFilter.Text) = "RECEIPT BOOK NO" Then
                If MsgBox("Are You Missing Receipt No Show", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "K.Raman") = MsgBoxResult.Yes Then
                    VFLAG = True
                End If
            End If
            ' Rows are pruned only when both a filter type and a filter value are given. Each
            ' row's Remarks is read as slash-separated fields. For "A1/105/X/Y/Z/FP…", field 1 is
            ' A1 (receipt book), field 2 is 105 (manual receipt), field 3 is X (collected by),
            ' field 4 is Y (received by), field 5 is Z (computerised by), and field 6 starts with
            ' FP or PP. A field counts only when a slash follows it, except the last prefix test.
            ' Rows that fail the chosen test are deleted by Rno.
            If Trim(TxtFilter.Text) <> "" And Trim(CboFilter.Text) <> "" And UCase(Trim(CboFilter.Text) <> "NONE") Then
                ' The reader walks the table on TranCon in Rno order, while deletes and updates go
                ' out on MainCon against the same table.
                RS = SKDATA("Select * from SKFESOV" & Trim(Node_Id) & " Order by Rno", TranCon)
                While RS.Read
                    RECBOOKNO = Trim(RS!Remarks & "")
                    ' The receipt book test compares field 1 with the filter text, ignoring case.
                    ' A matching row is kept, and a row whose Remarks has no slash is deleted.
                    If Trim(CboFilter.Text) = "RECEIPT BOOK NO" Then
                        If InStr(RECBOOKNO, "/") > 0 Then
                            If UCase(TxtFilter.Text) = UCase(Mid(RECBOOKNO, 1, InStr(RECBOOKNO, "/") - 1)) Then
                                ' On a match, the text after the first slash is kept so field 2
                                ' can be read as the receipt number.
                                RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                If InStr(RECBOOKNO, "/") > 0 Then
                                    ' TmpRecIssNo takes Val of field 2, so "A1/105/X…" stores 105.
                                    ' A matching row whose field 2 has no slash after it is kept,
                                    ' with TmpRecIssNo left at 0.
                                    PSTR = "UpDate " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " Set TmpRecIssNo=" & Val(UCase(Mid(RECBOOKNO, 1, InStr(RECBOOKNO, "/") - 1))) & " where Rno=" & Val(RS!Rno & "")
                                    If SKCREATE(PSTR, MainCon) = False Then
                                        MsgBox("Create Error Kindly ReTry")
                                        Exit Sub
                                    End If
                                End If
                            Else
                                ' Field 1 differs from the filter text, so the row leaves the
                                ' scratch table.
                                PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                If SKCREATE(PSTR, MainCon) = False Then
                                    MsgBox("Create Error Kindly ReTry")
                                    Exit Sub
                                End If
                            End If
                        Else
                            PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                            If SKCREATE(PSTR, MainCon) = False Then
                                MsgBox("Create Error Kindly ReTry")
                                Exit Sub
                            End If
                        End If
                    ElseIf Trim(CboFilter.Text) = "MANUAL RECEIPT NO" Then
                        If InStr(RECBOOKNO, "/") > 0 Then
                            RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                            If InStr(RECBOOKNO, "/") > 0 Then
                                ' The empty Then branch keeps the row; only a mismatch reaches the
                                ' delete.
                                If UCase(TxtFilter.Text) = UCase(Mid(RECBOOKNO, 1, InStr(RECBOOKNO, "/") - 1)) Then
                                Else
                                    PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                    If SKCREATE(PSTR, MainCon) = False Then
                                        MsgBox("Create Error Kindly ReTry")
                                        Exit Sub
                                    End If
                                End If
                            Else
                                PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                If SKCREATE(PSTR, MainCon) = False Then
                                    MsgBox("Create Error Kindly ReTry")
                                    Exit Sub
                                End If
                            End If
                        Else
                            PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                            If SKCREATE(PSTR, MainCon) = False Then
                                MsgBox("Create Error Kindly ReTry")
                                Exit Sub
                            End If
                        End If
                    ElseIf Trim(CboFilter.Text) = "COLLECTED BY" Then
                        If InStr(RECBOOKNO, "/") > 0 Then
                            RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                            If InStr(RECBOOKNO, "/") > 0 Then
                                RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                If InStr(RECBOOKNO, "/") > 0 Then
                                    If UCase(TxtFilter.Text) = UCase(Mid(RECBOOKNO, 1, InStr(RECBOOKNO, "/") - 1)) Then
                                    Else
                                        PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                        If SKCREATE(PSTR, MainCon) = False Then
                                            MsgBox("Create Error Kindly ReTry")
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                    If SKCREATE(PSTR, MainCon) = False Then
                                        MsgBox("Create Error Kindly ReTry")
                                        Exit Sub
                                    End If
                                End If
                            Else
                                PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                If SKCREATE(PSTR, MainCon) = False Then
                                    MsgBox("Create Error Kindly ReTry")
                                    Exit Sub
                                End If
                            End If
                        Else
                            PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                            If SKCREATE(PSTR, MainCon) = False Then
                                MsgBox("Create Error Kindly ReTry")
                                Exit Sub
                            End If
                        End If
                    ElseIf Trim(CboFilter.Text) = "RECEIVED BY" Then
                        If InStr(RECBOOKNO, "/") > 0 Then
                            RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                            If InStr(RECBOOKNO, "/") > 0 Then
                                RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                If InStr(RECBOOKNO, "/") > 0 Then
                                    RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                    If InStr(RECBOOKNO, "/") > 0 Then
                                        If UCase(TxtFilter.Text) = UCase(Mid(RECBOOKNO, 1, InStr(RECBOOKNO, "/") - 1)) Then
                                        Else
                                            PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                            If SKCREATE(PSTR, MainCon) = False Then
                                                MsgBox("Create Error Kindly ReTry")
                                                Exit Sub
                                            End If
                                        End If
                                    Else
                                        PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                        If SKCREATE(PSTR, MainCon) = False Then
                                            MsgBox("Create Error Kindly ReTry")
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                    If SKCREATE(PSTR, MainCon) = False Then
                                        MsgBox("Create Error Kindly ReTry")
                                        Exit Sub
                                    End If
                                End If
                            Else
                                PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                If SKCREATE(PSTR, MainCon) = False Then
                                    MsgBox("Create Error Kindly ReTry")
                                    Exit Sub
                                End If
                            End If
                        Else
                            PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                            If SKCREATE(PSTR, MainCon) = False Then
                                MsgBox("Create Error Kindly ReTry")
                                Exit Sub
                            End If
                        End If
                    ElseIf Trim(CboFilter.Text) = "COMPUTERISED BY" Then
                        If InStr(RECBOOKNO, "/") > 0 Then
                            RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                            If InStr(RECBOOKNO, "/") > 0 Then
                                RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                If InStr(RECBOOKNO, "/") > 0 Then
                                    RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                    If InStr(RECBOOKNO, "/") > 0 Then
                                        RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                        If InStr(RECBOOKNO, "/") > 0 Then
                                            If UCase(TxtFilter.Text) = UCase(Mid(RECBOOKNO, 1, InStr(RECBOOKNO, "/") - 1)) Then
                                            Else
                                                PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                                If SKCREATE(PSTR, MainCon) = False Then
                                                    MsgBox("Create Error Kindly ReTry")
                                                    Exit Sub
                                                End If
                                            End If
                                        Else
                                            PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                            If SKCREATE(PSTR, MainCon) = False Then
                                                MsgBox("Create Error Kindly ReTry")
                                                Exit Sub
                                            End If
                                        End If
                                    Else
                                        PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                        If SKCREATE(PSTR, MainCon) = False Then
                                            MsgBox("Create Error Kindly ReTry")
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                    If SKCREATE(PSTR, MainCon) = False Then
                                        MsgBox("Create Error Kindly ReTry")
                                        Exit Sub
                                    End If
                                End If
                            Else
                                PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                If SKCREATE(PSTR, MainCon) = False Then
                                    MsgBox("Create Error Kindly ReTry")
                                    Exit Sub
                                End If
                            End If
                        Else
                            PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                            If SKCREATE(PSTR, MainCon) = False Then
                                MsgBox("Create Error Kindly ReTry")
                                Exit Sub
                            End If
                        End If
                    ElseIf Trim(CboFilter.Text) = "FULL PAYMENT" Then
                        If InStr(RECBOOKNO, "/") > 0 Then
                            RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                            If InStr(RECBOOKNO, "/") > 0 Then
                                RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                If InStr(RECBOOKNO, "/") > 0 Then
                                    RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                    If InStr(RECBOOKNO, "/") > 0 Then
                                        RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                        If InStr(RECBOOKNO, "/") > 0 Then
                                            RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                            ' Only the first two characters are checked, so any
                                            ' text after FP does not matter.
                                            If "FP" = UCase(Mid(RECBOOKNO, 1, 2)) Then
                                            Else
                                                PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                                If SKCREATE(PSTR, MainCon) = False Then
                                                    MsgBox("Create Error Kindly ReTry")
                                                    Exit Sub
                                                End If
                                            End If
                                        Else
                                            PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                            If SKCREATE(PSTR, MainCon) = False Then
                                                MsgBox("Create Error Kindly ReTry")
                                                Exit Sub
                                            End If
                                        End If
                                    Else
                                        PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                        If SKCREATE(PSTR, MainCon) = False Then
                                            MsgBox("Create Error Kindly ReTry")
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                    If SKCREATE(PSTR, MainCon) = False Then
                                        MsgBox("Create Error Kindly ReTry")
                                        Exit Sub
                                    End If
                                End If
                            Else
                                PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                If SKCREATE(PSTR, MainCon) = False Then
                                    MsgBox("Create Error Kindly ReTry")
                                    Exit Sub
                                End If
                            End If
                        Else
                            PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                            If SKCREATE(PSTR, MainCon) = False Then
                                MsgBox("Create Error Kindly ReTry")
                                Exit Sub
                            End If
                        End If
                    ElseIf Trim(CboFilter.Text) = "PART PAYMENT" Then
                        If InStr(RECBOOKNO, "/") > 0 Then
                            RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                            If InStr(RECBOOKNO, "/") > 0 Then
                                RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                If InStr(RECBOOKNO, "/") > 0 Then
                                    RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                    If InStr(RECBOOKNO, "/") > 0 Then
                                        RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                        If InStr(RECBOOKNO, "/") > 0 Then
                                            RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                                            If "PP" = UCase(Mid(RECBOOKNO, 1, 2)) Then
                                            Else
                                                PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                                If SKCREATE(PSTR, MainCon) = False Then
                                                    MsgBox("Create Error Kindly ReTry")
                                                    Exit Sub
                                                End If
                                            End If
                                        Else
                                            PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                            If SKCREATE(PSTR, MainCon) = False Then
                                                MsgBox("Create Error Kindly ReTry")
                                                Exit Sub
                                            End If
                                        End If
                                    Else
                                        PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                        If SKCREATE(PSTR, MainCon) = False Then
                                            MsgBox("Create Error Kindly ReTry")
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                    If SKCREATE(PSTR, MainCon) = False Then
                                        MsgBox("Create Error Kindly ReTry")
                                        Exit Sub
                                    End If
                                End If
                            Else
                                PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                                If SKCREATE(PSTR, MainCon) = False Then
                                    MsgBox("Create Error Kindly ReTry")
                                    Exit Sub
                                End If
                            End If
                        Else
                            PSTR = "Delete from " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " where Rno=" & Val(RS!Rno & "")
                            If SKCREATE(PSTR, MainCon) = False Then
                                MsgBox("Create Error Kindly ReTry")
                                Exit Sub
                            End If
                        End If
                    End If
                End While
            End If
            ' Cleared so the annotation pass below starts from each row's own Remarks.
            RECBOOKNO = ""
            ' Adds a blank row for each number in a typed range that no remaining row holds as
            ' TmpRecIssNo. For start 100 and end 103 with 100, 101 and 103 present, only 102 is
            ' inserted. An end below the start inserts nothing, and non-numeric input becomes 0. A
            ' value beyond Integer range makes CInt throw.
            If Trim(CboFilter.Text) = "RECEIPT BOOK NO" And VFLAG = True Then
                Dim RNO As Integer = CInt(Val(InputBox("Enter the Start Number")))
                Dim TONO As Integer = CInt(Val(InputBox("Enter the End Number")))
                Dim I As Integer
                For I = RNO To TONO
                    ' Each probe opens a new reader on TranCon, and RS is reassigned for every
                    ' number in the range.
                    RS = SKDATA("Select * from SKFESOV" & Trim(Node_Id) & " where TmpRecIssNo=" & I, TranCon)
                    If RS.Read = False Then
                        ' Placeholder rows set only TmpRecIssNo, RecdBy '' and Sno 0, so they sort
                        ' with the detail rows. Their empty RecdBy groups them under one subtotal,
                        ' and their Rno stays NULL.
                        PSTR = "insert into " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " (TmpRecIssNo,RecdBy,Sno) values (" & I & ",'',0)"
                        If SKCREATE(PSTR, MainCon) = False Then
                            MsgBox("Create Error Kindly ReTry")
                            Exit Sub
                        End If
                    End If
                Next
            End If
            ' This second pass runs on every remaining row, whatever filter was chosen. It needs
            ' three slashes in Remarks to reach field 3. Rows with fewer slashes, including the
            ' placeholders with NULL Remarks, keep the Remark1 value copied from MemberTrans.
            RS = SKDATA("Select * from SKFESOV" & Trim(Node_Id) & " Order by Rno", TranCon)
            While RS.Read
                RECBOOKNO = Trim(RS!remarks & "")
                If InStr(RECBOOKNO, "/") > 0 Then
                    RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                    If InStr(RECBOOKNO, "/") > 0 Then
                        RECBOOKNO = Mid(RECBOOKNO, InStr(RECBOOKNO, "/") + 1)
                        If InStr(RECBOOKNO, "/") > 0 Then
                            ' Field 3 is looked up as an operator short name, and Remark1 receives
                            ' that operator's OperName. If no operator matches, the subquery
                            ' yields NULL and Remark1 becomes NULL. Operator is unqualified, so it
                            ' resolves in MainCon's database.
                            PSTR = "Update " & TRANDB & ".Dbo.SKFESOV" & Trim(Node_Id) & " Set Remark1=(select top 1 OperName from Operator where Oper_ShName='" & Replace(Mid(RECBOOKNO, 1, InStr(RECBOOKNO, "/") - 1), "'", "''") & "') where Rno=" & Val(RS!Rno & "")
                            If SKCREATE(PSTR, MainCon) = False Then
                                MsgBox("Create Error Kindly ReTry")
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End While
        End If
        ' Detail rows carry Sno 0. Their Amount is signed by RecIss, so a net 930 on a non-R row
        ' shows as -930. CusName is aliased Name, and because a UNION takes column names from its
        ' first SELECT, the total rows' 'TOTAL' also lands in the Name column.
        PSTR = "Select CusCode,RDate,RecDate,BillDate,FestivalName,CusName Name,(case when RecIss='R' then Amount else -Amount end) Amount,RecIss,RecIssno,RecdBy,TotAmount RecdAmount,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,InvoiceNo,Amounts,Discount,TDS,Others,OthersAc,TmpRecIssNo,0 Sno,BillNo,BranchName,ProjectCode,BType,FestivalCode from SKFESOV" & Trim(Node_Id) & " "
        ' Grand total row with Sno 2. Amount and Amounts are summed with the same R sign rule,
        ' while Discount, TDS and Others are summed as stored. Over an empty table this row still
        ' appears, with NULL sums.
        PSTR = PSTR & " union all Select Null CusCode,Null RDate,Null RecDate,Null BillDate,Null FestivalName,'TOTAL' CusName,sum((case when RecIss='R' then Amount else -Amount end)) Amount,Null RecIss,Null RecIssno,Null RecdBy,Null RecdAmount,Null ChqNo,Null ChqDate,Null YearControl,Null RefNo,Null CashCounterCode,Null Branch,Null Node_Id,Null Remarks,Null Remark1,Null InvoiceNo,sum((case when RecIss='R' then Amounts else -Amounts end)) Amounts,sum(Discount) Discount,sum(TDS) TDS,sum(Others) Others,Null OthersAc,Null TmpRecIssNo,2 Sno,Null BillNo,Null BranchName,Null ProjectCode,Null Btype,Null FestivalCode from SKFESOV" & Trim(Node_Id) & " O "
        ' One subtotal row per RecdBy value, with Sno 1. RecdBy stays filled so each subtotal
        ' shows its payment mode. Ordering on Sno first puts all details, then all subtotals, then
        ' the grand total.
        PSTR = PSTR & " union all Select Null CusCode,Null RDate,Null RecDate,Null BillDate,Null FestivalName,'TOTAL' CusName,sum((case when RecIss='R' then Amount else -Amount end)) Amount,Null RecIss,Null RecIssno,RecdBy,Null RecdAmount,Null ChqNo,Null ChqDate,Null YearControl,Null RefNo,Null CashCounterCode,Null Branch,Null Node_Id,Null Remarks,Null Remark1,Null InvoiceNo,sum((case when RecIss='R' then Amounts else -Amounts end)) Amounts,sum(Discount) Discount,sum(TDS) TDS,sum(Others) Others,Null OthersAc,Null TmpRecIssNo,1 Sno,Null BillNo,Null BranchName,Null ProjectCode,Null Btype,Null FestivalCode from SKFESOV" & Trim(Node_Id) & " O group by RecdBy "
        If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRR01" Then
            ' Answering Yes ends the click here. The grid is left as it was, and the pruned and
            ' annotated scratch table stays in place.
            If MsgBox("Abstruct Report", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "K.Raman") = MsgBoxResult.Yes Then
                Exit Sub
            Else
                If MsgBox("Collector Wise Report", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "K.Raman") = MsgBoxResult.Yes Then
                    ' Collector order sorts detail rows by Remark1, the operator name filled in
                    ' above, then by date and receipt numbers. TmpRecIssNo comes last so
                    ' placeholder gaps settle by receipt number.
                    PSTR = PSTR & " order by Sno,Remark1,Rdate,RecIssNo,TmpRecIssNo "
                Else
                    ' RecdBy ordering groups detail rows by payment mode. The subtotals still
                    ' follow all details because Sno is sorted first.
                    If ChkRecdBy.Checked = True Then
                        PSTR = PSTR & " order by Sno,RecdBy,Rdate,RecIssNo "
                    Else
                        PSTR = PSTR & " order by Sno,Rdate,RecIssNo "
                    End If
                End If
            End If
        Else
            If ChkRecdBy.Checked = True Then
                PSTR = PSTR & " order by Sno,RecdBy,Rdate,RecIssNo "
            Else
                PSTR = PSTR & " order by Sno,Rdate,RecIssNo "
            End If
        End If
        ' The query names the scratch table without a database prefix, so the connection built
        ' from TranStr must open the database that holds it.
        SDA = New SqlClient.SqlDataAdapter(PSTR, ViewCon)
        DSTMP = New DataSet
        ' The DataSet table name includes Node_Id, and the grid binds to that same name below.
        SDA.Fill(DSTMP, "SKSuperOutView" & Node_Id)
        With MsfView
            .Cols.Fixed = 0
            ' Clearing DataSource before assigning the new table makes the grid rebuild its
            ' columns from the fresh result.
            .DataSource = Nothing
            .DataSource = DSTMP.Tables("SKSuperOutView" & Node_Id)
            .Refresh()
            ' With no fixed column, indexes 0 to 32 follow the 33 SELECT columns in order. So 2 is
            ' RecDate, 4 FestivalName, 5 Name, 6 Amount, 8 RecIssno, 9 RecdBy, 11 ChqNo, 12
            ' ChqDate and 18 Remarks; everything else is hidden.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Width = 100
            .Cols(3).Visible = False
            .Cols(4).Width = 200
            .Cols(5).Width = 250
            .Cols(6).Width = 100
            ' Index 7 is RecIss, which is hidden because its sign is already applied to Amount.
            .Cols(7).Visible = False
            .Cols(8).Width = 100
            .Cols(9).Width = 100
            .Cols(10).Visible = False
            .Cols(11).Width = 100
            .Cols(12).Width = 100
            .Cols(13).Visible = False
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Cols(17).Visible = False
            ' Index 18 is Remarks, the slash-separated field parsed above, given the widest
            ' column.
            .Cols(18).Width = 300
            .Cols(19).Visible = False
            .Cols(20).Visible = False
            .Cols(21).Visible = False
            .Cols(22).Visible = False
            .Cols(23).Visible = False
            .Cols(24).Visible = False
            .Cols(25).Visible = False
            .Cols(26).Visible = False
            .Cols(27).Visible = False
            .Cols(28).Visible = False
            .Cols(29).Visible = False
            .Cols(30).Visible = False
            .Cols(31).Visible = False
            .Cols(32).Visible = False
            ' The grid is refreshed again so the width and visibility changes made after binding
            ' are drawn.
            .Refresh()
        End With
        End Using
    End Sub
End Class
