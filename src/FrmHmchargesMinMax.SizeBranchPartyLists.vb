' Drives keyboard-led filter selection for weight-range wastage, making-charge and hallmark charge
' rules. Product, size and party checked lists are loaded on F1. Pressing Enter copies the checked
' names into a matching ListView (ListSize, ListBranch, ListParty), then focuses the next list, or
' checks its "ALL" entry and runs its Enter step when it holds two items or fewer. Leaving a list
' with nothing checked re-checks its first entry. Entmode, set to 2 by the View button, decides
' whether Enter on the party list prepares empty LstAdd columns or loads saved HMMCWastageS rows
' into the DataProduct grid.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmHmchargesMinMax
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mode flag read by LstParty_KeyDown: 2 (set by CmdView_Click) loads saved rows; any other
    ''' value prepares the LstAdd entry columns.
    ''' </summary>
    Dim Entmode As Integer
    ''' <summary>
    ''' Shared scratch flag: each Leave handler resets it before scanning its own list, and the F1
    ''' loop in LstSize_KeyDown also sets it.
    ''' </summary>
    Dim chk As Boolean
    ''' <summary>
    ''' Comma-separated product codes built by F1 on LstSize; every key press on LstSize clears it
    ''' first, so only the latest F1 leaves it filled.
    ''' </summary>
    Dim procode As String
    Dim StrSql As SqlCommand

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
    End Sub

    ''' <summary>
    ''' Blanks the weight range, the fixed/gram/piece/percent and percent-minimum boxes of the
    ''' making-charge, hallmark and wastage groups, and the rate.
    ''' </summary>
    Private Sub cls()
        TxtFrWt.Text = "" : TxtToWt.Text = ""
        TxtMCfix.Text = "" : TxtMCgm.Text = "" : TxtMCpcs.Text = "" : TxtMCper.Text = ""
        TxtMcPerMin.Text = ""
        TxtHMfix.Text = "" : TxtHMgm.Text = "" : TxtHMpcs.Text = "" : TxtHMper.Text = ""
        TxtHMPerMin.Text = ""
        TxtWasFix.Text = "" : TxtWasgm.Text = "" : TxtWasPcs.Text = "" : TxtWasPer.Text = ""
        TxtWasPerMin.Text = ""
        TxtRate.Text = ""
    End Sub

    Private Sub CmbSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Reloads the product list with an "ALL" entry first, then switches the form to view mode
    ''' (Entmode = 2).
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        With LstProduct
            .Items.Clear()
            .Items.Add("ALL")
            MainForm.StrSql = New SqlCommand("select ProName,ProCode from Product order by ProName", MainCon)
            ' A nonzero connection State (such as Open) counts as True here; closing first keeps
            ' the following Open from failing on an already open shared connection.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            r = 0
            Do While MainForm.RSS.Read
                ' Each entry is the trimmed name padded or cut to 100 characters by LSet, then a
                ' backtick and the code; "& """ turns null columns into empty text. Example: name
                ' "GOLD", code 5 gives "GOLD", 96 spaces, "`5". The other handlers split entries
                ' at that backtick.
                .Items.Add(LSet(IIf((MainForm.RSS!ProName & "") = "", "", Trim(MainForm.RSS!ProName & "")), 100) & "`" & IIf((MainForm.RSS!ProCode & "") = "", "", MainForm.RSS!ProCode))
                r = r + 1
            Loop
            ' r counts product rows; with at least one row the list shows its first item, "ALL".
            If r > 0 Then .Text = .Items(0)
        End With : Entmode = 2
    End Sub

    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        ' Escape hides the saved-rows grid shown by LstParty_KeyDown.
        If e.KeyCode = Keys.Escape Then DataProduct.Visible = False
    End Sub

    Private Sub LstSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSize.KeyDown
        Dim i, j As Integer
        procode = ""
        ' Enter confirms the size choice: the checked names are copied into ListSize and control
        ' moves on to the branch list.
        If e.KeyCode = Keys.Enter Then
            i = 0
            With ListSize
                .Clear()
                .Items.Clear()
                .Columns.Add("SIZE", 500)
                ' Item 0 is the "ALL" entry; when it is checked, the other checks are ignored and
                ' only "ALL" is listed.
                If LstSize.GetItemChecked(0) Then
                    .Items.Add("ALL")
                Else
                    For i = 1 To LstSize.Items.Count - 1
                        ' Keeps the text before the first backtick, i.e. the name without its
                        ' code; this relies on each item containing a backtick.
                        If LstSize.GetItemChecked(i) Then .Items.Add(Mid(Trim(LstSize.Items(i)), 1, InStr(Trim(LstSize.Items(i)), "`") - 1))
                    Next
                End If
            End With
            ' Two items or fewer means "ALL" plus at most one branch, so the step is automated:
            ' "ALL" is checked and the branch Enter logic runs with the same key arguments.
            If LstBranch.Items.Count <= 2 Then
                LstBranch.SetItemCheckState(0, CheckState.Checked)
                LstBranch_KeyDown(LstBranch, e)
            Else
                LstBranch.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 collects the codes of the checked products, skipping "ALL", before the size list
            ' is loaded.
            With LstProduct
                For i = 0 To .Items.Count - 1
                    If .GetItemChecked(i) Then
                        chk = True
                        If UCase(Trim(.Items(i))) <> "ALL" Then
                            If Trim(procode) <> "" Then procode = procode & ","
                            ' The code after the backtick goes through Val, so "...`12" and
                            ' "...`15" both checked give procode "12,15".
                            procode = procode & Val(Trim(Mid(.Items(i), InStr(Trim(.Items(i)), "`") + 1)))
                        End If
                    End If
                Next
            End With
            ' Reloads the size list from active sizes (active not 'N'), headed by an "ALL" entry.
            LstSize = FillCheckedListBox(LstSize, "select SizeName Name,SizeCode Code from sizemaster where isnull(active,'')<>'N' order by SizeName", MainCon, "ALL")
        End If
    End Sub

    Private Sub LstSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.Leave
        Dim i As Integer
        BackColorSk(sender, 0)
        chk = False
        ' Guarantees at least one checked item on leaving by falling back to item 0 ("ALL"); the
        ' list must hold at least one item.
        With LstSize
            For i = 0 To .Items.Count - 1
                If .GetItemChecked(i) Then chk = True : Exit For
            Next
            If chk = False Then .SetItemCheckState(0, CheckState.Checked)
        End With
    End Sub

    Private Sub LstSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstSize.SelectedIndexChanged
    End Sub

    Private Sub LstBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBranch.KeyDown
        ' Same pattern as the size list: the checked branch names (or just "ALL") go into
        ' ListBranch, then the tag-type step follows.
        If e.KeyCode = Keys.Enter Then
            Dim i As Integer = 0
            With ListBranch
                .Clear()
                .Items.Clear()
                .Columns.Add("Branch", 500)
                If LstBranch.GetItemChecked(0) Then
                    .Items.Add("ALL")
                Else
                    For i = 1 To LstBranch.Items.Count - 1
                        If LstBranch.GetItemChecked(i) Then .Items.Add(Mid(Trim(LstBranch.Items(i)), 1, InStr(Trim(LstBranch.Items(i)), "`") - 1))
                    Next
                End If
            End With
            ' With only "ALL" and at most one tag type, that list is auto-checked and its Enter
            ' step runs at once; otherwise it just gets focus.
            If LstTagType.Items.Count <= 2 Then
                LstTagType.SetItemCheckState(0, CheckState.Checked)
                LstTagType_KeyDown(LstTagType, e)
            Else
                LstTagType.Focus()
            End If
        End If
    End Sub

    Private Sub TxtWasgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' After SkCheck(sender, 6), the shared SkChk flag decides whether to move on. It is cleared
    ''' before use so a later check starts false. CboMC gets "%" and its Enter handler runs
    ''' immediately with the same key arguments.
    ''' </summary>
    Private Sub TxtWasgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk Then
                SkChk = False
                CboMC.Focus()
                CboMC.Text = "%"
                CboMC_KeyDown(CboMC, e)
            End If
        End If
    End Sub

    Private Sub TxtWasPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Same hand-off to CboMC as TxtWasgm_KeyDown.
    ''' </summary>
    Private Sub TxtWasPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk Then
                SkChk = False
                CboMC.Focus()
                CboMC.Text = "%"
                CboMC_KeyDown(CboMC, e)
            End If
        End If
    End Sub

    Private Sub TxtWasFix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Same hand-off to CboMC as TxtWasgm_KeyDown.
    ''' </summary>
    Private Sub TxtWasFix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasFix.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk Then
                SkChk = False
                CboMC.Focus()
                CboMC.Text = "%"
                CboMC_KeyDown(CboMC, e)
            End If
        End If
    End Sub

    Private Sub TxtWasPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Same hand-off to CboMC as TxtWasgm_KeyDown.
    ''' </summary>
    Private Sub TxtWasPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk Then
                SkChk = False
                CboMC.Focus()
                CboMC.Text = "%"
                CboMC_KeyDown(CboMC, e)
            End If
        End If
    End Sub

    Private Sub LstBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.Leave
        Dim i As Integer
        BackColorSk(sender, 0)
        chk = False
        ' Same fallback as LstSize_Leave: with nothing checked, "ALL" at index 0 is checked.
        With LstBranch
            For i = 0 To .Items.Count - 1
                If .GetItemChecked(i) Then chk = True : Exit For
            Next
            If chk = False Then .SetItemCheckState(0, CheckState.Checked)
        End With
    End Sub

    Private Sub LstSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProduct.Leave
        Dim i As Integer
        BackColorSk(sender, 0)
        chk = False
        ' Same fallback as LstSize_Leave for the sub-product list.
        With LstSubProduct
            For i = 0 To .Items.Count - 1
                If .GetItemChecked(i) Then chk = True : Exit For
            Next
            If chk = False Then .SetItemCheckState(0, CheckState.Checked)
        End With
    End Sub

    Private Sub LstParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstParty.KeyDown
        Dim i As Integer
        ' Enter copies the checked party names into ListParty, then either prepares entry columns
        ' or shows saved rows depending on Entmode. Either way, focus then goes to the product
        ' list.
        If e.KeyCode = Keys.Enter Then
            Dim proc, sqlText As String
            Dim con As SqlConnection
            proc = ""
            i = 0
            With ListParty
                .Clear()
                .Items.Clear()
                .Columns.Add("Party", 500)
                If LstParty.GetItemChecked(0) Then
                    .Items.Add("ALL")
                Else
                    For i = 1 To LstParty.Items.Count - 1
                        If LstParty.GetItemChecked(i) Then .Items.Add(Mid(Trim(LstParty.Items(i)), 1, InStr(Trim(LstParty.Items(i)), "`") - 1))
                    Next
                End If
            End With : Dim da As SqlClient.SqlDataAdapter
            Dim ds As DataSet
            If Entmode <> 2 Then
                With LstAdd
                    .Clear()
                    ' RefNo has width 0, so it stays hidden but can still be read from each row's
                    ' first subitem.
                    .Columns.Add("RefNo", 0, HorizontalAlignment.Right)
                    .Columns.Add("Party", 200, HorizontalAlignment.Left)
                    .Columns.Add("SubProName", 200, HorizontalAlignment.Left)
                    .Columns.Add("SizeName", 100, HorizontalAlignment.Left)
                    .Columns.Add("TagTypeName", 100, HorizontalAlignment.Left)
                    .Columns.Add("Branch", 100, HorizontalAlignment.Left)
                    .Columns.Add("Fr_Wt", 70, HorizontalAlignment.Right)
                    .Columns.Add("To_Wt", 70, HorizontalAlignment.Right)
                    .Columns.Add("WsFix", 50, HorizontalAlignment.Right)
                    .Columns.Add("WsGM", 50, HorizontalAlignment.Right)
                    .Columns.Add("WsPcs", 50, HorizontalAlignment.Left)
                    .Columns.Add("WsPer", 50, HorizontalAlignment.Left)
                    .Columns.Add("McFix", 50, HorizontalAlignment.Right)
                    .Columns.Add("McGM", 50, HorizontalAlignment.Right)
                    .Columns.Add("McPcs", 50, HorizontalAlignment.Left)
                    .Columns.Add("McPer", 50, HorizontalAlignment.Left)
                    .Columns.Add("HmFix", 50, HorizontalAlignment.Right)
                    .Columns.Add("HmGM", 50, HorizontalAlignment.Right)
                    .Columns.Add("HmPcs", 50, HorizontalAlignment.Right)
                    .Columns.Add("HmPer", 50, HorizontalAlignment.Right)
                    .Columns.Add("RNo", 50, HorizontalAlignment.Left)
                End With
            Else

                ' Uses its own connection built from MainStr rather than the shared MainCon, so
                ' the grid load does not depend on that connection's state.
                con = New SqlConnection
                con.ConnectionString = MainStr
                con.Open()
                ' Correlated "top 1" subqueries turn each code into its display name (party,
                ' sub-product, size, tag type, branch) ahead of all stored columns; rows marked de
                ' = 'Y' are excluded.
                sqlText = "Select  (select top 1 CusName from Customer where cuscode=D.cuscode) PartyName,(select top 1 SubProName from SubProduct where Subcode=D.Subcode) SubProName,(select top 1 SizeName from Sizemaster where Sizecode=D.Sizecode) SizeName,(select top 1 Type from TagType where TagTypecode=D.TagType) TagTypeName,(select top 1 Branch from Branch where Branchcode=D.Branch) Branch,* from HMMCWastageS D where isnull(de,'')<>'Y' "
                sqlText = sqlText & " order by cuscode,Procode,Subcode,fromweight "
                da = New SqlClient.SqlDataAdapter(sqlText, con)
                ds = New DataSet
                da.Fill(ds, "SKHMMCWastageS" & Node_Id)
                ' Fill has already copied the rows into the DataSet, so the connection can be
                ' released before binding.
                con.Dispose()
                With DataProduct
                    .Visible = True
                    ' Shows the grid at a fixed position and size over the form; Escape in
                    ' DataProduct_KeyDown hides it again.
                    .Visible = True : .Left = 12 : .Top = 150 : .Height = 390 : .Width = 565
                    .DataSource = ds.Tables("SKHMMCWastageS" & Node_Id)
                    .Refresh()
                End With
            End If
            LstProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists only the non-deleted customer named FIXWASTAGE, under an "ALL PARTY" entry.
            LstParty = FillCheckedListBox(LstParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CusName='FIXWASTAGE'", MainCon, "ALL PARTY")
        End If
    End Sub

    Private Sub LstParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstParty.Leave
        Dim i As Integer
        BackColorSk(sender, 0)
        chk = False
        ' Same fallback as LstSize_Leave: with nothing checked, index 0 ("ALL PARTY") is checked.
        With LstParty
            For i = 0 To .Items.Count - 1
                If .GetItemChecked(i) Then chk = True : Exit For
            Next
            If chk = False Then .SetItemCheckState(0, CheckState.Checked)
        End With
    End Sub

    Private Sub LstParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstParty.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Highlights the product list on entry; the other lists' Leave handlers pass 0 to BackColorSk
    ''' to undo this.
    ''' </summary>
    Private Sub LstProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProduct.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
