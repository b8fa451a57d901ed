' Drives keyboard entry on the customer master form: pressing Enter in a field moves focus to the
' next field in fixed chains, and most fields call BackColorSk with 1 on Enter and 0 on Leave. Two
' date pickers are checked against MainForm.DtpServerDate before focus moves on, with the time of
' day dropped first. Typing an ID in TxtCustID and pressing Enter looks the customer up by
' Oper_SHName through the shared MainForm.StrSql command and MainForm.RSS reader. It copies the
' first matching row into the form, then calls FillChildDet and CmdEdit_Click. F1 in the address
' and staff boxes refills their lists from the database through FillComboBoxNormal.
Imports System.Data.SqlClient
Partial Public Class FrmCustomerDetailsMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing Enter in the remarks box checks DtpDueDate before moving on, and the focus branch
    ''' on AD matches DtpJDate_KeyDown.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Formatting to a day-month-year string and assigning it back drops the time of day,
            ' so the comparison below is made on the date at midnight.
            DtpDueDate.Value = Format(DtpDueDate.Value, "dd/MMM/yyyy")
            ' A due date earlier than the server date is refused and focus stays on the picker, so
            ' the user must change it before focus can move on.
            If DtpDueDate.Value < MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Previous Date ")
                DtpDueDate.Focus()
                Exit Sub
            End If
            ' A lookup in TxtCustID_KeyDown sets AD to 7, so after a lookup this branch sends
            ' focus to DtpChildDob; only AD equal to 2 leads to CboMember.
            If AD = 2 Then
                CboMember.Focus()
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

    ''' <summary>
    ''' Enter chain for the membership fields: CboClass, CboOrganisation, TxtMemberNo,
    ''' TxtEmployeeNo, TxtDepositAmt, then DtpJDate.
    ''' </summary>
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
            ' Same time-stripping round trip as the due date, but checked in the opposite
            ' direction: a joining date later than the server date is refused.
            DtpJDate.Value = Format(DtpJDate.Value, "dd/MMM/yyyy")
            If DtpJDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ")
                DtpJDate.Focus()
                Exit Sub
            End If
            If AD = 2 Then
                CboMember.Focus()
            Else
                DtpChildDob.Focus()
            End If
        End If
    End Sub

    Private Sub TxtAdharNo_Enter(sender As Object, e As EventArgs) Handles TxtAdharNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' On Enter, TxtAdharNo leads to TxtGSTNo, and TxtGSTNo leads to CboAreaMaster.
    ''' </summary>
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

    ''' <summary>
    ''' Looks a customer up by the short ID typed here. A blank or spaces-only entry does nothing,
    ''' and when no row matches only AD changes, so the form keeps its current contents.
    ''' </summary>
    Private Sub TxtCustID_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCustID.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtCustID.Text) <> "" Then
                ' A still-open MainForm.RSS is closed before the variable is reused for this
                ' query's reader, because a SqlConnection without multiple active result sets
                ' refuses a new command while a reader on it is open.
                If MainForm.RSS.IsClosed = False Then
                    MainForm.RSS.Close()
                End If
                ' The subqueries add AreaName from AreaMaster by the row's AreaCode, and AgentName
                ' from the Customer row whose CusCode equals AgentCode, taking the first match
                ' when several exist. The typed ID is passed as a parameter rather than spliced
                ' into the SQL.
                MainForm.StrSql = New SqlCommand("select (Select Top 1 AreaName from AreaMaster where AreaCode=b.AreaCode) AreaName,(Select Top 1 CusName from Customer where CusCode=b.AgentCode) AgentName,* from customer B where Oper_SHName=@OperSHName", MainCon)
                MainForm.StrSql.Parameters.AddWithValue("@OperSHName", TxtCustID.Text)
                ' State <> 0 means the connection is in any state other than Closed, so it is
                ' closed and then reopened to start from a known state.
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' AD is set to 7 whether or not a row is found, which sends later Enter presses in
                ' TxtRemarks and DtpJDate to DtpChildDob.
                AD = 7
                ' Only the first row is read; if several customers share the same Oper_SHName, the
                ' rest are ignored.
                If MainForm.RSS.Read Then

                    ' Appending an empty string turns a DBNull column into an empty string, so a
                    ' null column blanks the control instead of raising an error.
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
                    TxtWhatsappNo.Text = MainForm.RSS("WhatsappNo") & ""
                    TxtEmail.Text = MainForm.RSS("email") & ""
                    TxtAdharNo.Text = MainForm.RSS("AadharNo") & ""
                    TxtGSTNo.Text = MainForm.RSS("GSTNos") & ""
                    CboCategory.Text = MainForm.RSS("category") & ""
                    ' The agent and area combos hold the name, a backtick, then the code. For
                    ' example, code 15 gives the name followed by `15, and a null name leaves just
                    ' the backtick and the code.
                    CboAgent.Text = MainForm.RSS("AgentName") & "" & "`" & MainForm.RSS("AgentCode") & ""
                    CboAreaMaster.Text = MainForm.RSS("AreaName") & "" & "`" & MainForm.RSS("AreaCode") & ""
                    ' Val returns 0 when Branch is null or not numeric, so EdiBranch is 0 in that
                    ' case.
                    EdiBranch = Val(MainForm.RSS("Branch") & "")
                    CboReligion.Text = MainForm.RSS("Religion") & ""
                    CboSof.Text = MainForm.RSS("CboSof") & "" : CboSalutationSof.Text = MainForm.RSS("SalutationSof") & "" : CboCategoryS.Text = Trim(MainForm.RSS("Categorys") & "")
                    CboFollowUp.Text = Trim(MainForm.RSS("FollowUp") & "") : CboStatus.Text = Trim(MainForm.RSS("StatusC") & "") : TxtRemarks1.Text = Trim(MainForm.RSS("Remarks1") & "") : CboStaff.Text = Trim(MainForm.RSS("Staff") & "")
                    ' In a single-line If every statement after Then belongs to the If. The picker
                    ' is therefore unchecked first, and is checked and given a value only when
                    ' RemainderDate is non-empty.
                    DtpRemainder.Checked = False : If Trim(MainForm.RSS("RemainderDate") & "") <> "" Then DtpRemainder.Checked = True : DtpRemainder.Value = Format(MainForm.RSS("RemainderDate"), "dd/MMM/yyyy")
                    ' CreatedTime keeps its hour and minute in the picker text; when the column is
                    ' empty, the picker's Checked state is left unchanged.
                    If Trim(MainForm.RSS("CreatedTime") & "") <> "" Then DtpCreatedDate.Checked = True : DtpCreatedDate.Value = Format(MainForm.RSS("CreatedTime"), "dd/MMM/yyyy     hh:mm tt")
                    ' The box is ticked only when AlreadyCust is Y in either case after trimming;
                    ' a null or any other value clears it.
                    ChkAlreadyMember.Checked = UCase(Trim(MainForm.RSS("AlreadyCust") & "")) = "Y"
                    ' The rate is padded on the right to 100 characters, followed by a backtick
                    ' and the rate again. For example, a rate of 12.5 gives 12.5, then 96 spaces,
                    ' then `12.5, while a null rate gives 0 in both places.
                    CboWholeSaleRate.Text = LSet(Val(MainForm.RSS("WholeSaleRate") & ""), 100) & "`" & Val(MainForm.RSS("WholeSaleRate") & "")
                    CboClass.Text = MainForm.RSS("MemberClass") & ""
                    CboOrganisation.Text = MainForm.RSS("MemberOrganisation") & ""
                    TxtMemberNo.Text = MainForm.RSS("MemberNo") & ""
                    TxtEmployeeNo.Text = MainForm.RSS("MemberEmployeeNo") & ""
                    TxtDepositAmt.Text = MainForm.RSS("MemberDepositAmt") & ""
                    ' When both columns have values, MemberJDate is applied second and wins, so
                    ' UpDated is used only as a fallback.
                    If Trim(MainForm.RSS("UpDated") & "") <> "" Then DtpJDate.Text = Format(MainForm.RSS("UpDated"), "dd/MMM/yyyy")
                    If Trim(MainForm.RSS("MemberJDate") & "") <> "" Then DtpJDate.Text = Format(MainForm.RSS("MemberJDate"), "dd/MMM/yyyy")

                    ' The flags have different defaults. SMS stays on unless the column is exactly
                    ' N, while credit and bad debts stay off unless the column is Y; all are
                    ' compared after trimming and upper-casing.
                    chkSms.Checked = True
                    ChkCredit.Checked = False
                    If UCase(Trim(MainForm.RSS("CreditAllow") & "")) = "Y" Then ChkCredit.Checked = True
                    If UCase(Trim(MainForm.RSS("sms") & "")) = "N" Then chkSms.Checked = False
                    chkBadDebts.Checked = False
                    Dim BADDEB As String = MainForm.RSS("baddebts") & ""
                    If UCase(Trim(BADDEB)) = "Y" Then
                        chkBadDebts.Checked = True
                    End If


                    ' The found cuscode replaces the typed short ID in TxtCustID and is also kept
                    ' in Ecuscode.
                    Ecuscode = MainForm.RSS("cuscode")
                    TxtCustID.Text = Ecuscode
                    cusflx.Visible = False
                    CmdEdit.Enabled = True
                    CmdDelete.Enabled = True
                    CmdEdit.Focus()
                    Call FillChildDet()
                    ' CmdEdit_Click runs only after every field above is filled, the edit and
                    ' delete buttons are enabled and FillChildDet has run.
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
            ' F1 replaces the box with the control returned by FillComboBoxNormal. It is loaded
            ' with distinct non-empty Add2 values from Customer rows whose de flag is not Y, and
            ' F4 is then sent so the drop-down list opens.
            TxtAddress2 = FillComboBoxNormal(TxtAddress2, "Select Distinct Add2 Name from Customer where isnull(de,'')<>'Y' and isnull(Add2,'')<>'' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub TxtAddress2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAddress2.KeyPress
        ' Each typed character is converted to upper case before the box receives it, so typed
        ' letters appear in capitals.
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
            CboCity.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Works like TxtAddress2, but the list is drawn from distinct non-empty Add3 values.
            TxtAddress3 = FillComboBoxNormal(TxtAddress3, "Select Distinct Add3 Name from Customer where isnull(de,'')<>'Y' and isnull(Add3,'')<>'' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub TxtAddress3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAddress3.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtAddress3_Leave(sender As Object, e As EventArgs) Handles TxtAddress3.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWhatsappNo_Enter(sender As Object, e As EventArgs) Handles TxtWhatsappNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter in the WhatsApp number sends focus to CboSalutation.
    ''' </summary>
    Private Sub TxtWhatsappNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtWhatsappNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSalutation.Focus()
        End If
    End Sub

    Private Sub TxtWhatsappNo_Leave(sender As Object, e As EventArgs) Handles TxtWhatsappNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSof_Enter(sender As Object, e As EventArgs) Handles CboSof.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter chain CboSof, CboSalutationSof, then TxtSo.
    ''' </summary>
    Private Sub CboSof_KeyDown(sender As Object, e As KeyEventArgs) Handles CboSof.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSalutationSof.Focus()
        End If
    End Sub

    Private Sub CboSof_Leave(sender As Object, e As EventArgs) Handles CboSof.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSalutationSof_Enter(sender As Object, e As EventArgs) Handles CboSalutationSof.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSalutationSof_KeyDown(sender As Object, e As KeyEventArgs) Handles CboSalutationSof.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSo.Focus()
        End If
    End Sub

    Private Sub CboSalutationSof_Leave(sender As Object, e As EventArgs) Handles CboSalutationSof.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProfile_Enter(sender As Object, e As EventArgs) Handles CboProfile.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on CboProfile jumps straight to DtpChildDob.
    ''' </summary>
    Private Sub CboProfile_KeyDown(sender As Object, e As KeyEventArgs) Handles CboProfile.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpChildDob.Focus()
        End If
    End Sub

    Private Sub CboProfile_Leave(sender As Object, e As EventArgs) Handles CboProfile.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter on the wedding date calls FILLDET instead of moving focus to another field.
    ''' </summary>
    Private Sub DtpWeddingDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpWeddingDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            FILLDET()
        End If
    End Sub

    Private Sub CboSalutationMember_Enter(sender As Object, e As EventArgs) Handles CboSalutationMember.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on CboSalutationMember leads to TxtChildName.
    ''' </summary>
    Private Sub CboSalutationMember_KeyDown(sender As Object, e As KeyEventArgs) Handles CboSalutationMember.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtChildName.Focus()
        End If
    End Sub

    Private Sub CboSalutationMember_Leave(sender As Object, e As EventArgs) Handles CboSalutationMember.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub ChkAlreadyMember_Enter(sender As Object, e As EventArgs) Handles ChkAlreadyMember.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Follow-up chain on Enter: ChkAlreadyMember, CboCategoryS, CboFollowUp, CboStatus,
    ''' DtpRemainder, TxtRemarks1, CboStaff, then DtpCreatedDate.
    ''' </summary>
    Private Sub ChkAlreadyMember_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkAlreadyMember.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCategoryS.Focus()
        End If
    End Sub

    Private Sub ChkAlreadyMember_Leave(sender As Object, e As EventArgs) Handles ChkAlreadyMember.Leave
        ' This Leave handler passes 2 to BackColorSk, where the other Leave handlers pass 0.
        BackColorSk(sender, 2)
    End Sub

    Private Sub CboCategoryS_Enter(sender As Object, e As EventArgs) Handles CboCategoryS.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategoryS_KeyDown(sender As Object, e As KeyEventArgs) Handles CboCategoryS.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboFollowUp.Focus()
        End If
    End Sub

    Private Sub CboCategoryS_Leave(sender As Object, e As EventArgs) Handles CboCategoryS.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboFollowUp_Enter(sender As Object, e As EventArgs) Handles CboFollowUp.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboFollowUp_KeyDown(sender As Object, e As KeyEventArgs) Handles CboFollowUp.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboStatus.Focus()
        End If
    End Sub

    Private Sub CboFollowUp_Leave(sender As Object, e As EventArgs) Handles CboFollowUp.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStatus_Enter(sender As Object, e As EventArgs) Handles CboStatus.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboStatus_KeyDown(sender As Object, e As KeyEventArgs) Handles CboStatus.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpRemainder.Focus()
        End If
    End Sub

    Private Sub CboStatus_Leave(sender As Object, e As EventArgs) Handles CboStatus.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpRemainder_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpRemainder.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRemarks1.Focus()
        End If
    End Sub

    Private Sub TxtRemarks1_Enter(sender As Object, e As EventArgs) Handles TxtRemarks1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRemarks1.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboStaff.Focus()
        End If
    End Sub

    Private Sub TxtRemarks1_Leave(sender As Object, e As EventArgs) Handles TxtRemarks1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStaff_Enter(sender As Object, e As EventArgs) Handles CboStaff.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboStaff_KeyDown(sender As Object, e As KeyEventArgs) Handles CboStaff.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpCreatedDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 loads operator names, keeping rows where de is not Y and Active is not N; a null
            ' Active is kept because isnull turns it into an empty string. Unlike the address
            ' boxes, no F4 is sent, so the list does not open by itself.
            CboStaff = FillComboBoxNormal(CboStaff, "Select OperName Name from Operator where isnull(de,'')<>'Y' and isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboStaff_Leave(sender As Object, e As EventArgs) Handles CboStaff.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
