' Handles keys pressed on the product checklist of a form that keeps minimum and maximum wastage,
' MC and HM charges. Enter turns the ticked products into a comma-separated code list in procode,
' shows their names, reloads the sub-product checklist from that list and fills the LstAdd grid
' with the matching HMMCWastageS rows. F1 reloads the product checklist. F3 asks for confirmation
' and then, inside one transaction on TranCon, writes the four HM boxes into the maximum HM
' charges of the ticked products and parties, and optionally into stock rows. The procode and chk
' values, the MainForm.RSS and rss readers and the StrSql, StrSqlT and TRANS objects are held
' outside this method, and their state carries across calls.
Imports System.Data.SqlClient
Partial Public Class FrmHmchargesMinMax
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each key starts by clearing procode, so after F1 or F3 it stays empty until the next Enter
    ''' rebuilds it from the ticks.
    ''' </summary>
    Private Sub LstProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProduct.KeyDown
        Dim I As Integer
        Dim J As Integer
        Dim cn As String
        procode = ""
        If e.KeyCode = Keys.Enter Then
            I = 0
            ' Clear on a ListView removes its columns as well as its rows, so the single Product
            ' column has to be added again on every Enter.
            With ListProduct
                .Clear()
                .Items.Clear()
                .Columns.Add("Product", 500)
                ' Item 0 is the all-products entry. When it is ticked, the other ticks are not
                ' listed here and only "ALL" is shown.
                If (LstProduct.GetItemChecked(0)) Then
                    .Items.Add("ALL")
                Else
                    For I = 1 To LstProduct.Items.Count - 1
                        If LstProduct.GetItemChecked(I) Then
                            ' Each entry is read as name, backtick, code, and the name is the text
                            ' before the backtick, so "RING`12" is shown as "RING".
                            ListProduct.Items.Add(Mid(Trim(LstProduct.Items(I)), 1, InStr(Trim(LstProduct.Items(I)), "`") - 1))
                        End If
                    Next
                End If
            End With
            ' chk records whether anything at all is ticked, item 0 included.
            chk = False
            With LstProduct
                For J = 0 To .Items.Count - 1
                    If LstProduct.GetItemChecked(J) Then
                        chk = True
                        If UCase(Trim(.Items(J))) <> "ALL" Then
                            If Trim(procode) <> "" Then procode = procode + ","
                            ' The code is the numeric value after the backtick, joined with
                            ' commas. Ticking "RING`12" and "CHAIN`7" gives procode "12,7" for the
                            ' SQL IN lists below. An entry whose trimmed text is exactly ALL adds
                            ' nothing.
                            procode = procode & Val(Trim(Mid((.Items(J)), InStr(Trim(.Items(J)), "`") + 1)))
                        End If
                    End If
                Next
                ' With nothing ticked, item 0 is ticked so that the list shows the all-products
                ' state that matches the unfiltered queries that follow.
                If chk = False Then .SetItemCheckState(0, CheckState.Checked)

                ' Item 0 selected, or no product code listed, loads every sub-product; otherwise
                ' the checked products filter the list.
                If .GetSelected(0) Or Trim(procode) = "" Then
                    ' The control reference is replaced by what FillCheckedListBox returns, and
                    ' "ALL" goes in the same argument slot where F1 passes "ALL PRODUCT".
                    LstSubProduct = FillCheckedListBox(LstSubProduct, "select SubProName Name,SubCode Code from subProduct where isnull(active,'')<>'N' order by SubProName", MainCon, "ALL")
                Else
                    LstSubProduct = FillCheckedListBox(LstSubProduct, "select SubProName Name,SubCode Code from subProduct where Procode in(" & Trim(procode) & ") and isnull(active,'')<>'N' order by SubProName", MainCon, "ALL")
                End If
            End With
            Dim Rs As Integer
            cn = ""
            With LstAdd
                ' Rows and columns are both dropped here, so the 33 columns are rebuilt on every
                ' Enter and item indexes restart at zero, which the Rs counter below relies on.
                .Clear()
                ' Zero-width columns are hidden but still hold values: RefNo and every Fix, GM and
                ' Pcs column. Only the Per column of each MIN and MAX group is visible, along with
                ' the party, sub-product, size, tag type, branch, weight range and RNo.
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
                ' RNo sits between the twelve MIN columns and the twelve MAX columns. The reading
                ' loop fills sub-items in exactly this order.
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
                ' Names come from correlated top 1 subqueries, so a missing master row gives NULL
                ' instead of dropping the charge row. Rows with de='Y' are left out, and a NULL de
                ' counts as not flagged.
                cn = "select (select top 1 CusName from Customer where cuscode=D.cuscode) PartyName,(select top 1 SubProName from SubProduct where Subcode=D.Subcode) SubProName,(select top 1 SizeName from Sizemaster where Sizecode=D.Sizecode) SizeName,(select top 1 Type from TagType where TagTypecode=D.TagType) TagTypeName,(select top 1 Branch from Branch where Branchcode=D.Branch) Branch,* from HMMCWastageS D where isnull(de,'')<>'Y' "
                ' This uses the same rule as the sub-product list: item 0 highlighted or no codes
                ' leaves the query unfiltered. Otherwise the procode text goes directly into the
                ' IN list, and rows are ordered by fromweight.
                If LstProduct.GetSelected(0) = True Or Trim(procode) = "" Then
                Else
                    cn = cn & " and d.Procode in(" & Trim(procode) & ") "
                End If
                cn = cn & " order by fromweight"
                ' SKDATA returns a reader on MainCon, which stays in MainForm.RSS and is read row
                ' by row below.
                MainForm.RSS = SKDATA((cn), MainCon)
                Rs = 0
                Do While MainForm.RSS.Read
                    ' Each row adds one ListView item with RefNo as its text. Rs is that item's
                    ' index because the list was emptied first and exactly one item is added per
                    ' pass.
                    .Items.Add(IIf(MainForm.RSS.Item("RefNo") & "" = "", "", Trim(MainForm.RSS.Item("Refno") & "")))
                    cn = ""
                    If MainForm.RSS.Item("PartyName") IsNot DBNull.Value Then cn = MainForm.RSS.Item("PartyName")
                    ' SubItems.Add takes the number only as placeholder text, which .Text
                    ' overwrites at once. The numbers count the sub-items and must follow the
                    ' column order. Each field passes through cn, reset to "" first, so a NULL
                    ' shows as blank.
                    .Items(Rs).SubItems.Add(0).Text = Trim(cn)

                    cn = ""
                    If MainForm.RSS.Item("SubProName") IsNot DBNull.Value Then cn = MainForm.RSS.Item("SubProName")
                    .Items(Rs).SubItems.Add(1).Text = Trim(cn)

                    cn = ""
                    If MainForm.RSS.Item("SizeName") IsNot DBNull.Value Then cn = MainForm.RSS.Item("SizeName")
                    .Items(Rs).SubItems.Add(2).Text = Trim(cn)

                    cn = ""
                    If MainForm.RSS.Item("TagTypeName") IsNot DBNull.Value Then cn = MainForm.RSS.Item("TagTypeName")
                    .Items(Rs).SubItems.Add(3).Text = Trim(cn)

                    cn = ""
                    If MainForm.RSS.Item("Branch") IsNot DBNull.Value Then cn = MainForm.RSS.Item("Branch")
                    .Items(Rs).SubItems.Add(4).Text = Trim(cn)

                    cn = ""
                    If MainForm.RSS.Item("fromweight") IsNot DBNull.Value Then cn = MainForm.RSS.Item("fromweight")
                    ' Val(cn) = "0" compares as numbers, so both zero and NULL display blank.
                    ' Weights and wastage values use three decimals, so 12.5 shows as "12.500".
                    .Items(Rs).SubItems.Add(5).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.000"))

                    cn = ""
                    If MainForm.RSS.Item("toweight") IsNot DBNull.Value Then cn = MainForm.RSS.Item("toweight")
                    .Items(Rs).SubItems.Add(6).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.000"))

                    cn = ""
                    If MainForm.RSS.Item("WasfixMin") IsNot DBNull.Value Then cn = MainForm.RSS.Item("WasfixMin")
                    .Items(Rs).SubItems.Add(7).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.000"))

                    cn = ""
                    If MainForm.RSS.Item("WasgmMin") IsNot DBNull.Value Then cn = MainForm.RSS.Item("WasgmMin")
                    .Items(Rs).SubItems.Add(8).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.000"))

                    cn = ""
                    If MainForm.RSS.Item("WaspcsMin") IsNot DBNull.Value Then cn = MainForm.RSS.Item("WaspcsMin")
                    .Items(Rs).SubItems.Add(9).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.000"))

                    cn = ""
                    If MainForm.RSS.Item("WasperMin") IsNot DBNull.Value Then cn = MainForm.RSS.Item("WasperMin")
                    .Items(Rs).SubItems.Add(10).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.000"))

                    cn = ""
                    If MainForm.RSS.Item("mcfixMin") IsNot DBNull.Value Then cn = MainForm.RSS.Item("mcfixMin")
                    ' MC and HM values use two decimals, so 3.456 shows as "3.46".
                    .Items(Rs).SubItems.Add(11).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("mcgmMin") IsNot DBNull.Value Then cn = MainForm.RSS.Item("mcgmMin")
                    .Items(Rs).SubItems.Add(12).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("mcpcsMin") IsNot DBNull.Value Then cn = MainForm.RSS.Item("mcpcsMin")
                    .Items(Rs).SubItems.Add(13).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("mcperMin") IsNot DBNull.Value Then cn = MainForm.RSS.Item("mcperMin")
                    .Items(Rs).SubItems.Add(14).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("hmfixMin") IsNot DBNull.Value Then cn = MainForm.RSS.Item("hmfixMin")
                    .Items(Rs).SubItems.Add(15).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("hmgmMin") IsNot DBNull.Value Then cn = MainForm.RSS.Item("hmgmMin")
                    .Items(Rs).SubItems.Add(16).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("hmpcsMin") IsNot DBNull.Value Then cn = MainForm.RSS.Item("hmpcsMin")
                    .Items(Rs).SubItems.Add(17).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("hmperMin") IsNot DBNull.Value Then cn = MainForm.RSS.Item("hmperMin")
                    .Items(Rs).SubItems.Add(18).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("Rno") IsNot DBNull.Value Then cn = MainForm.RSS.Item("Rno")
                    ' RNo is shown as a plain number with no blanking, so a NULL RNo shows as "0".
                    .Items(Rs).SubItems.Add(19).Text = Val(cn)

                    cn = ""
                    If MainForm.RSS.Item("WasfixMax") IsNot DBNull.Value Then cn = MainForm.RSS.Item("WasfixMax")
                    ' The MAX group repeats the MIN pattern field for field, with the same decimal
                    ' places: three for wastage and two for MC and HM.
                    .Items(Rs).SubItems.Add(20).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.000"))

                    cn = ""
                    If MainForm.RSS.Item("WasgmMax") IsNot DBNull.Value Then cn = MainForm.RSS.Item("WasgmMax")
                    .Items(Rs).SubItems.Add(21).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.000"))

                    cn = ""
                    If MainForm.RSS.Item("WaspcsMax") IsNot DBNull.Value Then cn = MainForm.RSS.Item("WaspcsMax")
                    .Items(Rs).SubItems.Add(22).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.000"))

                    cn = ""
                    If MainForm.RSS.Item("WasperMax") IsNot DBNull.Value Then cn = MainForm.RSS.Item("WasperMax")
                    .Items(Rs).SubItems.Add(23).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.000"))

                    cn = ""
                    If MainForm.RSS.Item("mcfixMax") IsNot DBNull.Value Then cn = MainForm.RSS.Item("mcfixMax")
                    .Items(Rs).SubItems.Add(24).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("mcgmMax") IsNot DBNull.Value Then cn = MainForm.RSS.Item("mcgmMax")
                    .Items(Rs).SubItems.Add(25).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("mcpcsMax") IsNot DBNull.Value Then cn = MainForm.RSS.Item("mcpcsMax")
                    .Items(Rs).SubItems.Add(26).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("mcperMax") IsNot DBNull.Value Then cn = MainForm.RSS.Item("mcperMax")
                    .Items(Rs).SubItems.Add(27).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("hmfixMax") IsNot DBNull.Value Then cn = MainForm.RSS.Item("hmfixMax")
                    .Items(Rs).SubItems.Add(28).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("hmgmMax") IsNot DBNull.Value Then cn = MainForm.RSS.Item("hmgmMax")
                    .Items(Rs).SubItems.Add(29).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("hmpcsMax") IsNot DBNull.Value Then cn = MainForm.RSS.Item("hmpcsMax")
                    .Items(Rs).SubItems.Add(30).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    If MainForm.RSS.Item("hmperMax") IsNot DBNull.Value Then cn = MainForm.RSS.Item("hmperMax")
                    .Items(Rs).SubItems.Add(31).Text = IIf(Val(cn) = "0", "", Format(Val((cn)), "0.00"))

                    cn = ""
                    ' Rs moves to the next item's index. The loop ends when the reader has no more
                    ' rows.
                    Rs = Rs + 1
                Loop
            End With

            ' Focus moves to the sub-product list that was just refilled.
            LstSubProduct.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' F1 only refills the product checklist with active products. It does not touch
            ' procode beyond the reset at the top, nor the grids.
            LstProduct = FillCheckedListBox(LstProduct, "select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' order by ProName", MainCon, "ALL PRODUCT")
        ElseIf e.KeyCode = Windows.Forms.Keys.F3 Then
            ' Answering No skips all database work. The second button, No, is the default.
            If MsgBox("Do You Want UpDate HM Charges ", vbDefaultButton2 + vbQuestion + vbYesNo, "S.Solsatro") = MsgBoxResult.Yes Then
                Dim PP As Integer

                PP = 0
                ' From here any runtime error jumps to AAA. A Yes answer there resumes at label
                ' 30, which reruns everything from this point on.
                On Error GoTo AAA
30:
                ' ExitPur tells AAA whether there is a transaction to roll back. It is 0 until
                ' BeginTransaction succeeds and 1 after that.
                Dim ExitPur As Integer
                ExitPur = 0

                rss = SKDATA("select * from bcontrol", TranCon)
                If Not rss.IsClosed Then rss.Close()

                StrSql = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
                ' State is nonzero for any state other than Closed, so the connection is closed
                ' when open and then reopened. The query results are discarded.
                If StrSql.Connection.State Then StrSql.Connection.Close()
                StrSql.Connection.Open()
                StrSql.ExecuteNonQuery()

                StrSqlT = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
                ' This second command shares TranCon, so the connection is closed and opened once
                ' more and ends open, ready for BeginTransaction.
                If StrSqlT.Connection.State Then StrSqlT.Connection.Close()
                StrSqlT.Connection.Open()
                StrSqlT.ExecuteNonQuery()

                ' Every later StrSqlT statement is tied to TRANS, so the RefNo write and all
                ' charge updates commit or roll back together.
                TRANS = TranCon.BeginTransaction
                ExitPur = 1
                ' The BControl row is read from TRANDB over MainCon, outside the transaction. The
                ' ExecuteNonQuery result is discarded, and ExecuteReader runs the query again to
                ' get the row.
                StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
                If StrSql.Connection.State Then StrSql.Connection.Close()
                StrSql.Connection.Open()
                StrSql.ExecuteNonQuery()
                rss = StrSql.ExecuteReader
                Dim RNo As Double
                Dim YearCh As String
                RNo = 0
                YearCh = ""
                ' Only the first row is read, and a NULL RefNo leaves RNo at 0.
                If rss.Read Then
                    If rss.Item("RefNo") IsNot DBNull.Value Then RNo = rss.Item("RefNo")
                    YearCh = IIf(rss.Item("YearControl") & "" = "", "", rss.Item("YearControl"))
                End If
                If Not rss.IsClosed Then rss.Close()
                StrSqlT = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
                StrSqlT.Transaction = TRANS
                ' The RefNo just read is written back unchanged into Bcontrol over TranCon, inside
                ' the transaction.
                StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RNo
                StrSqlT.ExecuteNonQuery()
                ' @Edistaff is added once, after that first statement, and stays on StrSqlT while
                ' CommandText is replaced. Every update below therefore stamps the user code from
                ' MainForm.lblusercode.
                StrSqlT.Parameters.AddWithValue("@Edistaff", Trim(MainForm.lblusercode.Text))
                '---------------------------------------------------------------------------
                For I = 1 To LstProduct.Items.Count - 1
                    ' The loop starts at 1, so the all-products entry is never used as a code. If
                    ' only item 0 is ticked, no product is updated.
                    If LstProduct.GetItemChecked(I) Then
                        ' Each product is updated for every ticked party, or for every party when
                        ' ALL PARTY or none is ticked, as leaving the party list ticks ALL. Only the
                        ' four HM fields change, and the MC and wastage boxes are not read. Editime
                        ' is not zero-padded, so 9h 5m 3s is stored as "9:5:3".
                        For J = 1 To LstParty.Items.Count - 1
                            If LstParty.GetItemChecked(J) = True Or LstParty.GetItemChecked(0) = True Or LstParty.CheckedItems.Count = 0 Then
                                ' Val turns an empty or non-numeric box into 0, so a blank box
                                ' sets that maximum to zero. The party code is the value after the
                                ' backtick, compared through isnull(CusCode,0), so rows without a
                                ' party match code 0. Sub-products are chosen by the product code,
                                ' not by the sub-product checklist.
                                StrSqlT.CommandText = "update " & MAINDB & ".dbo.HMMCWastageS set HMperMax=" & Val(TxtHMper.Text) & ",HMfixMax=" & Val(TxtHMfix.Text) & ",HMpcsMax=" & Val(TxtHMpcs.Text) & ",HMgmMax=" & Val(TxtHMgm.Text) & ",Edi='Y',Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y'   and isnull(CusCode,0)=" & Val(Trim(Mid(LstParty.Items(J), InStr(Trim(LstParty.Items(J)), "`") + 1))) & " and SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode=" & Val(Trim(Mid(LstProduct.Items(I), InStr(Trim(LstProduct.Items(I)), "`") + 1))) & ")"
                                StrSqlT.ExecuteNonQuery()
                            End If
                        Next
                        ' Stock rows are updated once per ticked product, with no party filter.
                        If ChkStockUpDate.Checked Then
                            ' In Taged, only rows whose IDate is NULL or empty change. The HM
                            ' values go into the plain HMPer, HMFix, HMPcs and HMGm columns.
                            StrSqlT.CommandText = "update Taged set HMPer=" & Val(TxtHMper.Text) & ",HMFix=" & Val(TxtHMfix.Text) & ",HMPcs=" & Val(TxtHMpcs.Text) & ",HMGm=" & Val(TxtHMgm.Text) & ",Edi='Y',Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(IDate,'')=''  and SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode=" & Val(Trim(Mid(LstProduct.Items(I), InStr(Trim(LstProduct.Items(I)), "`") + 1))) & ")"
                            StrSqlT.ExecuteNonQuery()
                            ' In NonTaged, only rows with RecIss 'R' change. Both stock tables are
                            ' named without a database, so they resolve in TranCon's database,
                            ' while HMMCWastageS and SubProduct are taken from MAINDB.
                            StrSqlT.CommandText = "update NonTaged set HMPer=" & Val(TxtHMper.Text) & ",HMFix=" & Val(TxtHMfix.Text) & ",HMPcs=" & Val(TxtHMpcs.Text) & ",HMGm=" & Val(TxtHMgm.Text) & ",Edi='Y',Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(RecIss,'')='R'  and SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode=" & Val(Trim(Mid(LstProduct.Items(I), InStr(Trim(LstProduct.Items(I)), "`") + 1))) & ")"
                            StrSqlT.ExecuteNonQuery()

                        End If

                    End If
                Next

' A run without errors also falls through to this label, so Err.Description decides between
' committing and error handling.
AAA:
                If Trim(Err.Description) <> "" Then
                    ' Yes rolls back any open transaction, clears the description and resumes at
                    ' 30, which retries the whole update with fresh connections and a new
                    ' transaction.
                    If MsgBox(Err.Description + "Are You Continue", vbYesNo) = vbYes Then
                        If ExitPur = 1 Then TRANS.Rollback()
                        Err.Description = "" : Resume 30
                    Else
                        ' No rolls back any open transaction and leaves the form's boxes as they
                        ' were, so the values can be corrected and F3 pressed again.
                        If ExitPur = 1 Then TRANS.Rollback()
                        Err.Description = ""
                    End If
                Else
                    ' The commit happens only on the error-free path. Then every charge box and
                    ' the rate box are cleared, not only the HM boxes that were saved.
                    TRANS.Commit()
                    MsgBox("Saved", +VbMsgBoxSetForeground + vbInformation, "S.Solsatro")
                    TxtMCfix.Text = ""
                    TxtMCgm.Text = ""
                    TxtMCpcs.Text = ""
                    TxtMCper.Text = ""

                    TxtHMfix.Text = ""
                    TxtHMgm.Text = ""
                    TxtHMpcs.Text = ""
                    TxtHMper.Text = ""

                    TxtWasFix.Text = ""
                    TxtWasgm.Text = ""
                    TxtWasPcs.Text = ""
                    TxtWasPer.Text = ""

                    TxtRate.Text = ""
                End If
            End If
        End If
    End Sub

End Class
