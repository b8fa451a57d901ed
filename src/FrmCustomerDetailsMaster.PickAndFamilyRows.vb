' Handles keyboard-driven picking of a customer from a search list and the building of a
' family-member grid on the customer form. Pressing Enter on a row of cusflx runs a query through
' the reader shared on MainForm and copies each column into the form's controls. It stores the
' customer code in Ecuscode, then calls FillChildDet and fires the edit handler. FILLDET checks
' the member inputs and appends a numbered row to ChildBirth, and that list's Delete handler
' removes a row and renumbers the rest. The chkSms Enter path seeds the member inputs from the
' customer's own name and moves focus to a panel chosen by compcode and ReturnSet.
Imports System.Data.SqlClient
Partial Public Class FrmCustomerDetailsMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter loads the selected customer into the form; Escape hides the list and returns to the
    ''' name box; other keys do nothing.
    ''' </summary>
    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        Dim Stramt As String
        With cusflx
            If e.KeyCode = Keys.Enter Then
                ' ad is set to 7 on every Enter, even when the selected row is then rejected.
                ad = 7
                ' A row is accepted only when its name column (subitem 1) is non-blank and its
                ' code column (subitem 6) is positive; Val gives 0 for non-numeric text, so rows
                ' without a usable code are ignored.
                If .SelectedItems.Count > 0 AndAlso (Trim(.SelectedItems(0).SubItems(1).Text) <> "" And Val(.SelectedItems(0).SubItems(6).Text) > 0) Then
                    ' The reader lives on MainForm and is shared, so an earlier open reader is
                    ' closed before another is opened on the connection.
                    If MainForm.RSS.IsClosed = False Then
                        MainForm.RSS.Close()
                    End If
                    ' The two subqueries add AreaName and AgentName, looked up by the row's
                    ' AreaCode and AgentCode; the customer code is built into the text as the
                    ' number Val returns.
                    MainForm.StrSql = New SqlClient.SqlCommand("select (Select Top 1 AreaName from AreaMaster where AreaCode=b.AreaCode) AreaName,(Select Top 1 CusName from Customer where CusCode=b.AgentCode) AgentName,* from customer B where cuscode=" & Val(.SelectedItems(0).SubItems(6).Text), MainCon)
                    ' Closing and reopening gives the command an open connection whatever state it
                    ' was left in.
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then : MainForm.StrSql.Connection.Close() : End If
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    If MainForm.RSS.Read Then
                        ' Appending "" turns a DBNull column into an empty string, so a null value
                        ' clears the control instead of raising an error; the same pattern is used
                        ' for every field below.
                        TxtName.Text = MainForm.RSS.Item("cusname") & ""
                        CboSalutation.Text = MainForm.RSS.Item("Salutation") & ""
                        CboSof.Text = MainForm.RSS.Item("CboSof") & ""
                        CboSalutationSof.Text = MainForm.RSS.Item("SalutationSof") & ""
                        TxtSo.Text = MainForm.RSS.Item("sof") & ""
                        TxtCo.Text = MainForm.RSS.Item("cof") & ""
                        TxtDoorNo.Text = MainForm.RSS.Item("doorno") & ""
                        TxtPanNo.Text = MainForm.RSS.Item("PanNo") & ""
                        TxtAddress1.Text = MainForm.RSS.Item("add1") & ""
                        TxtAddress2.Text = MainForm.RSS.Item("add2") & ""
                        TxtAddress3.Text = MainForm.RSS.Item("add3") & ""
                        CboArea.Text = MainForm.RSS.Item("area") & ""
                        CboCity.Text = MainForm.RSS.Item("city") & ""
                        CboState.Text = MainForm.RSS.Item("State") & ""
                        CboDistrict.Text = MainForm.RSS.Item("District") & ""
                        CboTaluca.Text = MainForm.RSS.Item("Taluca") & ""
                        TxtPincode.Text = MainForm.RSS.Item("pincode") & ""
                        TxtPhone.Text = MainForm.RSS.Item("phone") & ""
                        TxtCellNo.Text = MainForm.RSS.Item("cell") & ""
                        TxtWhatsappNo.Text = MainForm.RSS.Item("WhatsappNo") & ""
                        TxtEmail.Text = MainForm.RSS.Item("email") & ""
                        TxtAdharNo.Text = MainForm.RSS.Item("AadharNo") & ""
                        TxtGSTNo.Text = MainForm.RSS.Item("GSTNos") & ""
                        CboCategory.Text = MainForm.RSS.Item("category") & ""
                        ' The agent and area combos hold "name`code" text, with the backtick
                        ' separating the display name from its code, e.g. "NORTH`12".
                        cboAgent.Text = MainForm.RSS.Item("AgentName") & "" & "`" & MainForm.RSS.Item("AgentCode") & ""
                        CboAreaMaster.Text = MainForm.RSS.Item("AreaName") & "" & "`" & MainForm.RSS.Item("AreaCode") & ""
                        ' A blank or non-numeric branch gives 0.
                        EdiBranch = Val(MainForm.RSS.Item("Branch") & "")
                        CboReligion.Text = MainForm.RSS.Item("Religion") & ""
                        CboCategoryS.Text = Trim(MainForm.RSS.Item("Categorys") & "")
                        CboFollowUp.Text = Trim(MainForm.RSS.Item("FollowUp") & "")
                        CboStatus.Text = Trim(MainForm.RSS.Item("StatusC") & "")
                        TxtRemarks1.Text = Trim(MainForm.RSS.Item("Remarks1") & "")
                        CboStaff.Text = Trim(MainForm.RSS.Item("Staff") & "")
                        ' The check box is cleared first so that a customer without a reminder
                        ' date does not keep the previous customer's date.
                        DtpRemainder.Checked = False
                        If Trim(MainForm.RSS.Item("RemainderDate") & "") <> "" Then
                            DtpRemainder.Checked = True
                            ' Format returns text, and VB converts it back to a Date when it is
                            ' assigned to Value.
                            DtpRemainder.Value = Format(MainForm.RSS.Item("RemainderDate"), "dd/MMM/yyyy")
                        End If
                        ' DtpCreatedDate is not reset here, so when this column is blank the
                        ' picker keeps its earlier state.
                        If Trim(MainForm.RSS.Item("CreatedTime") & "") <> "" Then
                            DtpCreatedDate.Checked = True
                            DtpCreatedDate.Value = Format(MainForm.RSS.Item("CreatedTime"), "dd/MMM/yyyy     hh:mm tt")
                        End If
                        ChkAlreadyMember.Checked = False
                        If UCase(Trim(MainForm.RSS.Item("AlreadyCust") & "")) = "Y" Then ChkAlreadyMember.Checked = True
                        ' LSet pads the rate to 100 characters, pushing the code after the
                        ' backtick past the visible text; a rate of 2 gives "2", 99 spaces, then
                        ' "`2".
                        cbowholesalerate.Text = LSet(Val(MainForm.RSS.Item("WholeSaleRate") & ""), 100) & "`" & Val(MainForm.RSS.Item("WholeSaleRate") & "")

                        CboClass.Text = MainForm.RSS.Item("MemberClass") & ""
                        CboOrganisation.Text = MainForm.RSS.Item("MemberOrganisation") & ""
                        TxtMemberNo.Text = MainForm.RSS.Item("MemberNo") & ""
                        TxtEmployeeNo.Text = MainForm.RSS.Item("MemberEmployeeNo") & ""
                        TxtDepositAmt.Text = MainForm.RSS.Item("MemberDepositAmt") & ""
                        ' The join date is written from UpDated first and then from MemberJDate,
                        ' so MemberJDate wins when both are present.
                        If Trim(MainForm.RSS.Item("UpDated") & "") <> "" Then
                            DtpJDate.Text = Format(MainForm.RSS.Item("UpDated"), "dd/MMM/yyyy")
                        End If
                        If Trim(MainForm.RSS.Item("MemberJDate") & "") <> "" Then
                            DtpJDate.Text = Format(MainForm.RSS.Item("MemberJDate"), "dd/MMM/yyyy")
                        End If
                        ' SMS defaults to checked and only an explicit "N" clears it, while credit
                        ' and bad debts default to unchecked and only a "Y" sets them.
                        chkSms.Checked = True
                        ChkCredit.Checked = False
                        If UCase(Trim(MainForm.RSS.Item("CreditAllow") & "")) = "Y" Then ChkCredit.Checked = True
                        If UCase(Trim(MainForm.RSS.Item("sms") & "")) = "N" Then chkSms.Checked = False
                        chkBadDebts.Checked = False
                        Stramt = MainForm.RSS.Item("baddebts") & ""
                        If UCase(Trim(Stramt)) = "Y" Then chkBadDebts.Checked = True
                        ' Ecuscode keeps the loaded customer's code in form state and is set
                        ' before FillChildDet and the edit handler run.
                        Ecuscode = MainForm.RSS.Item("cuscode")
                        TxtCustID.Text = MainForm.RSS.Item("Oper_ShName") & ""
                        ' The list is hidden, and Edit and Delete are enabled only once a record
                        ' has actually been read.
                        .Visible = False
                        CmdEdit.Enabled = True
                        CmdDelete.Enabled = True
                        CmdEdit.Focus()
                        Call FillChildDet()
                        ' The edit handler is called directly with SKClick as its event arguments,
                        ' as if the button had been clicked.
                        CmdEdit_Click(CmdEdit, SKClick)
                    End If
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                .Visible = False
                TxtName.Focus()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Checks the member inputs and, if they pass, appends one row to ChildBirth; each failed check
    ''' shows a message, focuses the offending control and adds nothing.
    ''' </summary>
    Private Sub FILLDET()
        With ChildBirth
            If Trim(cbomember.Text) = "" Then
                MsgBox("Please fill Member")
                cbomember.Focus()
                Exit Sub
            End If
            If Trim(TxtChildName.Text) = "" Then
                MsgBox("Please fill Member Name")
                TxtChildName.Focus()
                Exit Sub
            End If
            ' At least one further detail is needed: birth date, wedding date, blood group,
            ' occupation or profile.
            If DtpChildDob.Checked = False And DtpWeddingDate.Checked = False And Trim(CboBloodGroup.Text) = "" And Trim(CboOccupation.Text) = "" And Trim(CboProfile.Text) = "" Then
                MsgBox("Please fill Further Details")
                DtpChildDob.Focus()
                Exit Sub
            End If
            ' The first column is a serial number, e.g. 4 when three rows already exist.
            .Items.Add(.Items.Count + 1)
            ' SubItems.Add(n) creates a subitem whose text is n, and .Text then overwrites it. The
            ' columns are member, salutation, name, birth date, wedding date, occupation, profile
            ' and blood group.
            .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(cbomember.Text))
            .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(CboSalutationMember.Text)
            .Items(.Items.Count - 1).SubItems.Add(2).Text = UCase(Trim(TxtChildName.Text))
            If DtpChildDob.Checked = True Then
                ' An unchecked picker stores an empty string, so the column is blank rather than
                ' holding a default date.
                .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(DtpChildDob.Value, "dd/MMM/yyyy")
            Else
                .Items(.Items.Count - 1).SubItems.Add(3).Text = ""
            End If
            If DtpWeddingDate.Checked = True Then
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpWeddingDate.Value, "dd/MMM/yyyy")
            Else
                .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
            End If
            .Items(.Items.Count - 1).SubItems.Add(5).Text = UCase(Trim(CboOccupation.Text))
            .Items(.Items.Count - 1).SubItems.Add(6).Text = UCase(Trim(CboProfile.Text))
            .Items(.Items.Count - 1).SubItems.Add(7).Text = UCase(Trim(CboBloodGroup.Text))
            ' Only the dates and the name are cleared; member, salutation, occupation, profile and
            ' blood group stay filled for the next entry.
            DtpChildDob.Checked = False
            DtpWeddingDate.Checked = False
            TxtChildName.Text = ""
            cbomember.Focus()
        End With
    End Sub
    Private Sub CmdAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Enter
        CmdAdd.BackColor = Color.Gold
    End Sub
    Private Sub CmdDelete_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Enter
        CmdDelete.BackColor = Color.Gold
    End Sub
    Private Sub CmdEdit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Enter
        CmdEdit.BackColor = Color.Gold
    End Sub
    Private Sub CmdExit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Enter
        CmdExit.BackColor = Color.Gold
    End Sub
    ''' <summary>
    ''' Besides the highlight, entering Save hides the savings, member and personal panels.
    ''' </summary>
    Private Sub CmdSave_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Enter
        CmdSave.BackColor = Color.Gold
        FrameSavProposed.Visible = False
        FrameMember.Visible = False
        GBPersonal.Visible = False
    End Sub
    Private Sub CmdView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Enter
        CmdView.BackColor = Color.Gold
    End Sub
    Private Sub CmdView_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Leave
        CmdView.BackColor = Color.Transparent
    End Sub
    Private Sub CmdAdd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Leave
        CmdAdd.BackColor = Color.Transparent
    End Sub
    Private Sub CmdDelete_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Leave
        CmdDelete.BackColor = Color.Transparent
    End Sub
    Private Sub CmdEdit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Leave
        CmdEdit.BackColor = Color.Transparent
    End Sub
    Private Sub CmdExit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Leave
        CmdExit.BackColor = Color.Transparent
    End Sub
    Private Sub CmdSave_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Leave
        CmdSave.BackColor = Color.Transparent
    End Sub
    ''' <summary>
    ''' Delete removes the first selected row and renumbers what remains.
    ''' </summary>
    Private Sub ChildBirth_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChildBirth.KeyDown
        Dim i As Integer = 0
        With ChildBirth
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' The serial column is rewritten from 1, so deleting row 2 of 3 turns the old row
                ' 3 into 2.
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
            End If
        End With
    End Sub
    Private Sub cbomember_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbomember.SelectedIndexChanged
    End Sub
    Private Sub CboSalutation_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalutation.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboSalutation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalutation.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtName.Focus()
        End If
    End Sub
    Private Sub TxtPhone_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPhone.TextChanged
    End Sub
    Private Sub TxtDoorNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDoorNo.TextChanged
    End Sub
    Private Sub TxtPanNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPanNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAddress1.Focus()
        End If
    End Sub
    Private Sub CboReligion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboReligion.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Enter and Escape seed the member inputs from the customer's name and move focus onward; any
    ''' other key exits at once.
    ''' </summary>
    Private Sub chkSms_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkSms.KeyDown
        Dim s102 As String = ""
        If e.KeyCode = Keys.Enter Then
            ' For these three company codes, Enter skips the supermarket jump and falls through to
            ' the member seeding below.
            If UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Or UCase(Trim(compcode)) = "SRR53" Then
            ElseIf StrProduct = "SUPERMARKET" Then
                ' For the supermarket product, Enter goes to the wholesale-rate combo and nothing
                ' is seeded.
                cbowholesalerate.Focus()
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Escape Then
        Else
            Exit Sub
        End If
        ' The first member entry defaults to the customer as "PERSON", with the customer's name
        ' and salutation.
        cbomember.Text = "PERSON"
        TxtChildName.Text = Trim(TxtName.Text)
        CboSalutationMember.Text = CboSalutation.Text
        ' When ad is 2, FillChildDet runs before focus moves; in both branches the routing is the
        ' same.
        If ad = 2 Then
            Call FillChildDet()
            ' Company SRR59 always gets the member panel, which takes precedence over the
            ' savings-proposed panel that ReturnSet would otherwise select.
            If UCase(Trim(compcode)) = "SRR59" Then
                FrameMember.Visible = True
                CboClass.Focus()
            ElseIf ReturnSet = "SAVINGSPROPOSED" Then
                FrameSavProposed.Visible = True
                CboScheme.Focus()
            Else
                cbomember.Focus()
            End If
        Else
            If UCase(Trim(compcode)) = "SRR59" Then
                FrameMember.Visible = True
                CboClass.Focus()
            ElseIf ReturnSet = "SAVINGSPROPOSED" Then
                FrameSavProposed.Visible = True
                CboScheme.Focus()
            Else
                cbomember.Focus()
            End If
        End If
    End Sub
End Class
