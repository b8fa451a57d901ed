' Drives keyboard entry on the customer details form: Enter moves focus along a fixed chain of
' fields, F1 fills or refreshes pick lists, and other keys open lookups or jump to Save. Each
' field's Enter handler calls BackColorSk with 1 to highlight the field, and its Leave handler
' calls it with 0 to restore the form colour. Most combo boxes also send F4 on Enter so their list
' drops open. Pressing Enter in CboCity checks the typed city against active Params rows and
' copies that row's District before moving on. Saving runs through CmdSave_Click, either from the
' button or from Enter in TxtCellNo for certain company codes; it validates the input, then calls
' Save.
Partial Public Class FrmCustomerDetailsMaster
    Inherits System.Windows.Forms.Form

    Private Sub CboCity_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 shifts out the key code and leaves the modifier flags: Shift
        ' alone gives 1, Ctrl gives 2, Alt gives 4, and Ctrl+Shift gives 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = Keys.F1 Then
            ' F1 replaces CboCity with whatever CityBox returns for it. The focus call and F4 then
            ' drop open the list of the combo that is now on the form.
            CboCity = CityBox(CboCity)
            CboCity.Focus()
            System.Windows.Forms.SendKeys.Send("{f4}")
        End If
        If KeyCode = Keys.Return Then
            ' A blank city skips the lookup and goes straight to CboTaluca, so District is left
            ' unchanged.
            If Trim(CboCity.Text) <> "" Then
                ' Single quotes in the typed city are doubled so the text stays a valid SQL
                ' literal. isnull treats a null Active as active, so only rows marked 'N' are
                ' excluded. Only the first matching row is read.
                With SKDATA("select * from Params where isnull(city,'')='" & Replace(Trim(CboCity.Text), "'", "''") & "'" & " and isnull(Active,'')<>'N' ", MainCon)
                    If .Read Then
                        CboDistrict.Text = Trim(.Item("District") & "")
                    Else
                        MsgBox("Please Create City in City Master")
                        ' On an unknown city, Exit Sub skips the focus move below, so the cursor
                        ' stays on CboCity until a known city is entered.
                        Exit Sub
                    End If
                End With
            End If
            CboTaluca.Focus()
        ElseIf KeyCode = Keys.F3 Then
            ' F3 sets the shared CustSearch value before reopening frmarea. Closing it first means
            ' the form is shown fresh and relabelled for city entry, even if it was already open.
            CustSearch = "CUSTOMERCITY"
            frmarea.Close()
            frmarea.Show()
            frmarea.Label1.Text = "CITY"
            frmarea.Text = "CITY MASTER"
        End If
    End Sub
    Private Sub txtPincode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPincode.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = Keys.Return Then
            ' Enter on the pincode does not move focus here. It hands off to chkSms's KeyDown
            ' handler, so chkSms's Enter logic decides what comes next.
            Call chkSms_KeyDown(chkSms, E1)
        End If
    End Sub

    Private Sub TxtcellNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCellNo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = Keys.Return Then
            ' Enter hides the cusflx grid that Down arrow gives focus to.
            cusflx.Visible = False
            ' For these three company codes, Enter saves at once, with no WhatsApp step. For any
            ' other code, the number is not checked here and focus moves to TxtWhatsappNo.
            If UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Then
                ' Len counts inner spaces after Trim, so "98765 43210" has length 11 and is
                ' rejected, while "9876543210" passes.
                If Len(Trim(TxtCellNo.Text)) = 10 Then
                    CmdSave.Enabled = True
                    ' Calling the click handler directly still runs its name and due-date checks
                    ' before Save.
                    Call CmdSave_Click(CmdSave, SKClick)
                Else
                    MsgBox("Invalid CellNo")
                    TxtCellNo.Focus()
                    Exit Sub
                End If

            Else
                TxtWhatsappNo.Focus()
            End If

        End If
        If KeyCode = Keys.Down Then
            cusflx.Focus()
        End If
    End Sub

    Private Sub TxtPhone_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPhone.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = Keys.Return Then
            TxtCellNo.Focus()

        End If
    End Sub
    Private Sub TxtSo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSo.Leave
        ' Every Leave/Enter pair below follows the same rule: 1 on entry highlights the control, 0
        ' on leave puts back the form's own colour.
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtSo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSo.Enter
        Call BackColorSk(eventSender, 1)

    End Sub

    Private Sub TxtCo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtCo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtDoorNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtDoorNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtAddress1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtPincode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtPincode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtPhone_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtPhone_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtCellNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtCellNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub CboArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub CboArea_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Enter
        Call BackColorSk(eventSender, 1)
        ' Sending F4 on entry drops open the combo's list, so the choices show as soon as the
        ' field gets focus.
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub

    Private Sub CboCity_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub CboCity_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Enter
        Call BackColorSk(eventSender, 1)
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown

        If e.KeyCode = Keys.F1 Then
            ' F1 refreshes the category choices through areacitycate with argument 1. Blood group
            ' and religion use the same pattern below.
            areacitycate.cate(1)
        End If

        If e.KeyCode = Keys.Enter Then
            cboAgent.Focus()
        End If

    End Sub


    Private Sub CboCategory_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCategory.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub CboCategory_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCategory.Enter
        Call BackColorSk(eventSender, 1)
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub
    Private Sub TxtSo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSo.KeyPress
        ' Each typed character is turned to uppercase before the TextBox receives it, so name and
        ' address fields store capitals whatever the Caps Lock state.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtName.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtCo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCo.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtDoorNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDoorNo.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtAddress1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress1.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtPincode_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPincode.KeyPress
        ' Pincode keystrokes pass through the same Chr/Asc round trip as the other fields, but
        ' without uppercasing.
        e.KeyChar = Chr(Asc(e.KeyChar))
    End Sub

    Private Sub DtpChildDob_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChildDob.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' For a spouse, the wedding-date picker was disabled in cbomember_KeyDown, so Enter
            ' skips it by running that picker's own Enter handling instead. For other members it
            ' is re-enabled and focused.
            If UCase(Trim(cbomember.Text)) = "SPOUSE" Then
                Call DtpWeddingDate_KeyDown(DtpWeddingDate, e)
            Else
                DtpWeddingDate.Enabled = True
                DtpWeddingDate.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape from the child date of birth jumps straight to Save and enables it.
            CmdSave.Enabled = True
            CmdSave.Focus()
        End If
    End Sub

    Private Sub CboBloodGroup_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBloodGroup.Enter
        Call BackColorSk(sender, 1)
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub

    Private Sub CboBloodGroup_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBloodGroup.KeyDown
        If e.KeyCode = Keys.F1 Then
            areacitycate.bloodgroup(1)
        End If
        If e.KeyCode = Keys.Enter Then
            CboOccupation.Focus()
        End If
    End Sub

    Private Sub CboReligion_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboReligion.Enter
        Call BackColorSk(sender, 1)
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub

    Private Sub CboReligion_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboReligion.KeyDown
        If e.KeyCode = Keys.F1 Then
            areacitycate.religion(1)
        End If
        If e.KeyCode = Keys.Enter Then
            chkSms.Focus()
        End If
    End Sub

    Private Sub cbomember_enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbomember.Enter
        Call BackColorSk(sender, 1)
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub

    Private Sub cbomember_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbomember.KeyDown
        If e.KeyCode = Keys.Escape Then
            ChkAlreadyMember.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the member choices from non-empty, active Member values in Params, sorted
            ' by name. The column is aliased as Name for FillComboBoxNormal.
            conset.FillComboBoxNormal(cbomember, "Select Member as Name from Params WHERE isnull(Member,'')<>'' and isnull(Active,'')<>'N'  Order By Member", conset.MainCon, "")
        ElseIf e.KeyCode = Keys.Enter Then
            ' An empty member choice ignores Enter, so focus stays on cbomember.
            If Trim(cbomember.Text) <> "" Then
                If UCase(Trim(cbomember.Text)) = "SPOUSE" Then
                    ' Choosing SPOUSE presets the salutation to Mrs and disables the wedding date.
                    ' DtpChildDob_KeyDown reads this same text to route around that picker.
                    CboSalutationMember.Text = "Mrs"
                    DtpWeddingDate.Enabled = False
                Else
                    DtpWeddingDate.Enabled = True
                End If

                CboSalutationMember.Focus()
            End If
        End If
    End Sub

    Private Sub TxtChildName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChildName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtChildName.Text) <> "" Then
                ' Both date pickers are unchecked before moving on, so they hold no chosen date
                ' unless the user ticks them.
                DtpChildDob.Checked = False
                DtpWeddingDate.Checked = False
                CboOccupation.Focus()
            Else
                MsgBox("Please Fill Children Name")
            End If
        End If
    End Sub

    Private Sub TxtEmail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmail.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAdharNo.Focus()
        End If
    End Sub

    Private Sub Txtemail_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEmail.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub Txtemail_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEmail.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtchildName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtChildName.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtchildName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtChildName.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub CboOccupation_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOccupation.KeyDown
        If e.KeyCode = Keys.F1 Then
            With CboOccupation
                ' Clearing before adding lets F1 be pressed repeatedly without duplicate entries.
                ' The leading empty item lets the user pick no occupation.
                .Items.Clear()
                .Items.Add("")
                .Items.Add("AGRICULTURE")
                .Items.Add("ARTS")
                .Items.Add("BUSINESS")
                .Items.Add("CONSTRUCTION")
                .Items.Add("DAILY WAGES")
                .Items.Add("DOCTOR")
                .Items.Add("DRIVER")
                .Items.Add("EDUCATION")
                .Items.Add("HOTEL")
                .Items.Add("MALIGAI SHOP")
                .Items.Add("MANUFACTURING")
                .Items.Add("NURSE")
                .Items.Add("POLICE")
                .Items.Add("RAILWAY")
                .Items.Add("Private EMPLOYEE")
                .Items.Add("REAL ESTATE")
                .Items.Add("SOFTWARE")
                .Items.Add("STUDENT")
                .Items.Add("TEACHER")
                .Items.Add("TOURISM")
                .Items.Add("FORMING WAGES")
                .Items.Add("ENGINEER")
            End With
        ElseIf e.KeyCode = Keys.Enter Then
            CboProfile.Focus()
        End If
    End Sub

    Private Sub CboOccupation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOccupation.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub CboOccupation_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOccupation.Enter
        Call BackColorSk(eventSender, 1)
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub
    ''' <summary>
    ''' Str is typed as Object, so backcolor is resolved at run time: any control passed in must
    ''' expose a BackColor property. Pattern 1 gives the light orange highlight, 2 gives
    ''' Transparent, and any other value, such as 0, restores the form's BackColor.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.FromArgb(255, 224, 192)
        ElseIf Pattern = 2 Then
            Str.backcolor = System.Drawing.Color.Transparent
        Else
            Str.backcolor = Me.BackColor
        End If
    End Sub

    Private Sub CboReligion_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboReligion.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub Cbomember_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbomember.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboBloodGroup_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBloodGroup.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' A blank or all-space name stops the save before any other check.
        If Trim(TxtName.Text) = "" Then
            MsgBox("Please Fill Name")
            Exit Sub
        End If
        If ReturnSet = "SAVINGSPROPOSED" Then
            ' Formatting to day/month/year text and assigning it back drops the time of day from
            ' the due date before it is compared with the server date.
            DtpDueDate.Value = Format(DtpDueDate.Value, "dd/MMM/yyyy")
            ' Only a due date earlier than the server date is refused; the same day is accepted.
            If DtpDueDate.Value < MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Previous Date ")
                DtpDueDate.Focus()
                Exit Sub
            End If
        End If

        ' Save runs only after the name and due-date checks above pass.
        Call Save()

    End Sub
End Class
