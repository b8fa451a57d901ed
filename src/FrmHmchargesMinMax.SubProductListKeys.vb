' Handles keys on the sub-product checked list of this charges form. Enter shows the chosen
' sub-products in ListSubProduct and builds a comma-separated code list in the shared field
' procode. It then queries HMMCWastageS rows whose de flag is not 'Y' and fills LstAdd with one
' row per weight range, showing its min and max Ws, Mc and Hm values. Afterwards it resets procode
' to the checked product codes, reloads LstSize and moves on to the size step. F1 instead rebuilds
' LstSubProduct from the products checked in LstProduct, so products must be chosen before F1
' narrows the list.
Partial Public Class FrmHmchargesMinMax
    Inherits System.Windows.Forms.Form

    Private Sub LstSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProduct.KeyDown
        ' procode is emptied on every key press so both branches start from an empty list; the F1
        ' loop only appends to it and depends on this reset.
        procode = ""
        If e.KeyCode = Keys.Enter Then
            Dim Qry1, S As String
            Dim V_Select As Integer = 0
            With ListSubProduct
                ' ListView.Clear removes columns as well as items, so the single SubProduct column
                ' is added again each time Enter is pressed.
                .Clear()
                .Items.Clear()
                .Columns.Add("SubProduct", 500)
                ' Index 0 is the ALL entry. When it is checked, only "ALL" is listed and procode
                ' stays empty, so the query further down filters by product instead.
                If LstSubProduct.GetItemChecked(0) = True Then
                    .Items.Add("ALL")
                Else
                    ' The loop starts at 1 because row 0 is the ALL entry, which contributes no
                    ' code.
                    For V_Select = 1 To LstSubProduct.Items.Count - 1
                        If LstSubProduct.GetItemChecked(V_Select) = True Then
                            ' Each entry is expected to read "name`code", and only the part before
                            ' the backtick is shown. For "RING`12", InStr gives 5 and Mid(…, 1, 4)
                            ' gives "RING".
                            .Items.Add(Mid(Trim(LstSubProduct.Items(V_Select)), 1, InStr(Trim(LstSubProduct.Items(V_Select)), "`") - 1))
                            ' The comma is added only when a code is already present, so the list
                            ' never starts with a separator.
                            If Trim(procode) <> "" Then
                                procode = procode & ","
                            End If
                            ' The code is the text after the backtick, converted with Val.
                            ' "RING`12" gives Mid from 6 = "12" and Val 12. Two checked rows coded
                            ' 12 and 15 build procode "12,15". A non-numeric code becomes 0.
                            procode = procode & Val(Trim(Mid(LstSubProduct.Items(V_Select), InStr(Trim(LstSubProduct.Items(V_Select)), "`") + 1)))
                        End If
                    Next
                End If
            End With
            ' GetSelected tests the highlighted row, not its check box. When the first row is
            ' highlighted or checked, procode is rebuilt from product codes, and the query below
            ' filters by product instead of sub-product.
            If LstSubProduct.GetSelected(0) = True Or LstSubProduct.GetItemChecked(0) = True Then
                procode = ""
                For I As Integer = 0 To LstProduct.Items.Count - 1
                    If LstProduct.GetItemChecked(I) Then
                        ' chk is set whenever any product row is checked, the ALL row included;
                        ' this handler never clears it.
                        chk = True
                        ' The ALL row adds no code, so when only ALL is checked procode stays
                        ' empty and the query below applies no product filter.
                        If UCase(Trim(LstProduct.Items(I))) <> "ALL" Then
                            If Trim(procode) <> "" Then
                                procode = procode & ","
                            End If
                            procode = procode & Val(Trim(Mid(LstProduct.Items(I), InStr(Trim(LstProduct.Items(I)), "`") + 1)))
                        End If
                    End If
                Next
            End If
            Qry1 = ""
            ' LstAdd.Clear also drops its columns, so all 33 columns are recreated here, in the
            ' same order the data is added in the read loop.
            With LstAdd
                .Clear()
                ' A width of 0 hides a column while keeping its value in the row. RefNo is hidden
                ' here, and so are the fix, gm and pcs columns below.
                .Columns.Add("RefNo", 0, HorizontalAlignment.Right)
                .Columns.Add("Party", 200, HorizontalAlignment.Left)
                .Columns.Add("SubProName", 200, HorizontalAlignment.Left)
                .Columns.Add("SizeName", 100, HorizontalAlignment.Left)
                .Columns.Add("TagTypeName", 100, HorizontalAlignment.Left)
                .Columns.Add("Branch", 100, HorizontalAlignment.Left)

                .Columns.Add("Fr_Wt", 70, HorizontalAlignment.Right)
                .Columns.Add("To_Wt", 70, HorizontalAlignment.Right)
                .Columns.Add("WsFixMin", 0, HorizontalAlignment.Right)
                .Columns.Add("WsGMMin", 0, HorizontalAlignment.Right)
                .Columns.Add("WsPcsMin", 0, HorizontalAlignment.Left)
                .Columns.Add("WsPerMin", 50, HorizontalAlignment.Left)
                .Columns.Add("McFixMin", 0, HorizontalAlignment.Right)
                .Columns.Add("McGMMin", 0, HorizontalAlignment.Right)
                .Columns.Add("McPcsMin", 0, HorizontalAlignment.Left)
                .Columns.Add("McPerMin", 50, HorizontalAlignment.Left)
                .Columns.Add("HmFixMin", 0, HorizontalAlignment.Right)
                .Columns.Add("HmGMMin", 0, HorizontalAlignment.Right)
                .Columns.Add("HmPcsMin", 0, HorizontalAlignment.Right)
                .Columns.Add("HmPerMin", 50, HorizontalAlignment.Right)
                .Columns.Add("RNo", 50, HorizontalAlignment.Left)

                .Columns.Add("WsFixMax", 0, HorizontalAlignment.Right)
                .Columns.Add("WsGMMax", 0, HorizontalAlignment.Right)
                .Columns.Add("WsPcsMax", 0, HorizontalAlignment.Left)
                .Columns.Add("WsPerMax", 50, HorizontalAlignment.Left)
                .Columns.Add("McFixMax", 0, HorizontalAlignment.Right)
                .Columns.Add("McGMMax", 0, HorizontalAlignment.Right)
                .Columns.Add("McPcsMax", 0, HorizontalAlignment.Left)
                .Columns.Add("McPerMax", 50, HorizontalAlignment.Left)
                .Columns.Add("HmFixMax", 0, HorizontalAlignment.Right)
                .Columns.Add("HmGMMax", 0, HorizontalAlignment.Right)
                .Columns.Add("HmPcsMax", 0, HorizontalAlignment.Right)
                .Columns.Add("HmPerMax", 50, HorizontalAlignment.Right)
                ' Each scalar subquery with top 1 turns a code on the D row into one display name,
                ' even if the lookup table holds duplicates. isnull(de,'') keeps rows whose de is
                ' null and drops only those marked 'Y'.
                Qry1 = "select (select top 1 CusName from Customer where cuscode=D.cuscode) PartyName,(select top 1 SubProName from SubProduct where Subcode=D.Subcode) SubProName,(select top 1 SizeName from Sizemaster where Sizecode=D.Sizecode) SizeName,(select top 1 Type from TagType where TagTypecode=D.TagType) TagTypeName,(select top 1 Branch from Branch where Branchcode=D.Branch) Branch,* from HMMCWastageS D where isnull(de,'')<>'Y' "
                ' This repeats the test used when procode was rebuilt, so it decides whether
                ' procode holds product codes or sub-product codes. With product codes and an
                ' empty list, no filter is added and all rows are returned.
                If LstSubProduct.GetSelected(0) = True Or LstSubProduct.GetItemChecked(0) = True Then
                    If Trim(procode) <> "" Then Qry1 += " and d.procode in(" & Trim(procode) & ") "
                Else
                    ' The codes are joined into the SQL as numbers produced by Val, giving for
                    ' example "and d.subcode in(12,15)".
                    Qry1 += " and d.subcode in(" & Trim(procode) & ") "
                End If
                ' Ordering by fromweight lists the weight ranges in ascending order.
                Qry1 = Qry1 + " order by fromweight"

                MainForm.RSS = SKDATA(Qry1, MainCon)
                Dim I As Integer = 0
                Do While MainForm.RSS.Read
                    ' IIf evaluates both branches, so the value gets & "" before Trim; a null RefNo
                    ' lists as an empty entry.
                    .Items.Add(IIf(MainForm.RSS.Item("RefNo") & "" = "", "", Trim(MainForm.RSS.Item("Refno") & "")))
                    ' S is reset before each field so that a DBNull leaves the cell empty instead
                    ' of carrying over the previous field's value.
                    S = ""
                    If MainForm.RSS.Item("PartyName") IsNot DBNull.Value Then S = MainForm.RSS.Item("PartyName")
                    ' The number passed to SubItems.Add only becomes placeholder text, and .Text
                    ' replaces it at once. The position comes from call order: the item text is
                    ' index 0, so Add(n) lands at index n+1, under column n+1.
                    .Items(I).SubItems.Add(0).Text = Trim(S)
                    S = ""
                    If MainForm.RSS.Item("SubProName") IsNot DBNull.Value Then S = MainForm.RSS.Item("SubProName")
                    .Items(I).SubItems.Add(1).Text = Trim(S)
                    S = ""
                    If MainForm.RSS.Item("SizeName") IsNot DBNull.Value Then S = MainForm.RSS.Item("SizeName")
                    .Items(I).SubItems.Add(2).Text = Trim(S)
                    S = ""
                    If MainForm.RSS.Item("TagTypeName") IsNot DBNull.Value Then S = MainForm.RSS.Item("TagTypeName")
                    .Items(I).SubItems.Add(3).Text = Trim(S)
                    S = ""
                    If MainForm.RSS.Item("Branch") IsNot DBNull.Value Then S = MainForm.RSS.Item("Branch")
                    .Items(I).SubItems.Add(4).Text = Trim(S)
                    S = ""
                    If MainForm.RSS.Item("fromweight") IsNot DBNull.Value Then S = MainForm.RSS.Item("fromweight")
                    ' Val(S) = "0" blanks the cell when the value is zero, null or non-numeric.
                    ' Otherwise it shows three decimals, so 12.5 becomes "12.500".
                    .Items(I).SubItems.Add(5).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.000"))
                    S = ""
                    If MainForm.RSS.Item("toweight") IsNot DBNull.Value Then S = MainForm.RSS.Item("toweight")
                    .Items(I).SubItems.Add(6).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.000"))
                    S = ""
                    If MainForm.RSS.Item("WasfixMin") IsNot DBNull.Value Then S = MainForm.RSS.Item("WasfixMin")
                    .Items(I).SubItems.Add(7).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.000"))
                    S = ""
                    If MainForm.RSS.Item("WasgmMin") IsNot DBNull.Value Then S = MainForm.RSS.Item("WasgmMin")
                    .Items(I).SubItems.Add(8).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.000"))
                    S = ""
                    If MainForm.RSS.Item("WaspcsMin") IsNot DBNull.Value Then S = MainForm.RSS.Item("WaspcsMin")
                    .Items(I).SubItems.Add(9).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.000"))
                    S = ""
                    If MainForm.RSS.Item("WasperMin") IsNot DBNull.Value Then S = MainForm.RSS.Item("WasperMin")
                    .Items(I).SubItems.Add(10).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.000"))
                    S = ""
                    If MainForm.RSS.Item("mcfixMin") IsNot DBNull.Value Then S = MainForm.RSS.Item("mcfixMin")
                    ' Mc and Hm values use two decimals instead of three, so 350 becomes "350.00",
                    ' and zero still shows as blank.
                    .Items(I).SubItems.Add(11).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    If MainForm.RSS.Item("mcgmMin") IsNot DBNull.Value Then S = MainForm.RSS.Item("mcgmMin")
                    .Items(I).SubItems.Add(12).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    If MainForm.RSS.Item("mcpcsMin") IsNot DBNull.Value Then S = MainForm.RSS.Item("mcpcsMin")
                    .Items(I).SubItems.Add(13).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    If MainForm.RSS.Item("mcperMin") IsNot DBNull.Value Then S = MainForm.RSS.Item("mcperMin")
                    .Items(I).SubItems.Add(14).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))

                    S = ""
                    If MainForm.RSS.Item("hmfixMin") IsNot DBNull.Value Then S = MainForm.RSS.Item("hmfixMin")
                    .Items(I).SubItems.Add(15).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    If MainForm.RSS.Item("hmgmMin") IsNot DBNull.Value Then S = MainForm.RSS.Item("hmgmMin")
                    .Items(I).SubItems.Add(16).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    If MainForm.RSS.Item("hmpcsMin") IsNot DBNull.Value Then S = MainForm.RSS.Item("hmpcsMin")
                    .Items(I).SubItems.Add(17).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    If MainForm.RSS.Item("hmperMin") IsNot DBNull.Value Then S = MainForm.RSS.Item("hmperMin")
                    .Items(I).SubItems.Add(18).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    If MainForm.RSS.Item("Rno") IsNot DBNull.Value Then S = MainForm.RSS.Item("Rno")
                    ' Rno is shown as Val(S) with no zero test, so a null Rno shows "0" rather
                    ' than a blank.
                    .Items(I).SubItems.Add(19).Text = Val(S)
                    S = ""
                    If MainForm.RSS.Item("WasfixMax") IsNot DBNull.Value Then S = MainForm.RSS.Item("WasfixMax")
                    .Items(I).SubItems.Add(20).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.000"))
                    S = ""
                    If MainForm.RSS.Item("WasgmMax") IsNot DBNull.Value Then S = MainForm.RSS.Item("WasgmMax")
                    .Items(I).SubItems.Add(21).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.000"))
                    S = ""
                    If MainForm.RSS.Item("WaspcsMax") IsNot DBNull.Value Then S = MainForm.RSS.Item("WaspcsMax")
                    .Items(I).SubItems.Add(22).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.000"))
                    S = ""
                    If MainForm.RSS.Item("WasperMax") IsNot DBNull.Value Then S = MainForm.RSS.Item("WasperMax")
                    .Items(I).SubItems.Add(23).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.000"))
                    S = ""
                    If MainForm.RSS.Item("mcfixMax") IsNot DBNull.Value Then S = MainForm.RSS.Item("mcfixMax")
                    .Items(I).SubItems.Add(24).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    If MainForm.RSS.Item("mcgmMax") IsNot DBNull.Value Then S = MainForm.RSS.Item("mcgmMax")
                    .Items(I).SubItems.Add(25).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    If MainForm.RSS.Item("mcpcsMax") IsNot DBNull.Value Then S = MainForm.RSS.Item("mcpcsMax")
                    .Items(I).SubItems.Add(26).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    If MainForm.RSS.Item("mcperMax") IsNot DBNull.Value Then S = MainForm.RSS.Item("mcperMax")
                    .Items(I).SubItems.Add(27).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))

                    S = ""
                    If MainForm.RSS.Item("hmfixMax") IsNot DBNull.Value Then S = MainForm.RSS.Item("hmfixMax")
                    .Items(I).SubItems.Add(28).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    If MainForm.RSS.Item("hmgmMax") IsNot DBNull.Value Then S = MainForm.RSS.Item("hmgmMax")
                    .Items(I).SubItems.Add(29).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    If MainForm.RSS.Item("hmpcsMax") IsNot DBNull.Value Then S = MainForm.RSS.Item("hmpcsMax")
                    .Items(I).SubItems.Add(30).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    If MainForm.RSS.Item("hmperMax") IsNot DBNull.Value Then S = MainForm.RSS.Item("hmperMax")
                    .Items(I).SubItems.Add(31).Text = IIf(Val(S) = "0", "", Format(Val(S), "0.00"))
                    S = ""
                    I = I + 1
                Loop
            End With
            ' After the grid is filled, procode is rebuilt from the checked product codes whatever
            ' the sub-product choice was. This is the value the field holds when control passes to
            ' the size list.
            procode = ""
            For I As Integer = 0 To LstProduct.Items.Count - 1
                If LstProduct.GetItemChecked(I) Then
                    chk = True
                    If UCase(Trim(LstProduct.Items(I))) <> "ALL" Then
                        If Trim(procode) <> "" Then
                            procode = procode & ","
                        End If
                        procode = procode & Val(Trim(Mid(LstProduct.Items(I), InStr(Trim(LstProduct.Items(I)), "`") + 1)))
                    End If
                End If
            Next

            ' FillCheckedListBox receives the size query, MainCon and "ALL", and its result
            ' replaces LstSize. Sizes whose active flag is 'N' are left out.
            LstSize = FillCheckedListBox(LstSize, "select SizeName Name,SizeCode Code from sizemaster where isnull(active,'')<>'N' order by SizeName", MainCon, "ALL")

            ' Two rows or fewer means ALL plus at most one size. In that case ALL is checked and
            ' LstSize_KeyDown is called with this same Enter event to skip the step; otherwise
            ' focus moves to LstSize for the user to choose.
            If LstSize.Items.Count <= 2 Then
                LstSize.SetItemCheckState(0, CheckState.Checked)
                LstSize_KeyDown(LstSize, e)
            Else
                LstSize.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' For F1, procode is still empty from the reset at entry, so this loop yields only the
            ' checked product codes, for example "3,7".
            For I As Integer = 0 To LstProduct.Items.Count - 1
                If LstProduct.GetItemChecked(I) Then
                    chk = True
                    If UCase(Trim(LstProduct.Items(I))) <> "ALL" Then
                        If Trim(procode) <> "" Then
                            procode = procode & ","
                        End If
                        procode = procode & Val(Trim(Mid(LstProduct.Items(I), InStr(Trim(LstProduct.Items(I)), "`") + 1)))
                    End If
                End If
            Next
            ' When the first product row is highlighted or no product code is listed, every
            ' active sub-product is loaded and procode is ignored.
            If LstProduct.GetSelected(0) = True Or Trim(procode) = "" Then
                LstSubProduct = FillCheckedListBox(LstSubProduct, "select SubProName Name,SubCode Code from subProduct where isnull(active,'')<>'N' order by SubProName", MainCon, "ALL")
            Else
                ' The product codes go straight into the in() clause, so the rebuilt list offers
                ' only active sub-products of the checked products, again headed by ALL.
                LstSubProduct = FillCheckedListBox(LstSubProduct, "select SubProName Name,SubCode Code from subProduct where Procode in(" & Trim(procode) & ") and isnull(active,'')<>'N' order by SubProName", MainCon, "ALL")
            End If

        End If
    End Sub
End Class
