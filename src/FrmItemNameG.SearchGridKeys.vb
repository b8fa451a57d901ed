' Handles the keys pressed while the search grid DataSearch has focus. Each key works on the
' grid's current row. It either moves focus back to TxtSearch, edits price, EAN, flag or weight
' data in RateMaster and SubProduct through SKCREATE on HeadMainCon, or passes the row on to
' CboSubProduct and Msf. Every prompt goes through FrmMsgBox: the shared values MsgMessage,
' MsgTitle, MsgShow and FrmMsgBox.TxtInput are set before ShowDialog, and the answer is read back
' from MsgReturn. After a write, most branches refill TxtSearch and call its own key handler so
' the grid reloads with the changed data.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Dispatches on e.KeyCode. Only one branch runs for each key press, and keys with no branch do
    ''' nothing. Cells are always read by column name from DataSearch.CurrentRow, so every branch
    ''' assumes a current row exists.
    ''' </summary>
    Private Sub DataSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSearch.KeyDown
        Dim DRSEARCH As SqlDataReader
        Dim DRSEARCH1 As SqlDataReader

        ' These hold the Y/N answers gathered by the S branch. No other branch uses them.
        Dim StrActive, StrPurchase, StrSales, StrTaged As String
        ' Escape brings the search box back into view, because the Enter branch hides it.
        If e.KeyCode = Keys.Escape Then
            TxtSearch.Visible = True
            TxtSearch.Focus()
        ElseIf e.KeyCode = Keys.Back Or e.KeyCode = Keys.Left Then
            TxtSearch.Focus()
            TxtSearch.SelectionLength = 0
            TxtSearch.SelectionStart = Len(TxtSearch.Text)
        ElseIf e.KeyCode = Keys.A Then
            MsgReturn = ""
            MsgMessage = "MRP"
            MsgTitle = "M.Raman"
            ' Appending "" turns a DBNull cell into an empty string, and Val of that is 0. Val
            ' also keeps only the leading number, so a cell of "12.5abc" gives 12.5.
            FrmMsgBox.TxtInput.Text = Val(Trim(DataSearch.Item("MRP", DataSearch.CurrentRow.Index).Value & ""))
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            ' Val of a blank or non-numeric answer is 0, so a cancelled or empty entry also stops
            ' here.
            If Val(MsgReturn) <= 0 Then Exit Sub
            TxtMRP.Text = Val(MsgReturn)

            MsgReturn = ""
            MsgMessage = "SALRATE"
            MsgTitle = "M.Raman"
            FrmMsgBox.TxtInput.Text = Val(Trim(DataSearch.Item("SalRate", DataSearch.CurrentRow.Index).Value & ""))
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            If Val(MsgReturn) <= 0 Then Exit Sub
            TxtRate.Text = Val(MsgReturn)


            MsgReturn = ""
            MsgMessage = "EANCODE"
            MsgTitle = "M.Raman"
            ' The EAN prompt defaults to the row's EAN. When the row has no EAN, it offers "|"
            ' followed by the sub-code instead, so a blank EAN with sub-code 1045 proposes
            ' "|1045".
            FrmMsgBox.TxtInput.Text = IIf(Trim(Trim(DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & "")) = "", "|" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), Trim(Trim(DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & "")))
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            If Trim(MsgReturn) = "" Then Exit Sub
            TxtEanCode.Text = Trim(MsgReturn)
            ' This looks for an existing RateMaster row for this sub-code with a WholeSale1
            ' percent or amount set. isnull treats missing values as 0. Rno desc puts the newest
            ' such row first, and that newest row later supplies the wholesale figures.
            DRSEARCH = SKDATA("Select * from RateMaster where Subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & " and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc", HeadMainCon)
            If DRSEARCH.Read Then
                ' Before the insert, any row with the same EAN, sub-code, MRP and sale rate is set
                ' to inactive. This keeps one active row for that combination.
                SKCREATE("Update RateMaster set active='N' where eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' and subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & " and MRP=" & Val(TxtMRP.Text) & " and SalRate=" & Val(TxtRate.Text), HeadMainCon)
                ' The chosen EAN is also written to SubProduct, and Transfered is cleared, as
                ' every SubProduct update in this handler does.
                SKCREATE("Update SubProduct set Transfered='',eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' where subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), HeadMainCon)
                ' MRP and rate are inserted as the text of TxtMRP and TxtRate. Those boxes were
                ' just filled from Val results, so they hold plain numbers.
                SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) values(" & Val(Trim(DataSearch.Item("ProCode", DataSearch.CurrentRow.Index).Value & "")) & "," & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & TxtMRP.Text & "," & TxtRate.Text & ",'Y')", HeadMainCon)
                ' Copies every percentage and amount column from the newest wholesale-priced row
                ' onto each non-inactive row of the sub-code, including the row just inserted. The
                ' join on Subcode matches because both sides are filtered to the same sub-code.
                SKCREATE("Update RateMaster Set PerAmt=B.PerAmt,MrpAmt=B.MrpAmt, MrpPer=B.MrpPer, SalRateAmt=B.SalRateAmt, SalRatePer=B.SalRatePer, WholeSale1Amt=B.WholeSale1Amt, WholeSale1Per=B.WholeSale1Per, WholeSale2amt=B.WholeSale2amt, WholeSale2Per=B.WholeSale2Per, WholeSale3Amt=B.WholeSale3Amt, WholeSale3Per=B.WholeSale3Per, WholeSale4Amt=B.WholeSale4Amt, WholeSale4Per=B.WholeSale4Per, WholeSale5Amt=B.WholeSale5Amt, WholeSale5Per=B.WholeSale5Per from RateMaster A,(Select Top 1 * from RateMaster where Subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & " and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc) B where A.Subcode=B.Subcode and isnull(a.active,'')<>'N' and a.subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), HeadMainCon)
            Else
                ' When the sub-code has no wholesale-priced row of its own, the fallback is
                ' SubRateMaster. It is looked up by the ProCode that SubProduct records for this
                ' sub-code, again taking the newest row with a WholeSale1 value.
                DRSEARCH = SKDATA("Select * from SubRateMaster where Procode =(select top 1 procode from SubProduct where Subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ") and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc", HeadMainCon)
                If DRSEARCH.Read Then
                    SKCREATE("Update RateMaster set active='N' where eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' and subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & " and MRP=" & Val(TxtMRP.Text) & " and SalRate=" & Val(TxtRate.Text), HeadMainCon)
                    SKCREATE("Update SubProduct set Transfered='',eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' where subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), HeadMainCon)
                    SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) values(" & Val(Trim(DataSearch.Item("ProCode", DataSearch.CurrentRow.Index).Value & "")) & "," & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & TxtMRP.Text & "," & TxtRate.Text & ",'Y')", HeadMainCon)
                    ' Same copy as above, but the source is the SubRateMaster row. There is no
                    ' Subcode join here because SubRateMaster is matched by ProCode instead.
                    SKCREATE("Update RateMaster Set PerAmt=B.PerAmt,MrpAmt=B.MrpAmt, MrpPer=B.MrpPer, SalRateAmt=B.SalRateAmt, SalRatePer=B.SalRatePer, WholeSale1Amt=B.WholeSale1Amt, WholeSale1Per=B.WholeSale1Per, WholeSale2amt=B.WholeSale2amt, WholeSale2Per=B.WholeSale2Per, WholeSale3Amt=B.WholeSale3Amt, WholeSale3Per=B.WholeSale3Per, WholeSale4Amt=B.WholeSale4Amt, WholeSale4Per=B.WholeSale4Per, WholeSale5Amt=B.WholeSale5Amt, WholeSale5Per=B.WholeSale5Per from RateMaster A,(Select Top 1 * from SubRateMaster where Procode =(select top 1 procode from SubProduct where Subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ") and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc) B where isnull(a.active,'')<>'N'  and a.subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), HeadMainCon)
                Else
                    ' With no wholesale source in either table, the new rate row is still
                    ' inserted, but its percentage and amount columns are left unset.
                    SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) values(" & Val(Trim(DataSearch.Item("ProCode", DataSearch.CurrentRow.Index).Value & "")) & "," & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & TxtMRP.Text & "," & TxtRate.Text & ",'Y')", HeadMainCon)
                    DRSEARCH = SKDATA("Select * from Product where Procode =(select top 1 procode from SubProduct where Subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ")", HeadMainCon)
                    ' The message names the parent product when it can be found. If the lookup
                    ' returns no row, the brackets are left empty.
                    MsgBox("SubDivision[" & If(DRSEARCH.Read, DRSEARCH.Item("ProName") & "", "") & "] RateMaster Not Fix")
                End If
            End If

            ' Clears the rate boxes so stale values cannot feed a later insert.
            TxtMRP.Text = ""
            TxtRate.Text = ""
            TxtSearch.Text = TxtEanCode.Text
            ' Putting the new EAN into TxtSearch and calling its key handler with E1 runs the
            ' search again, so the grid shows the added row.
            TxtSearch_KeyDown(TxtSearch, E1)
        ElseIf e.KeyCode = Keys.E Then
            ' E works like A, with the same three prompts and the same early exits. It differs
            ' only in which existing rows it deactivates.
            MsgReturn = ""
            MsgMessage = "MRP"
            MsgTitle = "M.Raman"
            FrmMsgBox.TxtInput.Text = Val(Trim(DataSearch.Item("MRP", DataSearch.CurrentRow.Index).Value & ""))
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            If Val(MsgReturn) <= 0 Then Exit Sub
            TxtMRP.Text = Val(MsgReturn)

            MsgReturn = ""
            MsgMessage = "SALRATE"
            MsgTitle = "M.Raman"
            FrmMsgBox.TxtInput.Text = Val(Trim(DataSearch.Item("SalRate", DataSearch.CurrentRow.Index).Value & ""))
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            If Val(MsgReturn) <= 0 Then Exit Sub
            TxtRate.Text = Val(MsgReturn)


            MsgReturn = ""
            MsgMessage = "EANCODE"
            MsgTitle = "M.Raman"
            FrmMsgBox.TxtInput.Text = IIf(Trim(Trim(DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & "")) = "", "|" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), Trim(Trim(DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & "")))
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            If Trim(MsgReturn) = "" Then Exit Sub
            TxtEanCode.Text = Trim(MsgReturn)
            DRSEARCH1 = SKDATA("Select * from RateMaster where Subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & " and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc", HeadMainCon)
            If DRSEARCH1.Read Then
                ' Unlike A, this deactivates every RateMaster row of the sub-code that carries the
                ' grid row's current EAN, whatever its MRP or rate. The old EAN entry is retired
                ' before the edited one is inserted.
                SKCREATE("Update RateMaster set active='N' where eancode='" & Replace(Trim(DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & ""), "'", "''") & "' and subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), HeadMainCon)
                SKCREATE("Update SubProduct set Transfered='',eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' where subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), HeadMainCon)
                SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) values(" & Val(Trim(DataSearch.Item("ProCode", DataSearch.CurrentRow.Index).Value & "")) & "," & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & TxtMRP.Text & "," & TxtRate.Text & ",'Y')", HeadMainCon)
                SKCREATE("Update RateMaster Set PerAmt=B.PerAmt,MrpAmt=B.MrpAmt, MrpPer=B.MrpPer, SalRateAmt=B.SalRateAmt, SalRatePer=B.SalRatePer, WholeSale1Amt=B.WholeSale1Amt, WholeSale1Per=B.WholeSale1Per, WholeSale2amt=B.WholeSale2amt, WholeSale2Per=B.WholeSale2Per, WholeSale3Amt=B.WholeSale3Amt, WholeSale3Per=B.WholeSale3Per, WholeSale4Amt=B.WholeSale4Amt, WholeSale4Per=B.WholeSale4Per, WholeSale5Amt=B.WholeSale5Amt, WholeSale5Per=B.WholeSale5Per from RateMaster A,(Select Top 1 * from RateMaster where Subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & " and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc) B where A.Subcode=B.Subcode and isnull(a.active,'')<>'N' and a.subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), HeadMainCon)
            Else
                DRSEARCH1 = SKDATA("Select * from SubRateMaster where Procode =(select top 1 procode from SubProduct where Subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ") and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc", HeadMainCon)
                If DRSEARCH1.Read Then
                    ' Same EAN-based deactivation in the SubRateMaster fallback path.
                    SKCREATE("Update RateMaster set active='N' where eancode='" & Replace(Trim(DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & ""), "'", "''") & "' and subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), HeadMainCon)
                    SKCREATE("Update SubProduct set Transfered='',eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' where subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), HeadMainCon)
                    SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) values(" & Val(Trim(DataSearch.Item("ProCode", DataSearch.CurrentRow.Index).Value & "")) & "," & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & TxtMRP.Text & "," & TxtRate.Text & ",'Y')", HeadMainCon)
                    SKCREATE("Update RateMaster Set PerAmt=B.PerAmt,MrpAmt=B.MrpAmt, MrpPer=B.MrpPer, SalRateAmt=B.SalRateAmt, SalRatePer=B.SalRatePer, WholeSale1Amt=B.WholeSale1Amt, WholeSale1Per=B.WholeSale1Per, WholeSale2amt=B.WholeSale2amt, WholeSale2Per=B.WholeSale2Per, WholeSale3Amt=B.WholeSale3Amt, WholeSale3Per=B.WholeSale3Per, WholeSale4Amt=B.WholeSale4Amt, WholeSale4Per=B.WholeSale4Per, WholeSale5Amt=B.WholeSale5Amt, WholeSale5Per=B.WholeSale5Per from RateMaster A,(Select Top 1 * from SubRateMaster where Procode =(select top 1 procode from SubProduct where Subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ") and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc) B where isnull(a.active,'')<>'N'  and a.subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), HeadMainCon)
                Else
                    ' Fallback with no wholesale source, as in the A branch: the row is inserted
                    ' without wholesale figures and a message names the product.
                    SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) values(" & Val(Trim(DataSearch.Item("ProCode", DataSearch.CurrentRow.Index).Value & "")) & "," & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & TxtMRP.Text & "," & TxtRate.Text & ",'Y')", HeadMainCon)
                    DRSEARCH1 = SKDATA("Select * from Product where Procode =(select top 1 procode from SubProduct where Subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ")", HeadMainCon)
                    MsgBox("SubDivision[" & If(DRSEARCH1.Read, DRSEARCH1.Item("ProName") & "", "") & "] RateMaster Not Fix")
                End If
            End If
            TxtMRP.Text = ""
            TxtRate.Text = ""
            TxtSearch.Text = TxtEanCode.Text
            ' The grid is searched again by the new EAN, so the edited entry replaces the old one
            ' on screen.
            TxtSearch_KeyDown(TxtSearch, E1)
        ElseIf e.KeyCode = Keys.Delete Then
            ' Delete asks for confirmation, and only a MsgReturn of exactly "Yes" goes ahead.
            SKMsgBox("Do You Want Delete?", "", "1", "2", "No", "M.Raman")
            FrmMsgBox.ShowDialog()
            If MsgReturn = "Yes" Then
                ' Deleting only marks inactive the RateMaster rows that match all four of the
                ' row's values: sale rate, MRP, EAN and sub-code. No rows are removed.
                SKCREATE("Update RateMaster set active='N' where salrate=" & Val(Trim(DataSearch.Item("SalRate", DataSearch.CurrentRow.Index).Value & "")) & " and mrp=" & Val(Trim(DataSearch.Item("MRP", DataSearch.CurrentRow.Index).Value & "")) & " and eancode='" & Replace(Trim(DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & ""), "'", "''") & "' and subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), HeadMainCon)
                ' Clearing the text first makes sure the next assignment really changes Text, even
                ' when the box already holds this sub-product name.
                TxtSearch.Text = ""
                TxtSearch.Text = Trim(DataSearch.Item("SubProName", DataSearch.CurrentRow.Index).Value & "")
                TxtSearch.Focus()
            End If

        ElseIf e.KeyCode = Keys.S Then
            'Active
            MsgReturn = ""
            ' S edits the Active, Taged, Sales and Purchase flags of the sub-product in four
            ' prompts. Active, Sales and Purchase default to the row's current values. Taged
            ' always defaults to "Y".
            MsgMessage = "ACTIVE  Yes[Y]   No[N]  "
            MsgTitle = "M.Raman"
            FrmMsgBox.TxtInput.Text = Trim(DataSearch.Item("Active", DataSearch.CurrentRow.Index).Value & "")
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            StrActive = Trim(MsgReturn)
            ' Only an answer of "N", in either case, keeps "N". Any other answer, blank included,
            ' becomes "Y".
            If Not UCase(Trim(StrActive)) = "N" Then StrActive = "Y"

            'Taged
            MsgReturn = ""
            MsgMessage = "TAGED  Yes[Y]   No[N]  "
            MsgTitle = "M.Raman"
            ' The Taged prompt does not read a grid cell, so the current Taged value is never
            ' offered as the default.
            FrmMsgBox.TxtInput.Text = "Y"
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            StrTaged = Trim(MsgReturn)
            If Not UCase(Trim(StrTaged)) = "N" Then StrTaged = "Y"

            'Sales
            MsgMessage = "SALES  Yes[Y]   No[N]  "
            MsgTitle = "M.Raman"
            ' The Sales and Purchase answers follow the same rule as Active: anything but N or n
            ' becomes Y.
            FrmMsgBox.TxtInput.Text = Trim(DataSearch.Item("Sales", DataSearch.CurrentRow.Index).Value & "")
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            StrSales = Trim(MsgReturn)
            If Not UCase(Trim(StrSales)) = "N" Then StrSales = "Y"

            MsgMessage = "PURCHASE  Yes[Y]   No[N]  "
            MsgTitle = "M.Raman"
            FrmMsgBox.TxtInput.Text = Trim(DataSearch.Item("Purchase", DataSearch.CurrentRow.Index).Value & "")
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            StrPurchase = Trim(MsgReturn)
            If Not UCase(Trim(StrPurchase)) = "N" Then StrPurchase = "Y"

            ' All four flags are written in one SubProduct update. The grid cells change only when
            ' SKCREATE reports success, so a failed write leaves the displayed values as they
            ' were.
            If SKCREATE("Update SubProduct set Transfered='',Taged='" & UCase(Trim(StrTaged)) & "',Active='" & UCase(Trim(StrActive)) & "',Sales='" & UCase(Trim(StrSales)) & "',Purchase='" & UCase(Trim(StrPurchase)) & "' where subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), HeadMainCon) Then
                ' Taged is not written back here because the grid has no Taged cell in this code.
                DataSearch.Item("Sales", DataSearch.CurrentRow.Index).Value = UCase(Trim(StrSales))
                DataSearch.Item("Purchase", DataSearch.CurrentRow.Index).Value = UCase(Trim(StrPurchase))
                DataSearch.Item("Active", DataSearch.CurrentRow.Index).Value = UCase(Trim(StrActive))
                DataSearch.Focus()
            Else
                MsgBox("Fail Kindly Retry")

            End If
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter first checks that a current row exists before reading its cells.
            If Val(DataSearch.CurrentRow.Index) < 0 Then Exit Sub
            ' The sub-product text is built as name, a backtick, then sub-code. For "Sugar" with
            ' sub-code 12 the text is "Sugar`12", and the next line cuts TxtSearch back to
            ' "Sugar".
            CboSubProduct.Text = Trim(DataSearch.Item("SubProName", DataSearch.CurrentRow.Index).Value & "") & "`" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & ""))
            ' InStr finds the backtick that was just added, so the length passed to Mid is never
            ' negative.
            TxtSearch.Text = Mid(CboSubProduct.Text, 1, InStr(CboSubProduct.Text, "`") - 1)
            TxtSearch.Visible = False
            ' Hides the search box and runs the sub-product key handler with E1 as if a key were
            ' pressed on the combo box, which loads Msf for the chosen sub-product.
            CboSubProduct_KeyDown(CboSubProduct, E1)
            ' When Msf ends up with exactly two rows, row 1 is selected and its key handler is
            ' called at once. This is the only case where the rows step is skipped for the user.
            If Msf.Rows.Count = 2 Then
                Msf.Row = 1
                Msf.Focus()
                Msf_KeyDown(Msf, E1)
            End If
        ElseIf e.KeyCode = Keys.W Then
            ' W sets the sub-product's default weight. The prompt is prefilled with the row's
            ' SalRate value.
            MsgReturn = ""
            MsgMessage = "Weight"
            MsgTitle = "M.Raman"
            FrmMsgBox.TxtInput.Text = Val(Trim(DataSearch.Item("SalRate", DataSearch.CurrentRow.Index).Value & ""))
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            ' A zero, negative or non-numeric weight ends the branch with nothing written.
            If Val(MsgReturn) <= 0 Then Exit Sub
            ' TxtRate is only used to hold the weight, and it is cleared again at the end of the
            ' branch.
            TxtRate.Text = Val(MsgReturn)
            ' The weight is written to DefaultWeight with Val, so the stored value is always
            ' numeric. The success branch does nothing and only a failure shows a message.
            If SKCREATE("Update SubProduct set Transfered='',DefaultWeight=" & Val(TxtRate.Text) & " where subcode=" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), HeadMainCon) Then
            Else
                MsgBox("Fail")
            End If
            ' Leaves TxtRate empty so the weight is not mistaken for a sale rate by a later A or E
            ' insert.
            TxtRate.Text = ""
        End If
    End Sub


End Class
