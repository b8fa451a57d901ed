' Handles keyboard navigation and lookups on the customer form. Pressing Enter moves focus along a
' fixed chain of fields, F1 reloads a combo box's choices from the database, and several combos
' call BackColorSk with 1 when entered and 0 when left. On Enter, the SMS and credit check boxes
' copy the typed name into the member-name box. When ad equals 2 they also rebuild the ChildBirth
' list from CustomerDetails rows for the current Ecuscode, then choose where focus goes next.
' Typing more than four characters into the cell-number box fills cusflx with matching customers,
' and a timer ends the program once the main form's from-date passes its to-date.
Imports System.Data.SqlClient

Partial Public Class frmCustomerDob
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reacts to Enter or Escape and returns on any other key. On Enter, unless compcode is one of
    ''' the three listed codes, a StrProduct of SUPERMARKET sends focus to cbowholesalerate and
    ''' stops, so those setups reach the member list only through ChkCredit. Escape skips that test
    ''' and goes straight to the member list.
    ''' </summary>
    Private Sub chkSms_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkSms.KeyDown
        Dim ChildRS As SqlDataReader
        Dim Mem As String = ""
        Dim chkstatteam As Boolean
        If e.KeyCode = Keys.Enter Then
            ' chkstatteam first holds whether the trimmed, upper-cased compcode matches one of the
            ' three codes (for example " srr52 " becomes "SRR52" and matches), then is reused for
            ' the product test.
            chkstatteam = UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Or UCase(Trim(compcode)) = "SRR53"
            If Not chkstatteam Then
                chkstatteam = StrProduct = "SUPERMARKET"
                If chkstatteam Then
                    cbowholesalerate.Focus()
                    Exit Sub
                End If
            End If
        ElseIf e.KeyCode <> Keys.Escape Then
            Exit Sub
        End If
        ' Hides GBPersonal, where ChkCredit_KeyDown shows it. The member type defaults to PERSON
        ' and the member name starts as the customer's own name.
        GBPersonal.Visible = False
        cbomember.Text = "PERSON"
        TxtChildName.Text = Trim(TxtName.Text)
        ' The member list is rebuilt only when ad equals 2. Otherwise the handler only chooses the
        ' next field to focus.
        If ad = 2 Then
            With ChildBirth
                ' Clear removes columns as well as items, so every column is added again each
                ' time. The 1-pixel first column holds the running row number, which is
                ' effectively hidden.
                .Clear()
                .Columns.Add("No", 1, HorizontalAlignment.Center)
                .Columns.Add("           Member's Name", 205, HorizontalAlignment.Left)
                .Columns.Add(" BirthDate", 90, HorizontalAlignment.Left)
                .Columns.Add(" Member   ", 90, HorizontalAlignment.Left)
                .Columns.Add(" BloodGroup", 90, HorizontalAlignment.Left)
                .Columns.Add(" Occupation", 90, HorizontalAlignment.Left)
                .Columns.Add("  Wed_Date", 90, HorizontalAlignment.Left)
                ' Reads non-deleted detail rows for the current customer but leaves out rows whose
                ' Person is PERSON. ChkCredit_KeyDown drops that filter, so the PERSON row shows
                ' up there.
                ChildRS = SKDATA("Select * from CustomerDetails where cuscode=" & Ecuscode & " and isnull(de,'')<>'Y' and isnull(Person,'')<>'PERSON'  ", MainCon)
                Do While ChildRS.Read
                    ' The item text is its 1-based position, so the third row read shows 3.
                    ' Subitems are then appended in column order, and the number passed to
                    ' SubItems.Add is only initial text that is overwritten at once.
                    .Items.Add(.Items.Count + 1)
                    Mem = ""
                    If Not IsDBNull(ChildRS("PersonName")) Then Mem = ChildRS("PersonName")
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(Mem))
                    Mem = ""
                    ' A null date leaves Mem empty and the cell blank. Otherwise CDate converts
                    ' the value and it is shown as day/abbreviated month/year, for example
                    ' 05/Mar/1990 under an English culture.
                    If Not IsDBNull(ChildRS("DateOfBirth")) Then Mem = ChildRS("DateOfBirth")
                    If Trim(Mem) <> "" Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = CDate(ChildRS("DateOfBirth")).ToString("dd/MMM/yyyy")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
                    End If
                    Mem = ""
                    If Not IsDBNull(ChildRS("Person")) Then Mem = ChildRS("Person")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = UCase(Trim(Mem))
                    Mem = ""
                    If Not IsDBNull(ChildRS("BloodGroup")) Then Mem = ChildRS("BloodGroup")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = UCase(Trim(Mem))
                    Mem = ""
                    If Not IsDBNull(ChildRS("Occupation")) Then Mem = ChildRS("Occupation")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = UCase(Trim(Mem))
                    Mem = ""
                    ' Wedding dates get the same null-to-blank and dd/MMM/yyyy treatment as birth
                    ' dates.
                    If Not IsDBNull(ChildRS("WeddingDate")) Then Mem = ChildRS("WeddingDate")
                    If Trim(Mem) <> "" Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = CDate(ChildRS("WeddingDate")).ToString("dd/MMM/yyyy")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                    End If
                Loop
                ' Closing the reader frees MainCon, because an open reader blocks other commands
                ' on the same connection.
                ChildRS.Close()
            End With
            ' The order of checks matters: compcode SRR59 opens FrameMember first, then a
            ' ReturnSet of SAVINGSPROPOSED opens FrameSavProposed, and otherwise focus goes to
            ' cbomember.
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
            ' Without the rebuild the same SRR59 and SAVINGSPROPOSED checks apply, but the
            ' fallback is the birth-date picker instead of cbomember.
            If UCase(Trim(compcode)) = "SRR59" Then
                FrameMember.Visible = True
                CboClass.Focus()
            ElseIf ReturnSet = "SAVINGSPROPOSED" Then
                FrameSavProposed.Visible = True
                CboScheme.Focus()
            Else
                DtpChildDob.Focus()
            End If
        End If
    End Sub
    Private Sub CboArea_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboArea.SelectedIndexChanged
    End Sub
    Private Sub chkSms_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSms.CheckedChanged
    End Sub
    ''' <summary>
    ''' Follows chkSms_KeyDown but reacts to Enter only and has no company or product check. It
    ''' shows GBPersonal and lists every non-deleted detail row, PERSON rows included. When ad is
    ''' not 2 it always focuses DtpChildDob, with no SRR59 or SAVINGSPROPOSED check.
    ''' </summary>
    Private Sub ChkCredit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkCredit.KeyDown
        Dim ChildRS As SqlDataReader
        Dim Mem As String = ""
        If e.KeyCode <> Keys.Enter Then Exit Sub
        GBPersonal.Visible = True
        cbomember.Text = "PERSON"
        TxtChildName.Text = Trim(TxtName.Text)
        If ad = 2 Then
            With ChildBirth
                .Clear()
                .Columns.Add("No", 1, HorizontalAlignment.Center)
                .Columns.Add("           Member's Name", 205, HorizontalAlignment.Left)
                .Columns.Add(" BirthDate", 90, HorizontalAlignment.Left)
                .Columns.Add(" Member   ", 90, HorizontalAlignment.Left)
                .Columns.Add(" BloodGroup", 90, HorizontalAlignment.Left)
                .Columns.Add(" Occupation", 90, HorizontalAlignment.Left)
                .Columns.Add("  Wed_Date", 90, HorizontalAlignment.Left)
                ' There is no Person filter here, so the customer's own PERSON row is listed
                ' alongside the other members.
                ChildRS = SKDATA("Select * from CustomerDetails where cuscode=" & Ecuscode & " and isnull(de,'')<>'Y' ", MainCon)
                Do While ChildRS.Read
                    .Items.Add(.Items.Count + 1)
                    Mem = ""
                    If Not IsDBNull(ChildRS("PersonName")) Then Mem = ChildRS("PersonName")
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(Mem))
                    Mem = ""
                    If Not IsDBNull(ChildRS("DateOfBirth")) Then Mem = ChildRS("DateOfBirth")
                    If Trim(Mem) <> "" Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = CDate(ChildRS("DateOfBirth")).ToString("dd/MMM/yyyy")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
                    End If
                    Mem = ""
                    If Not IsDBNull(ChildRS("Person")) Then Mem = ChildRS("Person")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = UCase(Trim(Mem))
                    Mem = ""
                    If Not IsDBNull(ChildRS("BloodGroup")) Then Mem = ChildRS("BloodGroup")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = UCase(Trim(Mem))
                    Mem = ""
                    If Not IsDBNull(ChildRS("Occupation")) Then Mem = ChildRS("Occupation")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = UCase(Trim(Mem))
                    Mem = ""
                    If Not IsDBNull(ChildRS("WeddingDate")) Then Mem = ChildRS("WeddingDate")
                    If Trim(Mem) <> "" Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = CDate(ChildRS("WeddingDate")).ToString("dd/MMM/yyyy")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                    End If
                Loop
                ChildRS.Close()
            End With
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
            DtpChildDob.Focus()
        End If
    End Sub
    ''' <summary>
    ''' One link in the Enter chain: the wholesale rate leads to ChkCredit, whose Enter handler
    ''' fills the member list.
    ''' </summary>
    Private Sub cbowholesalerate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbowholesalerate.KeyDown
        If e.KeyCode = Keys.Enter Then ChkCredit.Focus()
    End Sub
    Private Sub cusflx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cusflx.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' On each tick the main form's two date pickers are compared. Once the from-date is later than
    ''' the to-date, the timer is disabled before the message box so it cannot fire again while the
    ''' box is open, and End then stops the whole application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Enter moves to CboReligion. F1 reloads the list with non-deleted customers whose Category is
    ''' AGENT, ordered by name, and assigns the returned combo back to cboAgent.
    ''' </summary>
    Private Sub cboAgent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboAgent.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboReligion.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            cboAgent = FillComboBox1(cboAgent, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Category='AGENT' order by Name", MainCon, "", 1)
        End If
    End Sub

    Private Sub cboAgent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAgent.SelectedIndexChanged

    End Sub

    Private Sub cbowholesalerate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbowholesalerate.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Works as an incremental customer search and does nothing when ad equals 7. Otherwise cusflx
    ''' is shown at a fixed position on every keystroke, but it is cleared and refilled only when
    ''' the trimmed text is longer than four characters. For example, 98765 runs a search, while
    ''' 9876 leaves the previous results on screen.
    ''' </summary>
    Private Sub TxtCellNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCellNo.TextChanged
        If ad = 7 Then Exit Sub
        With cusflx
            .Visible = True
            .Left = 35
            .Top = 110
            .Width = 550
            .Height = 170
            If Len(Trim(TxtCellNo.Text)) > 4 Then
                .Clear()
                .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                .Columns.Add("     Customer Name", 150, HorizontalAlignment.Left)
                .Columns.Add("Mobile/Phone", 150, HorizontalAlignment.Left)
                .Columns.Add("     Address", 145, HorizontalAlignment.Left)
                .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                .Columns.Add("     City", 145, HorizontalAlignment.Left)
                .Columns.Add("Cuscode", 65, HorizontalAlignment.Left)
                ' With ChkDelete checked, customers marked de = 'Y' are included; otherwise they
                ' are filtered out. Both queries match a name or cell that starts with the text,
                ' which is bound as @CellNo, so LIKE wildcards typed into the box still act as
                ' wildcards.
                If ChkDelete.Checked = True Then
                    MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where cusname like @CellNo + '%' or cell like @CellNo + '%' order by cusname", MainCon)
                Else
                    MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where isnull(de,'')<>'Y' and (cusname like @CellNo + '%' or cell like @CellNo + '%') order by cusname", MainCon)
                End If
                MainForm.StrSql.Parameters.AddWithValue("@CellNo", Trim(TxtCellNo.Text))
                ' A shared connection in any state other than Closed (0) is closed first, because
                ' Open throws on a connection that is already open.
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' r is set to 0 here and increased once per row, so it always equals the index of
                ' the item just added after Clear has emptied the list.
                r = 0
                Do While MainForm.RSS.Read
                    ' Appending "" turns a DBNull into an empty string before each comparison, so
                    ' a null column shows blank.
                    .Items.Add(IIf(MainForm.RSS("Rno") & "" = "", "", MainForm.RSS("Rno")))
                    .Items(r).SubItems.Add(0).Text = IIf(MainForm.RSS("CusName") & "" = "", "", MainForm.RSS("CusName"))
                    ' The contact cell joins cell and phone. For example, cell 98450 and phone
                    ' 2345 give "98450, 2345", and phone alone gives ", 2345".
                    .Items(r).SubItems.Add(1).Text = IIf(MainForm.RSS("Cell") & "" = "", "", MainForm.RSS("Cell") & "") & IIf(MainForm.RSS("Phone") & "" = "", "", ", " & MainForm.RSS("Phone"))
                    ' The address joins door number and Add1. Door 12 and Add1 Main give "12,
                    ' Main", and a door number alone keeps its trailing ", ".
                    .Items(r).SubItems.Add(2).Text = IIf(MainForm.RSS("DoorNo") & "" = "", "", MainForm.RSS("DoorNo") & ", ") & IIf(MainForm.RSS("Add1") & "" = "", "", MainForm.RSS("Add1"))
                    .Items(r).SubItems.Add(3).Text = IIf(MainForm.RSS("Area") & "" = "", "", MainForm.RSS("Area"))
                    .Items(r).SubItems.Add(4).Text = IIf(MainForm.RSS("City") & "" = "", "", MainForm.RSS("City"))
                    .Items(r).SubItems.Add(5).Text = IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode"))
                    r = r + 1
                Loop
                ' Only the reader is closed here; the connection opened above is left open.
                MainForm.RSS.Close()
            End If
        End With
    End Sub

    ''' <summary>
    ''' BackColorSk is called with 1 when a field is entered and 0 when it is left. The area, state,
    ''' district and taluca combos use the same pairing.
    ''' </summary>
    Private Sub CboAreaMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAreaMaster.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboAreaMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAreaMaster.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCategory.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads areas whose active flag is not N as name and code pairs. The last
            ' argument here is 0, where the agent list passes 1.
            CboAreaMaster = FillComboBox1(CboAreaMaster, "Select AreaName Name,AreaCode code from AreaMaster where isnull(active,'')<>'N'", MainCon, "", 0)
        End If
    End Sub
    Private Sub CboAreaMaster_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAreaMaster.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboState_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboState.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to TxtPincode. F1 loads each distinct active state from Params in
    ''' alphabetical order.
    ''' </summary>
    Private Sub CboState_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboState.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPincode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboState = FillComboBoxNormal(CboState, "Select Distinct State From Params where isnull(Active,'')<>'N' Order by State", MainCon, "")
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

    Private Sub CboAreaMaster_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboAreaMaster.SelectedIndexChanged
    End Sub
    Private Sub CboSalutation_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalutation.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSalutation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSalutation.SelectedIndexChanged

    End Sub
    Private Sub CboDistrict_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDistrict.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to CboState. F1 merges Params districts with those on non-deleted customers, and
    ''' UNION drops duplicates, so a district found in both sources appears once.
    ''' </summary>
    Private Sub CboDistrict_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDistrict.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboState.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboDistrict = FillComboBoxNormal(CboDistrict, "Select Distinct District From Params where isnull(Active,'')<>'N' union select distinct district from customer where isnull(de,'')<>'Y' Order by District", MainCon, "")
        End If
    End Sub
    Private Sub CboDistrict_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDistrict.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCity.SelectedIndexChanged

    End Sub
    Private Sub CboDistrict_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDistrict.SelectedIndexChanged

    End Sub
    Private Sub CboTaluca_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaluca.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Taluca begins the chain Taluca, District, State, Pincode. F1 offers only talucas already
    ''' stored on non-deleted customers.
    ''' </summary>
    Private Sub CboTaluca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaluca.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboDistrict.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboTaluca = FillComboBoxNormal(CboTaluca, "Select Distinct Taluca From Customer where isnull(De,'')<>'Y' Order by Taluca", MainCon, "")
        End If
    End Sub
    Private Sub CboTaluca_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaluca.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' CboScheme receives focus from the SAVINGSPROPOSED branch of the check-box handlers, and on
    ''' entry gets the same BackColorSk call with 1 as the other fields.
    ''' </summary>
    Private Sub CboScheme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
