' Handles focus, key and leave events for the form's filter lists, its three charge-kind combos
' and the list of saved entries. Enter and Leave on most controls call BackColorSk with a small
' flag. Enter keys drive a chain of focus moves: rate, stock-update box, wastage kind,
' making-charge kind and hallmark kind. For %, GM, FIX or PCS each kind combo shows one of four
' value boxes after its minimum box. Leaving a checked list with nothing ticked ticks its first
' item, and Enter on LstTagType copies the ticked choices into ListTagType. Delete on LstAdd marks
' the selected row deleted in HMMCWastageS before removing it, and a timer ends the program once
' MainForm's from-date passes its to-date.
Partial Public Class FrmHmchargesMinMax
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leaving LstProduct with nothing ticked ticks item 0, so the list is never left with an empty
    ''' selection. The form-level chk field holds the result of the scan. With no items at all the
    ''' loop is skipped, and SetItemCheckState(0, ...) raises an out-of-range error.
    ''' </summary>
    Private Sub LstProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProduct.Leave
        BackColorSk(sender, 0)

        chk = False
        For i As Integer = 0 To LstProduct.Items.Count - 1
            If LstProduct.GetItemChecked(i) = True Then
                chk = True
                Exit For
            End If
        Next
        ' The scan stops at the first ticked item. Item 0 is ticked only when the whole scan found
        ' none, so existing ticks are never changed.
        If chk = False Then LstProduct.SetItemCheckState(0, CheckState.Checked)


    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub LstTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter rebuilds the ListTagType view from the current ticks in LstTagType and then moves on
    ''' to the from-weight box. Other keys are ignored.
    ''' </summary>
    Private Sub LstTagType_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim CheckVatCode As Integer = 0, ChkBarvat As Boolean
            With ListTagType
                ' ListView.Clear removes both columns and items, so the single 500-wide column is
                ' added fresh on each Enter instead of piling up.
                .Clear()
                .Items.Clear()
                .Columns.Add("TagType", 500)
                ' Item 0 acts as the all-entry. While it is ticked the other ticks are ignored and
                ' only "ALL" is listed. While it is unticked, each other ticked item is listed and
                ' index 0 itself is skipped.
                If LstTagType.GetItemChecked(0) = "False" Then
                    For Itm As Integer = 1 To LstTagType.Items.Count - 1
                        If LstTagType.GetItemChecked(Itm) = "True" Then
                            ' Keeps the text before the first backtick of the trimmed item, so
                            ' "RING`12" gives "RING". An item with no backtick makes InStr return
                            ' 0, and then Mid gets a length of -1 and raises an error.
                            .Items.Add(Mid(Trim(LstTagType.Items(Itm)), 1, InStr(Trim(LstTagType.Items(Itm)), "`") - 1))
                        End If
                    Next Itm
                Else
                    .Items.Add("ALL")
                End If
            End With
            TxtFrWt.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same rule as LstProduct_Leave. If the user leaves with no ticks, item 0 is ticked, and that
    ''' is the entry LstTagType_KeyDown reads as ALL.
    ''' </summary>
    Private Sub LstTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.Leave
        BackColorSk(sender, 0)
        chk = False
        For i As Integer = 0 To LstTagType.Items.Count - 1
            If LstTagType.GetItemChecked(i) = True Then
                chk = True
                Exit For
            End If
        Next
        If chk = False Then LstTagType.SetItemCheckState(0, CheckState.Checked)
    End Sub

    Private Sub LstAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Delete on the saved-entries list soft-deletes one row in the database and drops it from the
    ''' view.
    ''' </summary>
    Private Sub LstAdd_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        With LstAdd
            ' Acts only when a row is selected. If several rows are selected, only the first
            ' selected row is handled.
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                Dim VatSqlStr As String
                ' Flags the row as deleted rather than removing it. The statement sets de='Y', the
                ' user code from MainForm with single quotes doubled so it fits the quoted
                ' literal, the date as dd/MMM/yyyy and the time as unpadded hour:minute:second,
                ' e.g. 9:5:7. The row key comes from subitem 20 of the selected row through Val,
                ' so a blank or non-numeric cell gives rno=0.
                VatSqlStr = "Update HMMCWastageS set de='Y',destaff='" & Replace(Trim(MainForm.lblusercode.Text), "'", "''") & "',dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where rno=" & Val(Trim(.Items(.SelectedItems(0).Index).SubItems(20).Text)) & ""

                ' The list row is removed only when SKCREATE returns True, which keeps the view
                ' and the table in step. On False the row stays and the user is asked to retry.
                If SKCREATE(VatSqlStr, MainCon) = True Then
                    .SelectedItems(0).Remove()
                    ' Reselecting the first remaining row lets repeated Delete presses work down
                    ' the list without clicking.
                    If .Items.Count > 0 Then .Items(0).Selected = True
                Else
                    MsgBox("Fail Kindly Retry")
                End If
            End If

        End With
    End Sub

    Private Sub LstAdd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Text boxes pass 0 to BackColorSk on Leave, the same flag the Lst controls use. Enter
    ''' handlers pass 1.
    ''' </summary>
    Private Sub TxtFrWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMfix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMfix.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCfix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCper.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtToWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasFix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Runs on every tick. The timer is disabled before the modal message because WinForms timers
    ''' keep ticking while a message box is open, and without that the boxes would stack. End then
    ''' stops the program at once.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False : MsgBox("License Expired") : End
        End If
    End Sub


    Private Sub CboHm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter first hides and clears all four hallmark value boxes and the minimum box. It then
    ''' shows only the box matching the trimmed, upper-cased choice, so a value left from an earlier
    ''' kind is never kept.
    ''' </summary>
    Private Sub CboHm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHm.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtHMfix.Visible = False : TxtHMgm.Visible = False : TxtHMpcs.Visible = False : TxtHMper.Visible = False
            TxtHMgm.Text = "" : TxtHMfix.Text = "" : TxtHMpcs.Text = "" : TxtHMper.Text = ""
            TxtHMPerMin.Text = ""
            If UCase(Trim(CboHm.Text)) = "%" Then
                TxtHMper.Visible = True : TxtHMper.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "GM" Then
                TxtHMgm.Visible = True : TxtHMgm.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "FIX" Then
                TxtHMfix.Visible = True : TxtHMfix.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "PCS" Then
                TxtHMpcs.Visible = True : TxtHMpcs.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "NO" Then
                ' "NO" shows no box. It passes the same Enter event to TxtHMper's KeyDown handler,
                ' even though TxtHMper stays hidden.
                TxtHMper_KeyDown(TxtHMper, e)
            Else
                ' Any other text leaves all four boxes hidden and focus on the combo. The early
                ' exit skips the minimum-box focus below.
                MsgBox("Invalid Selecion") : Exit Sub
            End If
            ' Runs after every valid branch, so focus ends on TxtHMPerMin and the per-kind Focus
            ' calls above are overridden. Pressing Enter in TxtHMPerMin then moves focus to the
            ' revealed box.
            TxtHMPerMin.Focus()
        End If
    End Sub


    Private Sub CboWas_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Same pattern for wastage: reset the four boxes and the minimum, then reveal one by kind.
    ''' </summary>
    Private Sub CboWas_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWas.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtWasFix.Visible = False : TxtWasgm.Visible = False : TxtWasPcs.Visible = False : TxtWasPer.Visible = False
            TxtWasgm.Text = "" : TxtWasFix.Text = "" : TxtWasPcs.Text = "" : TxtWasPer.Text = ""
            TxtWasPerMin.Text = ""
            If UCase(Trim(CboWas.Text)) = "%" Then
                TxtWasPer.Visible = True : TxtWasPer.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "GM" Then
                TxtWasgm.Visible = True : TxtWasgm.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "FIX" Then
                TxtWasFix.Visible = True : TxtWasFix.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "PCS" Then
                TxtWasPcs.Visible = True : TxtWasPcs.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "NO" Then
                ' "NO" sends focus toward CboMC, but the focus call after the If still runs, so
                ' focus finally rests on TxtWasPerMin.
                CboMC.Focus()
            Else
                MsgBox("Invalid Selecion") : Exit Sub
            End If
            TxtWasPerMin.Focus()
        End If
    End Sub

    Private Sub CboMC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Same pattern for making charges. Here "NO" heads to CboHm, the next combo in the wastage,
    ''' making charge, hallmark order.
    ''' </summary>
    Private Sub CboMC_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMC.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMCfix.Visible = False : TxtMCgm.Visible = False : TxtMCpcs.Visible = False : TxtMCper.Visible = False
            TxtMCgm.Text = "" : TxtMCfix.Text = "" : TxtMCpcs.Text = "" : TxtMCper.Text = ""
            TxtMcPerMin.Text = ""
            If UCase(Trim(CboMC.Text)) = "%" Then
                TxtMCper.Visible = True : TxtMCper.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "GM" Then
                TxtMCgm.Visible = True : TxtMCgm.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "FIX" Then
                TxtMCfix.Visible = True : TxtMCfix.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "PCS" Then
                TxtMCpcs.Visible = True : TxtMCpcs.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "NO" Then
                CboHm.Focus()
            Else
                MsgBox("Invalid Selecion") : Exit Sub
            End If
            TxtMcPerMin.Focus()
        End If
    End Sub

    Private Sub CboHm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboHm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboHm.SelectedIndexChanged

    End Sub

    Private Sub CboMC_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboMC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMC.SelectedIndexChanged

    End Sub


    Private Sub CboWas_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboWas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWas.SelectedIndexChanged

    End Sub


    Private Sub ListBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListSize.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub ListTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListTagType.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The List* controls pass 1 on both Enter and Leave, unlike the Lst* and Txt* controls, which
    ''' pass 0 on Leave.
    ''' </summary>
    Private Sub ListBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBranch.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListParty.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListProduct.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListSize.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListSubProduct.Leave
        BackColorSk(sender, 1)
    End Sub


    Private Sub ListTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListTagType.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasPer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWasPer.TextChanged

    End Sub

    Private Sub TxtHMfix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHMfix.TextChanged

    End Sub

    Private Sub TxtMCfix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMCfix.TextChanged

    End Sub

    Private Sub TxtWasFix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWasFix.TextChanged

    End Sub

    Private Sub TxtWasPcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWasPcs.TextChanged

    End Sub

    Private Sub LstSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstSubProduct.SelectedIndexChanged

    End Sub

    Private Sub TxtHMpcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHMpcs.TextChanged

    End Sub

    Private Sub LstProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstProduct.SelectedIndexChanged

    End Sub

    Private Sub TxtToWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToWt.TextChanged

    End Sub

    Private Sub ChkStockUpDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkStockUpDate.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter presets the wastage kind to "%" and runs CboWas_KeyDown with the same event. The
    ''' percent box is prepared and focus lands on TxtWasPerMin without a separate Enter on the
    ''' combo.
    ''' </summary>
    Private Sub ChkStockUpDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkStockUpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboWas.Focus()
            CboWas.Text = "%"
            CboWas_KeyDown(CboWas, e)
        End If
    End Sub

    Private Sub ChkStockUpDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkStockUpDate.Leave
        ' The only handler here that passes 2 to BackColorSk.
        BackColorSk(sender, 2)
    End Sub


    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter unticks the stock-update box before chaining into its KeyDown handler. One Enter on
    ''' the rate therefore runs through to the wastage minimum box, and the stock-update box must be
    ''' ticked again by hand if it is wanted.
    ''' </summary>
    Private Sub TxtRate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkStockUpDate.Focus()
            ChkStockUpDate.Checked = False
            ChkStockUpDate_KeyDown(ChkStockUpDate, e)
        End If
    End Sub

    Private Sub TxtRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub

    Private Sub TxtWasPerMin_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPerMin.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Second step of wastage entry. The kind switch runs again but TxtWasPerMin is not cleared, so
    ''' the minimum typed here is kept while the value boxes are reset and focus moves to the
    ''' revealed one.
    ''' </summary>
    Private Sub TxtWasPerMin_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPerMin.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtWasFix.Visible = False : TxtWasgm.Visible = False : TxtWasPcs.Visible = False : TxtWasPer.Visible = False
            TxtWasgm.Text = "" : TxtWasFix.Text = "" : TxtWasPcs.Text = "" : TxtWasPer.Text = ""
            If UCase(Trim(CboWas.Text)) = "%" Then
                TxtWasPer.Visible = True : TxtWasPer.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "GM" Then
                TxtWasgm.Visible = True : TxtWasgm.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "FIX" Then
                TxtWasFix.Visible = True : TxtWasFix.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "PCS" Then
                TxtWasPcs.Visible = True : TxtWasPcs.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "NO" Then
                CboMC.Focus()
            Else
                ' An unknown kind shows the message and leaves focus on the minimum box.
                MsgBox("Invalid Selecion")
            End If
        End If
    End Sub

    Private Sub TxtWasPerMin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPerMin.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Named TextBox1 but bound to TxtWasPerMin.TextChanged; the Handles clause, not the method
    ''' name, decides which event it serves.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWasPerMin.TextChanged

    End Sub

    Private Sub TxtMcPerMin_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMcPerMin.Enter
        BackColorSk(sender, 1)

    End Sub

    ''' <summary>
    ''' Same two-step pattern for making charges. The minimum in TxtMcPerMin is kept, the value
    ''' boxes are reset, and "NO" sends focus to CboHm.
    ''' </summary>
    Private Sub TxtMcPerMin_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMcPerMin.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMCfix.Visible = False : TxtMCgm.Visible = False : TxtMCpcs.Visible = False : TxtMCper.Visible = False
            TxtMCgm.Text = "" : TxtMCfix.Text = "" : TxtMCpcs.Text = "" : TxtMCper.Text = ""
            If UCase(Trim(CboMC.Text)) = "%" Then
                TxtMCper.Visible = True : TxtMCper.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "GM" Then
                TxtMCgm.Visible = True : TxtMCgm.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "FIX" Then
                TxtMCfix.Visible = True : TxtMCfix.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "PCS" Then
                TxtMCpcs.Visible = True : TxtMCpcs.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "NO" Then
                CboHm.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If
        End If
    End Sub

    Private Sub TxtMcPerMin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMcPerMin.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Bound to TxtMcPerMin.TextChanged through Handles despite its name.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMcPerMin.TextChanged

    End Sub

    Private Sub TxtMCpcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMCpcs.TextChanged

    End Sub

    Private Sub TxtHMPerMin_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMPerMin.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Second step of hallmark entry. The minimum is kept and the matching value box gets focus,
    ''' while "NO" forwards the event to TxtHMper's KeyDown handler as the combo does.
    ''' </summary>
    Private Sub TxtHMPerMin_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMPerMin.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtHMfix.Visible = False : TxtHMgm.Visible = False : TxtHMpcs.Visible = False : TxtHMper.Visible = False
            TxtHMgm.Text = "" : TxtHMfix.Text = "" : TxtHMpcs.Text = "" : TxtHMper.Text = ""
            If UCase(Trim(CboHm.Text)) = "%" Then
                TxtHMper.Visible = True : TxtHMper.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "GM" Then
                TxtHMgm.Visible = True : TxtHMgm.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "FIX" Then
                TxtHMfix.Visible = True : TxtHMfix.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "PCS" Then
                TxtHMpcs.Visible = True : TxtHMpcs.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "NO" Then
                TxtHMper_KeyDown(TxtHMper, e)
            Else
                MsgBox("Invalid Selecion")
            End If
        End If
    End Sub

    Private Sub TxtHMPerMin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMPerMin.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Bound to TxtHMPerMin.TextChanged through Handles despite its name.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHMPerMin.TextChanged

    End Sub

    Private Sub TxtFrWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFrWt.TextChanged

    End Sub

    Private Sub LstTagType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstTagType.SelectedIndexChanged

    End Sub
End Class
