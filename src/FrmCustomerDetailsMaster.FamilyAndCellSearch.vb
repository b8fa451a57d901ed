' Loads and drives part of a customer-details entry form backed by SQL Server. FillChildDet fills
' the ChildBirth list view with the current customer's family members. ChkCredit's Enter key calls
' FillChildDet when the form-level value ad is 2, then sends focus onward based on the company
' code and the ReturnSet setting. Typing in TxtCellNo runs a prefix search on customer name and
' cell number into the cusflx list view, using a command and reader held on MainForm. The other
' handlers move focus on Enter, reload combo lists on F1 through conset helpers, and switch
' control colours through BackColorSk on enter and leave.
Imports System.Data.SqlClient

Partial Public Class FrmCustomerDetailsMaster

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds ChildBirth on every call, because Clear removes columns as well as items. The first
    ''' column is 1 pixel wide and holds a running row number. BLOOD GROUP is 0 wide, so its value
    ''' is filled but not visible.
    ''' </summary>
    Private Sub FillChildDet()
        Dim RS As SqlDataReader
        Dim s As String
        s = ""
        With ChildBirth
            .Clear()
            .Columns.Add("NO", 1, HorizontalAlignment.Center)
            .Columns.Add("FAMILY MEMBER", 110, HorizontalAlignment.Left)
            .Columns.Add("SALUT", 60, HorizontalAlignment.Left)
            .Columns.Add("MEMBER NAME", 205, HorizontalAlignment.Left)
            .Columns.Add("DATE OF BIRTH", 100, HorizontalAlignment.Left)
            .Columns.Add("WEDDING DATE", 110, HorizontalAlignment.Left)
            .Columns.Add("OCCUPATION", 205, HorizontalAlignment.Left)
            .Columns.Add("PROFILE", 205, HorizontalAlignment.Left)
            .Columns.Add("BLOOD GROUP", 0, HorizontalAlignment.Left)

            ' Sno is 0 for the row whose Person is PERSON and 1 for every other member, so
            ' ordering by it puts the customer ahead of the family. Rows with de = 'Y' are left
            ' out. Ecuscode is placed unquoted in the text, so it must be numeric.
            RS = conset.SKDATA("Select (case when isnull(Person,'')='PERSON' then 0 else 1 end) Sno,* from CustomerDetails where cuscode=" & Ecuscode & " and isnull(de,'')<>'Y' Order by Sno", conset.MainCon)
            While RS.Read = True
                ' The item text is the 1-based row number. Each later SubItems.Add appends the
                ' next column in order, and the number passed to Add is only starting text that
                ' the assigned Text then replaces.
                .Items.Add(.Items.Count + 1)
                s = ""
                ' s is reset before each field so a DBNull gives an empty cell rather than the
                ' previous column's value. Text fields are trimmed and shown in upper case.
                If Not RS.Item("Person") Is DBNull.Value Then s = RS.Item("Person")
                .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(s))
                s = ""
                If Not RS.Item("SalutationD") Is DBNull.Value Then s = RS.Item("SalutationD")
                .Items(.Items.Count - 1).SubItems.Add(1).Text = UCase(Trim(s))
                s = ""
                If Not RS.Item("PersonName") Is DBNull.Value Then s = RS.Item("PersonName")
                .Items(.Items.Count - 1).SubItems.Add(2).Text = UCase(Trim(s))
                s = ""
                If Not RS.Item("DateOfBirth") Is DBNull.Value Then s = RS.Item("DateOfBirth")
                If Trim(s) <> "" Then
                    ' s only tests whether a value is present; the shown date is formatted from
                    ' the column itself. For example, a birth date of 5 March 1990 shows as
                    ' 05/Mar/1990.
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = CDate(RS.Item("DateOfBirth")).ToString("dd/MMM/yyyy")
                Else
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = ""
                End If
                s = ""
                If Not RS.Item("WeddingDate") Is DBNull.Value Then s = RS.Item("WeddingDate")
                If Trim(s) <> "" Then
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = CDate(RS.Item("WeddingDate")).ToString("dd/MMM/yyyy")
                Else
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                End If
                s = ""
                If Not RS.Item("Occupation") Is DBNull.Value Then s = RS.Item("Occupation")
                .Items(.Items.Count - 1).SubItems.Add(5).Text = UCase(Trim(s))
                s = ""
                If Not RS.Item("Profile") Is DBNull.Value Then s = RS.Item("Profile")
                .Items(.Items.Count - 1).SubItems.Add(6).Text = UCase(Trim(s))
                s = ""
                If Not RS.Item("BloodGroup") Is DBNull.Value Then s = RS.Item("BloodGroup")
                .Items(.Items.Count - 1).SubItems.Add(7).Text = UCase(Trim(s))
                s = ""
            End While : RS.Close()
        End With
    End Sub
    Private Sub CboArea_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboArea.SelectedIndexChanged

    End Sub


    Private Sub chkSms_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSms.CheckedChanged

    End Sub

    ''' <summary>
    ''' Acts only on Enter. Copies the customer's name into TxtChildName and sets the member type to
    ''' PERSON, so family entry starts with the customer. When ad is 2 the member list is reloaded.
    ''' Focus then goes to the member frame for company code SRR59, to the savings-proposed frame
    ''' when ReturnSet is SAVINGSPROPOSED, and otherwise to cbomember. Any other ad value goes
    ''' straight to the child's date of birth.
    ''' </summary>
    Private Sub ChkCredit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkCredit.KeyDown
        Dim RS As SqlDataReader
        Dim s As String
        s = ""

        If e.KeyCode <> Keys.Enter Then Exit Sub
        cbomember.Text = "PERSON"
        TxtChildName.Text = Trim(TxtName.Text)
        If ad = 2 Then
            FillChildDet()
            If UCase(Trim(conset.compcode)) = "SRR59" Then
                FrameMember.Visible = True
                CboClass.Focus()
            Else
                If conset.ReturnSet = "SAVINGSPROPOSED" Then
                    FrameSavProposed.Visible = True
                    CboScheme.Focus()
                Else
                    cbomember.Focus()
                End If
            End If
        Else
            DtpChildDob.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to ChkCredit, whose own Enter handler continues the chain.
    ''' </summary>
    Private Sub cbowholesalerate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbowholesalerate.KeyDown
        If e.KeyCode = Keys.Enter Then ChkCredit.Focus()
    End Sub

    Private Sub cusflx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cusflx.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Fires on each tick. Once MainForm's from-date is later than its to-date, the timer is
    ''' stopped before the modal message so the message does not repeat. End then ends the whole
    ''' application at once.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Enter moves to CboReligion. F1 refills the list with non-deleted customers whose Category is
    ''' AGENT. The helper returns the combo, which is assigned back to the same field.
    ''' </summary>
    Private Sub cboAgent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboAgent.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboReligion.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            cboAgent = conset.FillComboBox1(cboAgent, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Category='AGENT' order by Name", conset.MainCon, "", 1)
        End If
    End Sub
    Private Sub cboAgent_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAgent.SelectedIndexChanged

    End Sub

    Private Sub cbowholesalerate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbowholesalerate.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Runs on every keystroke unless ad is 7. cusflx is made visible and repositioned each time,
    ''' but it is rebuilt only when the trimmed text is longer than 4 characters. With shorter input
    ''' the earlier results stay on screen. For example, typing 98765 searches with the pattern
    ''' 98765%.
    ''' </summary>
    Private Sub TxtCellNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCellNo.TextChanged
        If ad <> 7 Then
            With cusflx
                .Visible = True
                .Left = 35
                .Top = 105
                .Width = 900
                .Height = 460

                If Len(Trim(TxtCellNo.Text)) > 4 Then
                    .Clear()
                    .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                    .Columns.Add("     Customer Name", 150, HorizontalAlignment.Left)
                    .Columns.Add("Mobile/Phone", 150, HorizontalAlignment.Left)
                    .Columns.Add("     Address", 145, HorizontalAlignment.Left)
                    .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                    .Columns.Add("     City", 145, HorizontalAlignment.Left)
                    .Columns.Add("Cuscode", 65, HorizontalAlignment.Left)
                    ' When ChkDelete is checked, customers flagged de = 'Y' are included too;
                    ' otherwise they are filtered out.
                    If ChkDelete.Checked = True Then
                        MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where (cusname like @Find or cell like @Find) order by cusname", conset.MainCon)
                    Else
                        MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where isnull(de,'')<>'Y' and (cusname like @Find or cell like @Find) order by cusname", conset.MainCon)
                    End If
                    ' The trailing % makes it a starts-with match. One parameter serves both the
                    ' name test and the cell test, so a typed value can match either.
                    MainForm.StrSql.Parameters.AddWithValue("@Find", Trim(TxtCellNo.Text) & "%")
                    ' The shared conset.MainCon is closed if it is in any state but Closed and
                    ' then reopened, so the command always starts from an open connection.
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' r tracks the index of the row just added. It equals the Items index because
                    ' the list was cleared above. Each row's item text is Rno.
                    r = 0
                    Do While MainForm.RSS.Read = True
                        ' Appending "" turns DBNull into an empty string, so the IIf test treats
                        ' null and empty the same way.
                        .Items.Add(IIf((MainForm.RSS.Item("Rno") & "") = "", "", MainForm.RSS.Item("Rno")))
                        .Items(r).SubItems.Add(0).Text = IIf((MainForm.RSS.Item("CusName") & "") = "", "", MainForm.RSS.Item("CusName"))
                        ' Joins cell and phone into one column. Cell 9876543210 with phone 2345678
                        ' gives "9876543210, 2345678". An empty cell with that phone gives ",
                        ' 2345678".
                        .Items(r).SubItems.Add(1).Text = IIf((MainForm.RSS.Item("Cell") & "") = "", "", MainForm.RSS.Item("Cell") & "") & IIf((MainForm.RSS.Item("Phone") & "") = "", "", ", " & MainForm.RSS.Item("Phone"))
                        ' Door number and address line are joined with a comma, so 12 and Main
                        ' Road give "12, Main Road".
                        .Items(r).SubItems.Add(2).Text = IIf((MainForm.RSS.Item("DoorNo") & "") = "", "", MainForm.RSS.Item("DoorNo") & ", ") & IIf((MainForm.RSS.Item("Add1") & "") = "", "", MainForm.RSS.Item("Add1"))
                        .Items(r).SubItems.Add(3).Text = IIf((MainForm.RSS.Item("Area") & "") = "", "", MainForm.RSS.Item("Area"))
                        .Items(r).SubItems.Add(4).Text = IIf((MainForm.RSS.Item("City") & "") = "", "", MainForm.RSS.Item("City"))
                        .Items(r).SubItems.Add(5).Text = IIf((MainForm.RSS.Item("CusCode") & "") = "", "", MainForm.RSS.Item("CusCode"))
                        r = r + 1
                    Loop
                    MainForm.RSS.Close()
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Every Enter/Leave pair in this class calls BackColorSk with 1 when the control gains focus
    ''' and 0 when it loses it.
    ''' </summary>
    Private Sub CboAreaMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAreaMaster.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to CboCategory. F1 loads areas whose active flag is not 'N', as name with code.
    ''' </summary>
    Private Sub CboAreaMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAreaMaster.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCategory.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboAreaMaster = conset.FillComboBox1(CboAreaMaster, "Select AreaName Name,AreaCode code from AreaMaster where isnull(active,'')<>'N'", conset.MainCon, "", 0)
        End If
    End Sub

    Private Sub CboAreaMaster_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAreaMaster.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboState_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboState.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to TxtPincode. F1 fills distinct states from active Params rows through
    ''' FillComboBoxNormal, which takes a single-column query.
    ''' </summary>
    Private Sub CboState_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboState.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPincode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboState = conset.FillComboBoxNormal(CboState, "Select Distinct State From Params where isnull(Active,'')<>'N' Order by State", conset.MainCon, "")
        End If

    End Sub

    Private Sub CboState_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboState.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub ChildBirth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChildBirth.SelectedIndexChanged

    End Sub
    Private Sub TxtSo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSo.TextChanged

    End Sub
    Private Sub ChkCredit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCredit.CheckedChanged

    End Sub
    Private Sub TxtEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmail.TextChanged

    End Sub

    Private Sub CboAreaMaster_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAreaMaster.SelectedIndexChanged

    End Sub

    Private Sub CboSalutation_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalutation.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSalutation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalutation.SelectedIndexChanged

    End Sub

    Private Sub CboDistrict_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDistrict.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDistrict_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDistrict.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPincode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Combines districts from active Params rows with districts already saved on
            ' non-deleted customers. UNION removes duplicates, and ORDER BY sorts the combined
            ' result.
            CboDistrict = conset.FillComboBoxNormal(CboDistrict, "Select Distinct District From Params where isnull(Active,'')<>'N' union select distinct district from customer where isnull(de,'')<>'Y' Order by District", conset.MainCon, "")
        End If
    End Sub

    Private Sub CboDistrict_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDistrict.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCity.SelectedIndexChanged

    End Sub

    Private Sub CboDistrict_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDistrict.SelectedIndexChanged

    End Sub

    Private Sub CboTaluca_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaluca.Enter

        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to CboDistrict. F1 offers only taluca values already stored on non-deleted
    ''' customers.
    ''' </summary>
    Private Sub CboTaluca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaluca.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboDistrict.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboTaluca = conset.FillComboBoxNormal(CboTaluca, "Select Distinct Taluca From Customer where isnull(De,'')<>'Y' Order by Taluca", conset.MainCon, "")
        End If
    End Sub

    Private Sub CboTaluca_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaluca.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboScheme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' On Enter the amount is cleared, and the scheme code is read as the number after the first
    ''' backtick in the combo text. For example, "GOLD PLAN`12" has the backtick at position 10, so
    ''' Mid from 11 gives 12. Without a backtick InStr returns 0, Mid takes the whole text, and Val
    ''' of text that starts with letters is 0. In that case the lookup is skipped and focus moves
    ''' on.
    ''' </summary>
    Private Sub CboScheme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboScheme.KeyDown
        Dim RS As SqlDataReader
        Dim s As String
        s = ""

        If e.KeyCode = Keys.Enter Then
            TxtAmount.Text = ""
            If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) > 0 Then
                RS = conset.SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), conset.MainCon)
                ' A matching scheme lets entry continue to the amount. An unknown code shows a
                ' message and leaves focus on the combo.
                If RS.Read = True Then

                    TxtAmount.Focus()
                Else
                    MsgBox("Invalid Scheme", MsgBoxStyle.OkOnly)
                End If
            Else

                TxtAmount.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' For the listed company codes, schemes are ordered by code descending; all others are
            ' ordered by name. Both lists exclude inactive schemes and schemes whose NewSavAllow
            ' is 'N', and pass NONE as the extra FillComboBox argument.
            If UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Then
                CboScheme = conset.FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'  and isnull(NewSavAllow,'')<>'N' Order By SchemeCode desc", conset.MainCon, "NONE")
            Else
                CboScheme = conset.FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'  and isnull(NewSavAllow,'')<>'N' order by SchemeName", conset.MainCon, "NONE")
            End If
            ' Selects the first entry, so pressing Enter right after F1 uses it.
            If CboScheme.Items.Count >= 1 Then CboScheme.Text = CboScheme.Items(0)
        End If

    End Sub

    Private Sub CboScheme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboScheme_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.SelectedIndexChanged

    End Sub

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to the due date.
    ''' </summary>
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpDueDate.Focus()
        End If
    End Sub

    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged
    End Sub

    Private Sub DtpDueDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDueDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Passing the value through a date-only format string removes the time of day before
            ' the comparison. A due date earlier than MainForm's server date is rejected and focus
            ' stays; otherwise entry moves to TxtRemarks.
            DtpDueDate.Value = Format(DtpDueDate.Value, "dd/MMM/yyyy")
            If DtpDueDate.Value < MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Previous Date ")
                DtpDueDate.Focus()
            Else
                TxtRemarks.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Highlights the remarks box when it gains focus, using the same BackColorSk pairing as the
    ''' other inputs.
    ''' </summary>
    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
