' Runs keyboard-driven entry of a customer's or family member's details, where Enter moves focus
' through a fixed chain of fields and each control is tinted while it has focus. Member type leads
' to the member name, then the date of birth, then the wedding date. Enter on the wedding date
' calls FILLDET. Blood group leads to occupation, which goes on to the wedding date step, and
' religion leads to the SMS checkbox. F1 on the member, blood group, religion and occupation
' combos calls their helper with 1. Escape on the member or date-of-birth field enables and
' focuses Save, whose click checks the name and, for one ReturnSet value, the due date before
' calling Save.
Imports System.Data.OleDb
Imports System.Math
Imports System.Globalization.CultureInfo
Partial Public Class frmCustomerDob
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Also called directly from the occupation handler with that handler's Enter key args, so the
    ''' logic runs even while this box is disabled.
    ''' </summary>
    Private Sub DtpWeddingDate_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpWeddingDate.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' A blank member or PERSON is the customer: the member becomes PERSON and the name
            ' the salutation and customer name. Another member (SPOUSE, SON) keeps what was typed.
            If Trim(cbomember.Text) = "" Or UCase(Trim(cbomember.Text)) = "PERSON" Then
                cbomember.Text = "PERSON"
                TxtChildName.Text = Trim(CboSalutation.Text) & "." & Trim(TxtName.Text)
            End If
            ' A box that trims to just the mask separators "-  -" is treated as empty, so no date
            ' check is made and FILLDET still runs.
            If Trim(DtpWeddingDate.Text) <> "-  -" Then
                ' A date SKDate rejects keeps the caret at the start of this box and stops before
                ' FILLDET.
                If Not SKDate(DtpWeddingDate.Text) Then
                    MsgBox("Invalid Date")
                    DtpWeddingDate.SelectionStart = 0
                    DtpWeddingDate.Focus()
                    Exit Sub
                End If
                FILLDET()
            Else
                FILLDET()
            End If

        End If
    End Sub


    Private Sub DtpChildDob_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpChildDob.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub DtpChildDob_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpChildDob.GotFocus
        ' Putting the caret at position 0 lets typing fill the mask from its first slot.
        DtpChildDob.SelectionStart = 0
    End Sub

    Private Sub DtpChildDob_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChildDob.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' The same empty-mask rule as the wedding date applies: a blank date is allowed and
            ' focus moves on.
            If Trim(DtpChildDob.Text) <> "-  -" Then
                If Not SKDate(DtpChildDob.Text) Then
                    MsgBox("Invalid Date")
                    DtpChildDob.SelectionStart = 0
                    DtpChildDob.Focus()
                    Exit Sub
                End If
                DtpWeddingDate.Focus()

            Else
                DtpWeddingDate.Focus()
            End If

        ElseIf e.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape skips the remaining fields; Save is enabled only here and in the member
            ' handler.
            CmdSave.Enabled = True
            CmdSave.Focus()
        End If
    End Sub

    Private Sub CboBloodGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBloodGroup.Enter
        BackColorSk(sender, 1)
        ' Sending F4 drops the combo's list open as soon as it gains focus.
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboBloodGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBloodGroup.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            bloodgroup(1)
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            CboOccupation.Focus()
        End If
    End Sub
    Private Sub CboReligion_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboReligion.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboReligion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboReligion.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            religion(1)
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            chkSms.Focus()
        End If
    End Sub


    Private Sub cbomember_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbomember.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{f4}")
    End Sub

    Private Sub cbomember_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbomember.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            CmdSave.Enabled = True
            CmdSave.Focus()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F1 Then
            Member(1)
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' A blank member ignores Enter and focus stays put, so a member type is needed to move
            ' on.
            If Trim(cbomember.Text) <> "" Then
                ' A SPOUSE gets no wedding date, so the box is disabled; any other member
                ' re-enables it. The comparison ignores case and surrounding spaces.
                If UCase(Trim(cbomember.Text)) = "SPOUSE" Then
                    DtpWeddingDate.Enabled = False
                Else
                    DtpWeddingDate.Enabled = True
                End If
                TxtChildName.Focus()
            End If

        End If
    End Sub

    Private Sub TxtChildName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChildName.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' An empty name blocks moving to the date of birth. For the customer, the wedding-date
            ' handler builds it as salutation, dot and name, so "MR" and " Raj " give "MR.Raj".
            If Trim(TxtChildName.Text) <> "" Then
                DtpChildDob.Focus()
            Else
                MsgBox("Please Fill Children Name")
            End If
        End If
    End Sub
    Private Sub TxtEmail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmail.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAdharNo.focus()
        End If
    End Sub
    Private Sub Txtemail_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEmail.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub Txtemail_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEmail.Enter
        BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtchildName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtChildName.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtchildName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtChildName.Enter
        BackColorSk(eventSender, 1)
    End Sub


    Private Sub CboOccupation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOccupation.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            occupation(1)
        End If

        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' For a SPOUSE the disabled wedding date cannot take focus, so its Enter logic is run
            ' here directly, skipping straight to FILLDET.
            If UCase(Trim(cbomember.Text)) = "SPOUSE" Then
                DtpWeddingDate.Enabled = False
                DtpWeddingDate_Keydown(DtpWeddingDate, e)
            Else
                DtpWeddingDate.Enabled = True
                DtpWeddingDate.Focus()
            End If
        End If

    End Sub
    Private Sub CboOccupation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOccupation.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub CboOccupation_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOccupation.Enter
        BackColorSk(eventSender, 1)
        SendKeys.Send("{f4}")
    End Sub
    ''' <summary>
    ''' Str is Object, so backcolor is set late-bound and works on any control passed in. Pattern 1
    ''' gives the light orange focus tint (255, 224, 192); every other value restores the form's own
    ''' background.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.FromArgb(CType(255, Byte), CType(224, Byte), CType(192, Byte))
        Else
            Str.backcolor = MyBase.BackColor
        End If
    End Sub


    Private Sub CboReligion_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboReligion.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub Cbomember_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbomember.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBloodGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBloodGroup.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpChildDob_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpChildDob.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpWeddingDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpWeddingDate.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' The name is the only field required for every save.
        If Trim(TxtName.Text) = "" Then
            MsgBox("Please Fill Name")
            Exit Sub
        End If
        ' The due date is checked only when ReturnSet is "SAVINGSPROPOSED".
        If ReturnSet = "SAVINGSPROPOSED" Then
            ' The date is round-tripped through a day, month-name, year string so that only the
            ' calendar day is kept before comparing.
            DtpDueDate.Value = Format(DtpDueDate.Value, "dd/MMM/yyyy")
            ' The comparison is strict, so a due date equal to the server date is accepted while
            ' any earlier day is refused.
            If DtpDueDate.Value < MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Previous Date ")
                DtpDueDate.Focus()
                Exit Sub
            End If
        End If
        Save()
    End Sub
End Class
