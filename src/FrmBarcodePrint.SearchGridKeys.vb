Imports System.Data.SqlClient
Imports System.Management

Partial Public Class FrmBarcodePrint




    ''' <summary>
    ''' Drives the rate grid that TxtSearch_TextChanged fills under the search box, and reads the
    ''' current row's SubProName, SubCode, ProCode, EanCode, MRP and SalRate columns from that
    ''' query. Escape, Backspace and Left return to the search box. A and E prompt for a new rate
    ''' and write it to RateMaster. Delete deactivates the row's rate. Enter hands the item to the
    ''' combo box lookup.
    ''' </summary>
    Private Sub DataSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSearch.KeyDown
        If e.KeyCode = Keys.Escape Then

            ' Enter below hides the search box, so Escape has to show it again before focus can
            ' return to it.
            TxtSearch.Visible = True
            TxtSearch.Focus()

        ElseIf e.KeyCode = Keys.Back Or e.KeyCode = Keys.Left Then
            TxtSearch.Focus()
            ' With no selection and the caret at the end, the next keystroke extends the search
            ' text instead of replacing it.
            TxtSearch.SelectionLength = 0
            TxtSearch.SelectionStart = Len(TxtSearch.Text)

        ElseIf e.KeyCode = Keys.A Then
            ' A adds a rate. It asks in turn for MRP, sale rate and EAN through FrmMsgBox, which
            ' passes its result back in MsgReturn. Each prompt is filled from the grid row, and no
            ' table is written until all three answers are accepted.
            If DataSearch.CurrentRow Is Nothing Then Exit Sub
            MsgReturn = ""
            MsgMessage = "MRP"
            MsgTitle = "R.Sample"
            FrmMsgBox.TxtInput.Text = Val(Trim("" & DataSearch.Item("MRP", DataSearch.CurrentRow.Index).Value & ""))
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            ' Val treats blank, non-numeric, zero and negative answers alike, so any of them stops
            ' here with nothing changed.
            If Val(MsgReturn) <= 0 Then
                Exit Sub
            End If
            TxtMRP.Text = Val(MsgReturn)
            MsgReturn = ""
            MsgMessage = "SALRATE"
            MsgTitle = "R.Sample"
            FrmMsgBox.TxtInput.Text = Val(Trim("" & DataSearch.Item("SalRate", DataSearch.CurrentRow.Index).Value & ""))
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            ' An exit here leaves TxtMRP holding the MRP accepted above.
            If Val(MsgReturn) <= 0 Then
                Exit Sub
            End If
            TxtRate.Text = Val(MsgReturn)


            MsgReturn = ""
            MsgMessage = "EANCODE"
            MsgTitle = "R.Sample"
            ' The default EAN is the row's own EanCode. When that is blank, it is a bar followed
            ' by the subcode, so subcode 125 with no EAN gives "|125".
            FrmMsgBox.TxtInput.Text = IIf(Trim(Trim("" & DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & "")) = "", "|" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), Trim(Trim("" & DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & "")))
            MsgShow = "3"
            FrmMsgBox.ShowDialog()

            ' Only a blank EAN cancels here; any other text is accepted as it is.
            If Trim(MsgReturn) = "" Then Exit Sub
            TxtEanCode.Text = Trim(MsgReturn)

            Dim Drd1 As SqlDataReader

            ' Looks for an earlier RateMaster row of this item that carries first-tier wholesale
            ' data, newest Rno first. Only whether a row exists matters, and the reader is closed
            ' on every branch before the writes.
            Drd1 = SKDATA("Select * from RateMaster where Subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & " and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc", MainCon)

            If Drd1.Read = True Then
                Drd1.Close()
                ' Deactivates any row with the same EAN, subcode, MRP and sale rate before the
                ' insert, so the same price pair is not left active twice. Rows at other prices
                ' stay active alongside the new one.
                SKCREATE("Update RateMaster set active='N' where eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' and subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & " and MRP=" & Val(TxtMRP.Text) & " and SalRate=" & Val(TxtRate.Text) & "", MainCon)
                SKCREATE("Update SubProduct set eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' where subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & "", MainCon)

                ' The MRP and rate go into the statement as the text boxes hold them; both were
                ' set from Val results above.
                SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) values(" & Val(Trim("" & DataSearch.Item("ProCode", DataSearch.CurrentRow.Index).Value & "")) & "," & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & TxtMRP.Text & "," & TxtRate.Text & ",'Y')", MainCon)


                ' Copies every tier column from the newest wholesale-bearing row to all rows of
                ' this subcode that are not marked 'N'. This runs after the insert, so the new row
                ' gets the tiers too.
                SKCREATE("Update RateMaster Set PerAmt=B.PerAmt,MrpAmt=B.MrpAmt, MrpPer=B.MrpPer, SalRateAmt=B.SalRateAmt, SalRatePer=B.SalRatePer, WholeSale1Amt=B.WholeSale1Amt, WholeSale1Per=B.WholeSale1Per, WholeSale2amt=B.WholeSale2amt, WholeSale2Per=B.WholeSale2Per, WholeSale3Amt=B.WholeSale3Amt, WholeSale3Per=B.WholeSale3Per, WholeSale4Amt=B.WholeSale4Amt, WholeSale4Per=B.WholeSale4Per, WholeSale5Amt=B.WholeSale5Amt, WholeSale5Per=B.WholeSale5Per " & _
                "from RateMaster A,(Select Top 1 * from RateMaster where Subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & " and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc) B where A.Subcode=B.Subcode and isnull(a.active,'')<>'N' and a.subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & "", MainCon)
            Else
                Drd1.Close()


                ' With no wholesale row for the item itself, the newest SubRateMaster row for the
                ' item's ProCode serves as the source of the tiers instead.
                Drd1 = SKDATA("Select * from SubRateMaster where Procode =(select top 1 procode from SubProduct where Subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ") and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc", MainCon)

                If Drd1.Read = True Then
                    Drd1.Close()
                    SKCREATE("Update RateMaster set active='N' where eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' and subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & " and MRP=" & Val(TxtMRP.Text) & " and SalRate=" & Val(TxtRate.Text) & "", MainCon)
                    SKCREATE("Update SubProduct set eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' where subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & "", MainCon)

                    SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) values(" & Val(Trim("" & DataSearch.Item("ProCode", DataSearch.CurrentRow.Index).Value & "")) & "," & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & TxtMRP.Text & "," & TxtRate.Text & ",'Y')", MainCon)


                    ' Same copy as above, but B is the SubRateMaster row. It is matched only
                    ' through the subcode filter on A, with no A.Subcode=B.Subcode condition.
                    SKCREATE("Update RateMaster Set PerAmt=B.PerAmt,MrpAmt=B.MrpAmt, MrpPer=B.MrpPer, SalRateAmt=B.SalRateAmt, SalRatePer=B.SalRatePer, WholeSale1Amt=B.WholeSale1Amt, WholeSale1Per=B.WholeSale1Per, WholeSale2amt=B.WholeSale2amt, WholeSale2Per=B.WholeSale2Per, WholeSale3Amt=B.WholeSale3Amt, WholeSale3Per=B.WholeSale3Per, WholeSale4Amt=B.WholeSale4Amt, WholeSale4Per=B.WholeSale4Per, WholeSale5Amt=B.WholeSale5Amt, WholeSale5Per=B.WholeSale5Per " & _
                    "from RateMaster A,(Select Top 1 * from SubRateMaster where Procode =(select top 1 procode from SubProduct where Subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ") and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc) B where isnull(a.active,'')<>'N'  and a.subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & "", MainCon)
                Else
                    Drd1.Close()


                    ' With no tier source anywhere, the rate is still inserted, but no older row
                    ' is deactivated and SubProduct's EAN is not changed.
                    SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) values(" & Val(Trim("" & DataSearch.Item("ProCode", DataSearch.CurrentRow.Index).Value & "")) & "," & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & TxtMRP.Text & "," & TxtRate.Text & ",'Y')", MainCon)

                    Drd1 = SKDATA("Select * from Product where Procode =(select top 1 procode from SubProduct where Subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ")", MainCon)

                    ' Read is evaluated once. When the Product row is missing, the warning shows
                    ' empty brackets.
                    MsgBox("SubDivision[" & If(Drd1.Read, "" & Drd1!ProName & "", "") & "] RateMaster Not Fix")
                    Drd1.Close()



                End If

            End If

            ' The price boxes are cleared, and the search text is set to the saved EAN, which
            ' reruns the grid query so the new rate appears. Then the search box's key handler is
            ' called.
            TxtMRP.Text = ""
            TxtRate.Text = ""
            TxtSearch.Text = TxtEanCode.Text
            Call TxtSearch_KeyDown(TxtSearch, E1)

        ElseIf e.KeyCode = Keys.E Then
            ' E edits a rate with the same three prompts as A. It differs in what it deactivates:
            ' every row with the grid row's old EAN and subcode, whatever their prices, so the new
            ' row replaces them rather than sitting beside them.
            If DataSearch.CurrentRow Is Nothing Then Exit Sub
            MsgReturn = ""
            MsgMessage = "MRP"
            MsgTitle = "R.Sample"
            FrmMsgBox.TxtInput.Text = Val(Trim("" & DataSearch.Item("MRP", DataSearch.CurrentRow.Index).Value & ""))
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            If Val(MsgReturn) <= 0 Then
                Exit Sub
            End If
            TxtMRP.Text = Val(MsgReturn)
            MsgReturn = ""
            MsgMessage = "SALRATE"
            MsgTitle = "R.Sample"
            FrmMsgBox.TxtInput.Text = Val(Trim("" & DataSearch.Item("SalRate", DataSearch.CurrentRow.Index).Value & ""))
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            If Val(MsgReturn) <= 0 Then
                Exit Sub
            End If
            TxtRate.Text = Val(MsgReturn)


            MsgReturn = ""
            MsgMessage = "EANCODE"
            MsgTitle = "R.Sample"
            FrmMsgBox.TxtInput.Text = IIf(Trim(Trim("" & DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & "")) = "", "|" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")), Trim(Trim("" & DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & "")))
            MsgShow = "3"
            FrmMsgBox.ShowDialog()

            If Trim(MsgReturn) = "" Then Exit Sub
            TxtEanCode.Text = Trim(MsgReturn)

            Dim Drd1 As SqlDataReader

            Drd1 = SKDATA("Select * from RateMaster where Subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & " and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc", MainCon)

            If Drd1.Read = True Then
                Drd1.Close()
                ' The old EAN comes from the grid row and not from TxtEanCode, so changing the EAN
                ' still retires the rows under the previous code.
                SKCREATE("Update RateMaster set active='N' where eancode='" & Replace(Trim("" & DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & ""), "'", "''") & "' and subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & "", MainCon)
                SKCREATE("Update SubProduct set eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' where subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & "", MainCon)

                SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) values(" & Val(Trim("" & DataSearch.Item("ProCode", DataSearch.CurrentRow.Index).Value & "")) & "," & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & TxtMRP.Text & "," & TxtRate.Text & ",'Y')", MainCon)


                SKCREATE("Update RateMaster Set PerAmt=B.PerAmt,MrpAmt=B.MrpAmt, MrpPer=B.MrpPer, SalRateAmt=B.SalRateAmt, SalRatePer=B.SalRatePer, WholeSale1Amt=B.WholeSale1Amt, WholeSale1Per=B.WholeSale1Per, WholeSale2amt=B.WholeSale2amt, WholeSale2Per=B.WholeSale2Per, WholeSale3Amt=B.WholeSale3Amt, WholeSale3Per=B.WholeSale3Per, WholeSale4Amt=B.WholeSale4Amt, WholeSale4Per=B.WholeSale4Per, WholeSale5Amt=B.WholeSale5Amt, WholeSale5Per=B.WholeSale5Per " & _
                "from RateMaster A,(Select Top 1 * from RateMaster where Subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & " and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc) B where A.Subcode=B.Subcode and isnull(a.active,'')<>'N' and a.subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & "", MainCon)
            Else
                Drd1.Close()
                Drd1 = SKDATA("Select * from SubRateMaster where Procode =(select top 1 procode from SubProduct where Subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ") and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc", MainCon)

                If Drd1.Read = True Then
                    Drd1.Close()
                    SKCREATE("Update RateMaster set active='N' where eancode='" & Replace(Trim("" & DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & ""), "'", "''") & "' and subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & "", MainCon)
                    SKCREATE("Update SubProduct set eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' where subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & "", MainCon)

                    SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) values(" & Val(Trim("" & DataSearch.Item("ProCode", DataSearch.CurrentRow.Index).Value & "")) & "," & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & TxtMRP.Text & "," & TxtRate.Text & ",'Y')", MainCon)


                    SKCREATE("Update RateMaster Set PerAmt=B.PerAmt,MrpAmt=B.MrpAmt, MrpPer=B.MrpPer, SalRateAmt=B.SalRateAmt, SalRatePer=B.SalRatePer, WholeSale1Amt=B.WholeSale1Amt, WholeSale1Per=B.WholeSale1Per, WholeSale2amt=B.WholeSale2amt, WholeSale2Per=B.WholeSale2Per, WholeSale3Amt=B.WholeSale3Amt, WholeSale3Per=B.WholeSale3Per, WholeSale4Amt=B.WholeSale4Amt, WholeSale4Per=B.WholeSale4Per, WholeSale5Amt=B.WholeSale5Amt, WholeSale5Per=B.WholeSale5Per " & _
                    "from RateMaster A,(Select Top 1 * from SubRateMaster where Procode =(select top 1 procode from SubProduct where Subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ") and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc) B where isnull(a.active,'')<>'N'  and a.subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & "", MainCon)
                Else
                    Drd1.Close()


                    ' As in A, this branch only inserts, so the old row stays active beside the
                    ' new one.
                    SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) values(" & Val(Trim("" & DataSearch.Item("ProCode", DataSearch.CurrentRow.Index).Value & "")) & "," & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & TxtMRP.Text & "," & TxtRate.Text & ",'Y')", MainCon)

                    Drd1 = SKDATA("Select * from Product where Procode =(select top 1 procode from SubProduct where Subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & ")", MainCon)

                    MsgBox("SubDivision[" & If(Drd1.Read, "" & Drd1!ProName & "", "") & "] RateMaster Not Fix")
                    Drd1.Close()



                End If

            End If

            TxtMRP.Text = ""
            TxtRate.Text = ""
            TxtSearch.Text = TxtEanCode.Text
            Call TxtSearch_KeyDown(TxtSearch, E1)
        ElseIf e.KeyCode = Keys.Delete Then
            If DataSearch.CurrentRow Is Nothing Then Exit Sub
            ' Only an answer of exactly "Yes" in MsgReturn goes on; anything else leaves the row
            ' untouched.
            SKMsgBox("Do You Want Delete?", "", "1", "2", "No", "R.Sample")
            FrmMsgBox.ShowDialog()
            If MsgReturn = "Yes" Then
                ' The row is not removed. It is marked 'N', and only when all four values match,
                ' so other prices for the same item stay active.
                SKCREATE("Update RateMaster set active='N' where salrate=" & Val(Trim("" & DataSearch.Item("SalRate", DataSearch.CurrentRow.Index).Value & "")) & " and mrp=" & Val(Trim("" & DataSearch.Item("MRP", DataSearch.CurrentRow.Index).Value & "")) & " and eancode='" & Replace(Trim("" & DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & ""), "'", "''") & "' and subcode=" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & "")) & "", MainCon)
                ' Blanking the text first makes the next assignment count as a change even when
                ' the name is already in the box. The search then reruns and lists the item's
                ' remaining active rates.
                TxtSearch.Text = ""
                TxtSearch.Text = Trim("" & DataSearch.Item("SubProName", DataSearch.CurrentRow.Index).Value & "")
                TxtSearch.Focus()
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            ' Returns when there is no current row or its index is negative.
            If DataSearch.CurrentRow Is Nothing OrElse Val(DataSearch.CurrentRow.Index) < 0 Then Exit Sub
            ' Builds the "name`code" entry that CmbSubProduct_KeyDown parses, so "Soap" with
            ' SubCode 125 gives "Soap`125".
            CmbSubProduct.Text = Trim("" & DataSearch.Item("SubProName", DataSearch.CurrentRow.Index).Value & "") & "`" & Val(Trim("" & DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & ""))
            ' For the four SRRA company codes, the combo lookup fills lblprocode only when it is
            ' empty. Setting it here therefore makes the row's EAN win, and a blank EAN lets the
            ' lookup fall back to its own choice.
            lblprocode.Text = Trim("" & DataSearch.Item("EanCode", DataSearch.CurrentRow.Index).Value & "")
            TxtSearch.Text = ""
            ' Escape at the top of this handler is what brings the search box back.
            TxtSearch.Visible = False
            ' Passes the built entry to the combo box's key handler. Its Enter path parses the
            ' code, fills the barcode, labels and price, and moves focus to DtpTranDate.
            Call CmbSubProduct_KeyDown(CmbSubProduct, E1)
            ' This is the same BackColorSk call with 0 that TxtNo_Tags_Leave makes, applied here
            ' to the combo box.
            Call BackColorSk(CmbSubProduct, 0)
        End If

    End Sub

End Class
