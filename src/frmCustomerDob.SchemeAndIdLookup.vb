' Keyboard handlers for the customer form's data entry. Pressing Enter in a field moves focus
' along fixed chains: scheme, amount, due date, remarks, then the personal group; class,
' organisation, member number, employee number, deposit, join date; and Aadhaar, GST, area master.
' Enter and Leave handlers call BackColorSk with 1 and 0 to mark the field that has focus. F1 on
' the scheme and address fields refills their lists from the database. Enter in the customer ID
' field looks up a customer by Oper_SHName, copies the record into the form, sets ad and Ecuscode,
' and then calls CmdEdit_Click.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1BarCode
Imports ADODB

Partial Public Class frmCustomerDob
    Inherits System.Windows.Forms.Form

    Private Sub CboScheme_KeyDown(sender As Object, e As KeyEventArgs) Handles CboScheme.KeyDown
        Dim Scheme As String = ""
        If e.KeyCode = Keys.Enter Then
            ' The amount is cleared on every Enter, including when the scheme then turns out to be
            ' invalid.
            TxtAmount.Text = ""
            ' The scheme code is the text after the backtick. For "GOLD`12", InStr returns 5, Mid
            ' from 6 gives "12" and Val gives 12. With no backtick, InStr returns 0 and Mid
            ' returns the whole text, so "GOLD" gives Val 0 and validation is skipped.
            If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) > 0 Then
                ' Passing the code through Val means only a number is concatenated into the SQL.
                Dim CRs As SqlClient.SqlDataReader = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
                If CRs.Read Then
                    TxtAmount.Focus()
                Else
                    ' On an invalid scheme, focus stays in the combo.
                    MsgBox("Invalid Scheme")
                End If
                ' The reader is closed on both branches, because an open SqlDataReader blocks
                ' other commands on MainCon.
                CRs.Close()
            Else
                TxtAmount.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' For the listed company codes the scheme list is ordered by SchemeCode descending,
            ' and for all others by SchemeName. Both queries leave out schemes whose Active or
            ' NewSavAllow is 'N'; a null in either column counts as allowed through
            ' isnull(...,'').
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                ' FillComboBox returns the combo it filled, and the result is assigned back to
                ' CboScheme.
                CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'  and isnull(NewSavAllow,'')<>'N' Order By SchemeCode desc", MainCon, "NONE")
            Else
                CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'  and isnull(NewSavAllow,'')<>'N' order by SchemeName", MainCon, "NONE")
            End If
            ' The first item is preselected so that Enter can validate it right away; the guard
            ' avoids indexing an empty list.
            If CboScheme.Items.Count >= 1 Then
                CboScheme.Text = CboScheme.Items(0)
            End If
        End If
    End Sub

    Private Sub CboScheme_Leave(sender As Object, e As EventArgs) Handles CboScheme.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboScheme_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboScheme.SelectedIndexChanged

    End Sub

    Private Sub TxtAmount_Enter(sender As Object, e As EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAmount_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpDueDate.Focus()
        End If
    End Sub

    Private Sub TxtAmount_Leave(sender As Object, e As EventArgs) Handles TxtAmount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAmount_TextChanged(sender As Object, e As EventArgs) Handles TxtAmount.TextChanged

    End Sub

    Private Sub DtpDueDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpDueDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Formatting as dd/MMM/yyyy and converting back with CDate drops the time of day, so
            ' the value compared with MainForm.DtpServerDate is the date at midnight.
            DtpDueDate.Value = CDate(Format(DtpDueDate.Value, "dd/MMM/yyyy"))
            ' Only dates earlier than the server date are rejected; a due date equal to it is
            ' accepted.
            If DtpDueDate.Value < MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Previous Date ")
                DtpDueDate.Focus()
                Exit Sub
            End If

            TxtRemarks.Focus()
        End If
    End Sub

    Private Sub TxtRemarks_Enter(sender As Object, e As EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The due date check is repeated here, so Remarks cannot move on with an earlier due
            ' date even if focus reached Remarks without passing through DtpDueDate's Enter
            ' handler.
            DtpDueDate.Value = CDate(Format(DtpDueDate.Value, "dd/MMM/yyyy"))
            If DtpDueDate.Value < MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Previous Date ")
                DtpDueDate.Focus()
                Exit Sub
            End If

            GBPersonal.Visible = True
            ' When ad is 2, focus goes to cbomember; any other value goes to DtpChildDob,
            ' including the 7 set by the customer ID lookup.
            If ad = 2 Then
                cbomember.Focus()
            Else
                DtpChildDob.Focus()
            End If
        End If
    End Sub

    Private Sub TxtRemarks_Leave(sender As Object, e As EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_TextChanged(sender As Object, e As EventArgs) Handles TxtRemarks.TextChanged

    End Sub

    Private Sub CboClass_Enter(sender As Object, e As EventArgs) Handles CboClass.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboClass_KeyDown(sender As Object, e As KeyEventArgs) Handles CboClass.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboOrganisation.Focus()
        End If
    End Sub

    Private Sub CboClass_Leave(sender As Object, e As EventArgs) Handles CboClass.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboOrganisation_Enter(sender As Object, e As EventArgs) Handles CboOrganisation.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboOrganisation_KeyDown(sender As Object, e As KeyEventArgs) Handles CboOrganisation.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMemberNo.Focus()
        End If
    End Sub

    Private Sub CboOrganisation_Leave(sender As Object, e As EventArgs) Handles CboOrganisation.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMemberNo_Enter(sender As Object, e As EventArgs) Handles TxtMemberNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMemberNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMemberNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtEmployeeNo.Focus()
        End If
    End Sub

    Private Sub TxtMemberNo_Leave(sender As Object, e As EventArgs) Handles TxtMemberNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEmployeeNo_Enter(sender As Object, e As EventArgs) Handles TxtEmployeeNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEmployeeNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtEmployeeNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDepositAmt.Focus()
        End If
    End Sub

    Private Sub TxtEmployeeNo_Leave(sender As Object, e As EventArgs) Handles TxtEmployeeNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDepositAmt_Enter(sender As Object, e As EventArgs) Handles TxtDepositAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDepositAmt_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtDepositAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpJDate.Focus()
        End If
    End Sub

    Private Sub TxtDepositAmt_Leave(sender As Object, e As EventArgs) Handles TxtDepositAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpJDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpJDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The date is truncated the same way; here only dates later than the server date are
            ' rejected, and today is accepted.
            DtpJDate.Value = CDate(Format(DtpJDate.Value, "dd/MMM/yyyy"))
            If DtpJDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ")
                DtpJDate.Focus()
                Exit Sub
            End If
            ' This is the same branch as in TxtRemarks_KeyDown, so either path opens GBPersonal.
            GBPersonal.Visible = True
            If ad = 2 Then
                cbomember.Focus()
            Else
                DtpChildDob.Focus()
            End If
        End If
    End Sub

    Private Sub TxtAdharNo_Enter(sender As Object, e As EventArgs) Handles TxtAdharNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAdharNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtAdharNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtGSTNo.Focus()
        End If
    End Sub

    Private Sub TxtAdharNo_Leave(sender As Object, e As EventArgs) Handles TxtAdharNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtGSTNo_Enter(sender As Object, e As EventArgs) Handles TxtGSTNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtGSTNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtGSTNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboAreaMaster.Focus()
        End If
    End Sub

    Private Sub TxtGSTNo_Leave(sender As Object, e As EventArgs) Handles TxtGSTNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCustID_Enter(sender As Object, e As EventArgs) Handles TxtCustID.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCustID_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCustID.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank ID does nothing, so Enter on an empty field leaves the form unchanged.
            If Trim(TxtCustID.Text) <> "" Then
                ' The shared reader on MainForm is closed before the same command slot is reused
                ' for a new query.
                If Not MainForm.RSS.IsClosed Then
                    MainForm.RSS.Close()
                End If
                ' The subqueries add AreaName from AreaMaster and AgentName, which is the CusName
                ' of the Customer row whose CusCode equals this row's AgentCode. The typed ID is
                ' passed as the @OperShName parameter rather than concatenated.
                MainForm.StrSql = New SqlClient.SqlCommand("select (Select Top 1 AreaName from AreaMaster where AreaCode=b.AreaCode) AreaName,(Select Top 1 CusName from Customer where CusCode=b.AgentCode) AgentName,* from customer B where Oper_SHName=@OperShName", MainCon)
                MainForm.StrSql.Parameters.AddWithValue("@OperShName", TxtCustID.Text)
                ' The connection is closed if it is in any state other than Closed, so the Open
                ' call after it always starts from Closed.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                    MainForm.StrSql.Connection.Close()
                End If
                MainForm.StrSql.Connection.Open()
                ' The SELECT is executed here and again by ExecuteReader; only the reader's rows
                ' are read.
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader

                ' ad is set to 7 before Read, so it stays 7 even when no customer matches.
                ad = 7
                ' Only the first matching row is loaded. When nothing matches, the fields are left
                ' as they were and no message is shown.
                If MainForm.RSS.Read Then
                    ' Appending "" turns a DBNull column into an empty string instead of raising
                    ' an error.
                    TxtName.Text = MainForm.RSS("cusname") & ""
                    CboSalutation.Text = MainForm.RSS("Salutation") & ""
                    TxtSo.Text = MainForm.RSS("sof") & ""
                    TxtCo.Text = MainForm.RSS("cof") & ""
                    TxtDoorNo.Text = MainForm.RSS("doorno") & ""
                    TxtPanNo.Text = MainForm.RSS("PanNo") & ""
                    TxtAddress1.Text = MainForm.RSS("add1") & ""
                    TxtAddress2.Text = MainForm.RSS("add2") & ""
                    TxtAddress3.Text = MainForm.RSS("add3") & ""
                    CboArea.Text = MainForm.RSS("area") & ""
                    CboCity.Text = MainForm.RSS("city") & ""
                    CboState.Text = MainForm.RSS("State") & ""
                    CboDistrict.Text = MainForm.RSS("District") & ""
                    CboTaluca.Text = MainForm.RSS("Taluca") & ""
                    TxtPincode.Text = MainForm.RSS("pincode") & ""
                    TxtPhone.Text = MainForm.RSS("phone") & ""
                    TxtCellNo.Text = MainForm.RSS("cell") & ""
                    TxtEmail.Text = MainForm.RSS("email") & ""
                    TxtAdharNo.Text = MainForm.RSS("AadharNo") & ""
                    TxtGSTNo.Text = MainForm.RSS("GSTNos") & ""
                    CboCategory.Text = MainForm.RSS("category") & ""
                    ' Agent and area combos get "name`code" text, the same backtick format the
                    ' scheme combo parses.
                    cboAgent.Text = MainForm.RSS("AgentName") & "" & "`" & MainForm.RSS("AgentCode") & ""
                    CboAreaMaster.Text = MainForm.RSS("AreaName") & "" & "`" & MainForm.RSS("AreaCode") & ""
                    EdiBranch = Val(MainForm.RSS("Branch") & "")
                    CboReligion.Text = MainForm.RSS("Religion") & ""
                    ' The rate is padded to 100 characters and followed by a backtick and the rate
                    ' again. A rate of 5 becomes "5" plus 99 spaces, then "`5".
                    cbowholesalerate.Text = LSet(Val(MainForm.RSS("WholeSaleRate") & ""), 100) & "`" & Val(MainForm.RSS("WholeSaleRate") & "")
                    CboClass.Text = MainForm.RSS("MemberClass") & ""
                    CboOrganisation.Text = MainForm.RSS("MemberOrganisation") & ""
                    TxtMemberNo.Text = MainForm.RSS("MemberNo") & ""
                    TxtEmployeeNo.Text = MainForm.RSS("MemberEmployeeNo") & ""
                    TxtDepositAmt.Text = MainForm.RSS("MemberDepositAmt") & ""
                    ' UpDated is a fallback: when MemberJDate is present it overwrites DtpJDate in
                    ' the next check.
                    If Trim(MainForm.RSS("UpDated") & "") <> "" Then
                        DtpJDate.Text = Format(MainForm.RSS("UpDated"), "dd/MMM/yyyy")
                    End If
                    If Trim(MainForm.RSS("MemberJDate") & "") <> "" Then
                        DtpJDate.Text = Format(MainForm.RSS("MemberJDate"), "dd/MMM/yyyy")
                    End If
                    ' SMS defaults to on and is turned off only for "N". Credit defaults to off
                    ' and is turned on only for "Y", case-insensitively.
                    chkSms.Checked = True
                    ChkCredit.Checked = False
                    If UCase(Trim(MainForm.RSS("CreditAllow") & "")) = "Y" Then ChkCredit.Checked = True
                    If UCase(Trim(MainForm.RSS("sms") & "")) = "N" Then chkSms.Checked = False

                    ' Bad debts is checked only when the column is "Y", and is cleared otherwise.
                    chkBadDebts.Checked = False
                    Dim Baddebt As String = MainForm.RSS("baddebts") & ""
                    If UCase(Trim(Baddebt)) = "Y" Then
                        chkBadDebts.Checked = True
                    End If
                    ' The typed Oper_SHName in TxtCustID is replaced with the record's cuscode,
                    ' which is also stored in Ecuscode.
                    Ecuscode = MainForm.RSS("cuscode")
                    TxtCustID.Text = Ecuscode
                    cusflx.Visible = False
                    CmdEdit.Enabled = True
                    CmdDelete.Enabled = True
                    CmdEdit.Focus()
                    ' Edit and Delete are enabled before CmdEdit_Click runs, which it does
                    ' directly with SKClick as its event arguments.
                    CmdEdit_Click(CmdEdit, SKClick)
                End If
            End If
        End If
    End Sub

    Private Sub TxtCustID_Leave(sender As Object, e As EventArgs) Handles TxtCustID.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAddress2_Enter(sender As Object, e As EventArgs) Handles TxtAddress2.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAddress2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtAddress2.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAddress3.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 fills the list with the distinct non-empty Add2 values of customers whose de is
            ' not 'Y', sorted. Sending F4 then opens the dropdown of the focused control.
            TxtAddress2 = FillComboBoxNormal(TxtAddress2, "Select Distinct Add2 Name from Customer where isnull(de,'')<>'Y' and isnull(Add2,'')<>'' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtAddress2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAddress2.KeyPress
        ' Each typed character is replaced by its upper-case form, so the address is stored in
        ' capitals.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtAddress2_Leave(sender As Object, e As EventArgs) Handles TxtAddress2.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAddress3_Enter(sender As Object, e As EventArgs) Handles TxtAddress3.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAddress3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtAddress3.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboArea.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Same as for Add2, using the distinct Add3 values.
            TxtAddress3 = FillComboBoxNormal(TxtAddress3, "Select Distinct Add3 Name from Customer where isnull(de,'')<>'Y' and isnull(Add3,'')<>'' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub TxtAddress3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAddress3.KeyPress
        ' Each typed character is upper-cased, as in TxtAddress2.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtAddress3_Leave(sender As Object, e As EventArgs) Handles TxtAddress3.Leave
        BackColorSk(sender, 0)
    End Sub


End Class
