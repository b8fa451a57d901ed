' Handles keyboard navigation, focus highlighting and list loading for the limit and
' product-filter fields of the discount master form. On Enter each input turns Aqua through
' BackColorSk, and its Leave handler turns it White again. Pressing Enter moves focus along fixed
' chains, for example min pieces, min weight, max pieces, max weight, smith, due date, and Enter
' on the due date calls Save. Piece counts are turned into weights by multiplying by TxtToWt. The
' product group list reads the checked stock groups: F1 refills it from them, and Enter loads the
' sub-product list from the checked product groups, using tables and columns that depend on
' compcode. A timer ends the application once MainForm's from-date passes its to-date.
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    Private Sub TxtMaxDWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxDWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMaxDWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxDWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSmith.Focus()
        End If
    End Sub

    Private Sub TxtMaxDWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxDWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpDueDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDueDate.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' Enter on the due date ends the field chain and calls Save directly, with no button
            ' press.
            Save()

        End If

    End Sub

    Private Sub TxtSmith_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSmith.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSmith_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSmith.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the smith field resets the due date to today, replacing any date picked
            ' earlier; today is formatted as dd/MMM/yyyy text and converted back to a date on
            ' assignment.
            DtpDueDate.Value = Format(Now.ToString("dd/MMM/yyyy"), "")
            DtpDueDate.Focus()
        End If
    End Sub
    Private Sub TxtMinDpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinDpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMinDpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMinDpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Minimum weight is pieces times TxtToWt, kept to three decimals, e.g. 4 pieces with a
            ' To weight of 2.5 gives "10.000"; Val reads non-numeric or blank text as 0, giving
            ' "0.000".
            TxtMinDWt.Text = Format(Val(Val(TxtMinDpcs.Text) * Val(TxtToWt.Text)), "0.000")
            TxtMinDWt.Focus()
        End If
    End Sub

    Private Sub TxtMinDWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinDWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMinDWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMinDWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMaxDPcs.Focus()

        End If


    End Sub
    Private Sub TxtMaxDPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxDPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMaxDPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxDPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Same derivation for the maximum, e.g. 3 pieces times 1.25 gives "3.750", replacing
            ' whatever was typed in the max weight field.
            TxtMaxDWt.Text = Format(Val(Val(TxtMaxDPcs.Text) * Val(TxtToWt.Text)), "0.000")
            TxtMaxDWt.Focus()
        End If
    End Sub

    Private Sub TxtMinAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMinAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMinAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the minimum amount jumps to the max pieces field, not to the maximum
            ' amount.
            TxtMaxPcs.Focus()
        End If
    End Sub

    Private Sub TxtMaxAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxAmt.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub TxtMaxAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the maximum amount goes straight to the smith field, so the weight fields
            ' are skipped on this path.
            TxtSmith.Focus()
        End If
    End Sub

    Private Sub LstTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.Enter
        BackColorSk(sender, 1)
        ' The list grows to 123 pixels while focused so several entries show, and its Leave
        ' handler shrinks it back to 21.
        LstTagType.Height = 123
    End Sub

    Private Sub LstTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            LstDesigner.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads tag types, leaving out rows whose active flag is 'N' (isnull lets null
            ' count as active), sorted by name; the control returned by FillCheckedListBox
            ' replaces the field.
            LstTagType = FillCheckedListBox(LstTagType, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL")
        End If
    End Sub

    Private Sub LstTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.Leave
        BackColorSk(sender, 0)
        LstTagType.Height = 21
    End Sub

    Private Sub LstTagType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.SelectedIndexChanged
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' On each tick, if MainForm's from-date is later than its to-date, the timer is stopped
        ' first so the message shows once, and End then stops the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If

    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Exit only minimizes this form rather than closing it, so the entered values stay, and
        ' MainForm.ViewSet refreshes the main view.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Str is an Object and backcolor is set late-bound, so any control with a BackColor property
    ''' works; Pattern 1 gives Aqua and any other value gives White.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub


    Private Sub LstAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub LstAdd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Leave
        BackColorSk(sender, 0)


    End Sub

    ''' <summary>
    ''' Each Leave handler below passes Pattern 0, restoring the White background set back from its
    ''' Enter highlight.
    ''' </summary>
    Private Sub TxtFrWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMaxAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMaxDPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxDPcs.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtMaxPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMinAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMinDpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinDpcs.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtMinDWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinDWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMinPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMinWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSmith_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSmith.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstProductGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProductGroup.KeyDown
        Dim i As Integer
        Dim PrdCode As String = "", PrdCode1 As String
        PrdCode = ""
        i = 0
        If e.KeyCode = Keys.Enter Then
            PrdCode = ""
            ' Item 0 of the stock group list stands for all groups: when it is checked no
            ' stock-group codes are collected and PrdCode stays empty, so the later queries use no
            ' stock-group filter.
            If LstStockGroup.Items.Item(0).Checked = True Then
            Else
                For i = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items.Item(i).Checked = True Then
                        If Trim(PrdCode) <> "" Then PrdCode = PrdCode & ","
                        ' Each item's text holds its code after a backtick; Mid takes the text
                        ' after the first backtick and Val makes it a number, so "Gold`12" and
                        ' "Silver`15" build "12,15".
                        PrdCode = PrdCode & Val(Trim(Mid(LstStockGroup.Items.Item(i).Text, InStr(Trim(LstStockGroup.Items.Item(i).Text), "`") + 1)))
                    End If
                Next
                ' With the all item unchecked and no other item checked, the user is warned and
                ' nothing is loaded.
                If Trim(PrdCode) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
            End If
            ' Item 0 of the product group list means all entries, so sub-products are filtered
            ' only by the stock-group codes, if any were collected.
            If LstProductGroup.Items.Item(0).Checked = True Then
                ' For the listed company codes (compared trimmed and upper-cased), stock-group
                ' codes match ProductGroup.StockGroupCode and reach sub-products through
                ' Product.ProductGroupCode; for any other company they match Product.PCounterCode
                ' directly.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Then
                    If Trim(PrdCode) <> "" Then PrdCode = " and ProCode in(Select Procode From Product where ProductGroupCode in (Select ProductGroupCode from ProductGroup where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & PrdCode & ")) and isnull(active,'')<>'N') "
                Else
                    If Trim(PrdCode) <> "" Then PrdCode = " and ProCode in(Select Procode From Product where isnull(active,'')<>'N'  and isnull(PCounterCode,0) in (" & PrdCode & ")) "
                End If
                ' FillListView gets width 550 and "ALL", and the list it returns replaces
                ' LstSubProduct.
                LstSubProduct = FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from subProduct where isnull(active,'')<>'N' " & PrdCode & " order by SubProName", MainCon, "ALL")
            Else
                PrdCode1 = ""
                ' Collects the checked codes with the same backtick parsing; these are product
                ' group codes or product codes, depending on how F1 filled this list.
                For i = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items.Item(i).Checked = True Then
                        If Trim(PrdCode1) <> "" Then PrdCode1 = PrdCode1 & ","
                        PrdCode1 = PrdCode1 & Val(Trim(Mid(LstProductGroup.Items.Item(i).Text, InStr(Trim(LstProductGroup.Items.Item(i).Text), "`") + 1)))
                    End If
                Next
                If Trim(PrdCode1) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                ' For the listed companies the codes are product groups, so sub-products are
                ' reached through Product; otherwise they are product codes matched to
                ' SubProduct.ProCode. The stock-group selection is not used on this branch.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Then
                    LstSubProduct = FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from subProduct where ProCode in(Select ProCode from Product where ProductGroupCode in(" & Trim(PrdCode1) & ") and isnull(Active,'')<>'N') and isnull(active,'')<>'N' order by SubProName", MainCon, "ALL")

                Else
                    LstSubProduct = FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from SubProduct where ProCode in(" & Trim(PrdCode1) & ") and isnull(active,'')<>'N' order by SubProName", MainCon, "ALL")
                End If


            End If
            ' Focus moves to sub-products only after a load; the Exit Sub paths above leave focus
            ' on this list.
            LstSubProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 repeats the stock-group collection, then refills this list itself, with product
            ' groups for the listed companies and products for the rest, both aliased Name and
            ' ordered by it.
            PrdCode = ""
            If LstStockGroup.Items.Item(0).Checked = True Then
            Else
                For i = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items.Item(i).Checked = True Then
                        If Trim(PrdCode) <> "" Then PrdCode = PrdCode & ","
                        PrdCode = PrdCode & Val(Trim(Mid(LstStockGroup.Items.Item(i).Text, InStr(Trim(LstStockGroup.Items.Item(i).Text), "`") + 1)))
                    End If
                Next
                If Trim(PrdCode) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
            End If
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Then
                ' The collected codes become an "and ... in (...)" clause; when the all item is
                ' checked PrdCode stays empty and every active product group is loaded.
                If Trim(PrdCode) <> "" Then PrdCode = " and isnull(StockGroupCode,0) in (" & PrdCode & ") "
                LstProductGroup = FillListView(LstProductGroup, 550, "select ProductGroup Name,ProductGroupCode Code from ProductGroup where isnull(active,'')<>'N' " & PrdCode & " order by Name", MainCon, "ALL")
            Else
                If Trim(PrdCode) <> "" Then PrdCode = " and isnull(PCounterCode,0) in (" & PrdCode & ") "
                LstProductGroup = FillListView(LstProductGroup, 550, "select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' " & PrdCode & " order by Name", MainCon, "ALL")
            End If

        End If
    End Sub
    Private Sub LstProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub


End Class
