' Runs a customer detail form with two jobs: loading an existing customer into the edit fields,
' and building a list of family members with their dates. FILLDET checks the member entry fields
' and appends one row to the ChildBirth list. ChildBirth_KeyDown removes a row and renumbers what
' is left. Pressing Enter in the cusflx pick list queries the customer by code through MainForm's
' shared command, reader and MainCon connection, fills the fields, stores Ecuscode and EdiBranch,
' and then runs the edit handler. The button Enter/Leave handlers only switch each button between
' a gold highlight and a transparent background.
Imports System.Data.SqlClient
Partial Public Class frmCustomerDob
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Branch of the customer loaded from the pick list. It comes from Val of the Branch column, so
    ''' a blank or null value gives 0.
    ''' </summary>
    Dim EdiBranch As Double
    ''' <summary>
    ''' Adds one family-member row to ChildBirth. The columns are the row number, name, birth date,
    ''' member, blood group, occupation and wedding date. Each check exits before anything is added.
    ''' On success the save button is enabled and focused.
    ''' </summary>
    Private Sub FILLDET()
        If Trim(cbomember.Text) = "" Then MsgBox("Please fill Member") : cbomember.Focus() : Exit Sub
        If Trim(TxtChildName.Text) = "" Then MsgBox("Please fill Member Name") : TxtChildName.Focus() : Exit Sub
        ' A date box counts as empty when its trimmed text is "-  -". At least one of the two
        ' dates must be filled.
        If Trim(DtpChildDob.Text) = "-  -" And Trim(DtpWeddingDate.Text) = "-  -" Then MsgBox("Please fill Further Details") : DtpChildDob.Focus() : Exit Sub
        With ChildBirth
            ' The row number is the count before adding plus one, so rows stay numbered 1..n, like
            ' the renumbering in ChildBirth_KeyDown.
            .Items.Add(.Items.Count + 1)
            ' SubItems.Add puts in a new cell whose text is then replaced. Cells are positional,
            ' so each Add has to run in column order.
            .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(TxtChildName.Text))
            If Trim(DtpChildDob.Text) <> "-  -" Then
                ' chkdate is read only after SKDate accepts the text; a rejected date leaves the
                ' cell blank, so the later columns keep their places.
                If SKDate(DtpChildDob.Text) Then
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = chkdate.ToString("dd/MMM/yyyy")
                Else
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
                End If
            Else
                .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
            End If
            ' The chosen member value is upper-cased like the other text cells.
            .Items(.Items.Count - 1).SubItems.Add(2).Text = UCase(Trim(cbomember.Text))

            .Items(.Items.Count - 1).SubItems.Add(3).Text = UCase(Trim(CboBloodGroup.Text))
            .Items(.Items.Count - 1).SubItems.Add(4).Text = UCase(Trim(CboOccupation.Text))
            ' When the wedding text is filled, the cell is written only if SKDate accepts the
            ' text.
            If Trim(DtpWeddingDate.Text) <> "-  -" Then
                If SKDate(DtpWeddingDate.Text) Then
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = chkdate.ToString("dd/MMM/yyyy")
                End If
            Else
                .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
            End If
        End With
        CmdSave.Enabled = True
        CmdSave.Focus()
    End Sub

    ''' <summary>
    ''' Enter loads the selected customer into the form. Escape hides the list and returns focus to
    ''' the name box.
    ''' </summary>
    Private Sub cusflx_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        If e.KeyCode = Keys.Enter Then
            ad = 7
            With cusflx
                ' A row is loaded only when one is selected, its name column is non-blank and
                ' column 6 holds a positive customer code.
                If .SelectedItems.Count > 0 AndAlso (Trim(.SelectedItems(0).SubItems(1).Text) <> "" And Val(.SelectedItems(0).SubItems(6).Text) > 0) Then
                    ' The shared reader must be closed before it is reassigned, because a
                    ' connection can have only one open reader.
                    If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                    ' The subqueries return the area name, the agent's name, and the first
                    ' non-deleted 'PERSON' birth date and wedding date alongside every customer
                    ' column. The reader exposes them as AreaName, AgentName, DOB and WeddingDate.
                    MainForm.StrSql = New SqlCommand("select (Select Top 1 AreaName from AreaMaster where AreaCode=b.AreaCode) AreaName,(Select Top 1 CusName from Customer where CusCode=b.AgentCode) AgentName,(Select Top 1 DateOfBirth from CustomerDetails where CusCode=B.CusCode and isnull(de,'')<>'Y' and isnull(Person,'')='PERSON') DOB,(Select Top 1 WeddingDate from CustomerDetails where CusCode=B.CusCode and isnull(de,'')<>'Y' and isnull(Person,'')='PERSON') WeddingDate,* from customer B where cuscode=" & Val(.SelectedItems(0).SubItems(6).Text), MainCon)
                    ' The connection is closed first, because opening a connection that is already
                    ' open throws.
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' Only the first matching row is used. With no match, no field changes.
                    If MainForm.RSS.Read() Then
                        ' Appending "" to a field turns a database null into an empty string, so a
                        ' null column never reaches a Text property.
                        TxtName.Text = MainForm.RSS.Item("cusname") & ""
                        CboSalutation.Text = MainForm.RSS.Item("Salutation") & ""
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
                        TxtEmail.Text = MainForm.RSS.Item("email") & ""
                        TxtAdharNo.Text = MainForm.RSS.Item("AadharNo") & ""
                        TxtGSTNo.Text = MainForm.RSS.Item("GSTNos") & ""
                        CboCategory.Text = MainForm.RSS.Item("category") & ""
                        ' The agent and area boxes hold "name`code": the display name, a backtick,
                        ' then the numeric code.
                        cboAgent.Text = MainForm.RSS.Item("AgentName") & "" & "`" & MainForm.RSS.Item("AgentCode") & ""
                        CboAreaMaster.Text = MainForm.RSS.Item("AreaName") & "" & "`" & MainForm.RSS.Item("AreaCode") & ""
                        EdiBranch = Val(MainForm.RSS.Item("Branch") & "")
                        CboReligion.Text = MainForm.RSS.Item("Religion") & ""
                        ' LSet pads the numeric rate to 100 characters before the backtick and the
                        ' rate again. For example, 12.5 becomes "12.5" plus 96 spaces, then
                        ' "`12.5".
                        cbowholesalerate.Text = LSet(Val(MainForm.RSS.Item("WholeSaleRate") & ""), 100) & "`" & Val(MainForm.RSS.Item("WholeSaleRate") & "")
                        CboClass.Text = MainForm.RSS.Item("MemberClass") & ""
                        CboOrganisation.Text = MainForm.RSS.Item("MemberOrganisation") & ""
                        TxtMemberNo.Text = MainForm.RSS.Item("MemberNo") & ""
                        TxtEmployeeNo.Text = MainForm.RSS.Item("MemberEmployeeNo") & ""
                        TxtDepositAmt.Text = MainForm.RSS.Item("MemberDepositAmt") & ""
                        ' A missing date sets the masked box back to its blank pattern, so an
                        ' earlier customer's date does not remain.
                        If Trim(MainForm.RSS.Item("DOB") & "") <> "" Then
                            DtpChildDob.Text = Format(MainForm.RSS.Item("Dob"), "dd/MM/yyyy")
                        Else
                            DtpChildDob.Text = "__-__-____"
                        End If
                        If Trim(MainForm.RSS.Item("WeddingDate") & "") <> "" Then
                            DtpWeddingDate.Text = Format(MainForm.RSS.Item("WeddingDate"), "dd/MM/yyyy")
                        Else
                            DtpWeddingDate.Text = "__-__-____"
                        End If
                        ' The join date takes UpDated first, and MemberJDate overwrites it when
                        ' present. When both are blank, the box keeps its previous text.
                        If Trim(MainForm.RSS.Item("UpDated") & "") <> "" Then
                            DtpJDate.Text = Format(MainForm.RSS.Item("UpDated"), "dd/MMM/yyyy")
                        End If
                        If Trim(MainForm.RSS.Item("MemberJDate") & "") <> "" Then
                            DtpJDate.Text = Format(MainForm.RSS.Item("MemberJDate"), "dd/MMM/yyyy")
                        End If
                        ' SMS starts checked and is cleared only by an explicit 'N'. Credit starts
                        ' unchecked and is set only by 'Y'. Bad debts also needs 'Y'.
                        chkSms.Checked = True
                        ChkCredit.Checked = False
                        If UCase(Trim(MainForm.RSS.Item("CreditAllow") & "")) = "Y" Then
                            ChkCredit.Checked = True
                        End If
                        If UCase(Trim(MainForm.RSS.Item("sms") & "")) = "N" Then
                            chkSms.Checked = False
                        End If
                        chkBadDebts.Checked = False
                        Dim DebtsChk As String
                        DebtsChk = MainForm.RSS.Item("baddebts") & ""
                        If UCase(Trim(DebtsChk)) = "Y" Then
                            chkBadDebts.Checked = True
                        End If
                        ' Ecuscode keeps the loaded customer's code, read from the cuscode column
                        ' without a null guard.
                        Ecuscode = MainForm.RSS.Item("cuscode")
                        TxtCustID.Text = MainForm.RSS.Item("Oper_ShName") & ""
                        ' The pick list is hidden once the customer is loaded, and Edit and Delete
                        ' become available.
                        .Visible = False
                        CmdEdit.Enabled = True
                        CmdDelete.Enabled = True
                        CmdEdit.Focus()
                        ' Runs the edit button's click handler directly, as if the button had been
                        ' pressed.
                        CmdEdit_Click(CmdEdit, SKClick)
                    End If
                End If
            End With
        Else
            If e.KeyCode = Keys.Escape Then
                cusflx.Visible = False
                TxtName.Focus()
            End If
        End If
    End Sub

    Private Sub CmdAdd_Enter(sender As Object, e As System.EventArgs) Handles CmdAdd.Enter
        CmdAdd.BackColor = Color.Gold
    End Sub

    Private Sub CmdDelete_Enter(sender As Object, e As System.EventArgs) Handles CmdDelete.Enter
        CmdDelete.BackColor = Color.Gold
    End Sub

    Private Sub CmdEdit_Enter(sender As Object, e As System.EventArgs) Handles CmdEdit.Enter
        CmdEdit.BackColor = Color.Gold
    End Sub

    Private Sub CmdExit_Enter(sender As Object, e As System.EventArgs) Handles CmdExit.Enter
        CmdExit.BackColor = Color.Gold
    End Sub

    Private Sub CmdSave_Enter(sender As Object, e As System.EventArgs) Handles CmdSave.Enter
        CmdSave.BackColor = Color.Gold

        ' Entering Save also hides three panels along with the highlight change.
        FrameSavProposed.Visible = False
        FrameMember.Visible = False
        GBPersonal.Visible = False
    End Sub

    Private Sub CmdView_Enter(sender As Object, e As System.EventArgs) Handles CmdView.Enter
        CmdView.BackColor = Color.Gold
    End Sub

    Private Sub CmdView_Leave(sender As Object, e As System.EventArgs) Handles CmdView.Leave
        CmdView.BackColor = Color.Transparent
    End Sub

    Private Sub CmdAdd_Leave(sender As Object, e As System.EventArgs) Handles CmdAdd.Leave
        CmdAdd.BackColor = Color.Transparent
    End Sub

    Private Sub CmdDelete_Leave(sender As Object, e As System.EventArgs) Handles CmdDelete.Leave
        CmdDelete.BackColor = Color.Transparent
    End Sub

    Private Sub CmdEdit_Leave(sender As Object, e As System.EventArgs) Handles CmdEdit.Leave
        CmdEdit.BackColor = Color.Transparent
    End Sub

    Private Sub CmdExit_Leave(sender As Object, e As System.EventArgs) Handles CmdExit.Leave
        CmdExit.BackColor = Color.Transparent
    End Sub

    Private Sub CmdSave_Leave(sender As Object, e As System.EventArgs) Handles CmdSave.Leave
        CmdSave.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Delete removes the selected row and rewrites the first column of each remaining row. For
    ''' example, deleting row 2 of rows 1, 2, 3 leaves rows numbered 1, 2.
    ''' </summary>
    Private Sub ChildBirth_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChildBirth.KeyDown
        Dim i As Integer
        i = 0
        With ChildBirth
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' The loop is 1-based over a 0-based collection, so item i-1 gets the number i.
                ' With no rows left, the loop does not run.
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next i
            End If
        End With
    End Sub

    Private Sub cbomember_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbomember.SelectedIndexChanged

    End Sub

    Private Sub CboSalutation_Enter(sender As Object, e As System.EventArgs) Handles CboSalutation.Enter
        ' Focus entering the salutation box is handed to BackColorSk with 1.
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus from salutation to the name box.
    ''' </summary>
    Private Sub CboSalutation_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboSalutation.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtName.Focus()
        End If
    End Sub

    Private Sub TxtPhone_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtPhone.TextChanged

    End Sub

    Private Sub TxtDoorNo_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtDoorNo.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves focus from the PAN box to the first address line.
    ''' </summary>
    Private Sub TxtPanNo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtPanNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAddress1.Focus()
        End If
    End Sub

    Private Sub CboReligion_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboReligion.SelectedIndexChanged

    End Sub

End Class
