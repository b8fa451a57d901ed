' Saves minimum and maximum making, hallmark and wastage charges for every combination of checked
' party, product, sub-product, size, branch and tag type, each limited to one weight band. SAVE
' checks that every list has a checked item and asks for confirmation. It then reads the reference
' counter and year control from BControl and opens one transaction on TranCon. Inside it, each
' combination marks overlapping HMMCWastageS rows with de='Y' and inserts a fresh row with the
' next RefNo. The err99 block then commits, rolls back, or rolls back and retries from Label1, and
' on success readies the form for the next band.
Imports System.Data.SqlClient
Partial Public Class FrmHmchargesMinMax
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works only through the shared StrSqlT command and TRANS transaction, so every delete-mark,
    ''' insert and counter write commits or rolls back as one unit. Item 0 of each list acts as an
    ''' "all" switch: a row passes its loop when it is checked itself or when item 0 is checked.
    ''' </summary>
    Private Sub SAVE()
        ' The flag is reset on every save and then read again from the parameter table. Trim and
        ' UCase mean that a stored " y " counts as "Y" and turns on product-level rows. Any other
        ' text leaves sub-product rows on.
        SubProductWiseWastage = False
        If UCase(Trim(SKPARAMCONTROL("SUBPRODUCTWISEWASTAGE", "PARAMTEXT"))) = "Y" Then SubProductWiseWastage = True

        ' Each guard shows a message, moves focus to the empty list and returns before the
        ' confirmation prompt and before any database work. The sub-product list must have a check
        ' even when SubProductWiseWastage is True and its items are not read.
        If LstParty.CheckedItems.Count <= 0 Then MsgBox("Invalid Party") : LstParty.Focus() : Exit Sub
        If LstProduct.CheckedItems.Count <= 0 Then MsgBox("Invalid Product") : LstProduct.Focus() : Exit Sub
        If LstSubProduct.CheckedItems.Count <= 0 Then MsgBox("Invalid SubProduct") : LstSubProduct.Focus() : Exit Sub
        If LstSize.CheckedItems.Count <= 0 Then MsgBox("Invalid Size") : LstSize.Focus() : Exit Sub
        If LstBranch.CheckedItems.Count <= 0 Then MsgBox("Invalid Branch") : LstBranch.Focus() : Exit Sub
        If LstTagType.CheckedItems.Count <= 0 Then MsgBox("Invalid TagType") : LstTagType.Focus() : Exit Sub
        Dim LastAdNo As Integer = 0
        Dim I, K, J As Integer
        Dim L, o, p As Integer
        ' Holds the counter read from BControl. It is raised by one before every insert and
        ' written back at the end.
        Dim RefNo As Double
        Dim StkUpDate As Boolean = False
        ' Answering No leaves the form and database untouched.
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M.Arun") = vbNo Then Exit Sub
        If ChkStockUpDate.Checked = True Then StkUpDate = True
        ' From here any runtime error jumps to err99. Normal flow also falls into err99 after the
        ' last update, with an empty Err.Description, and that is the commit path.
        On Error GoTo err99
        ' Tells err99 whether TRANS has been begun, so Rollback is only called on a transaction
        ' that exists. It is set to 0 at Label1 on every retry and to 1 right after
        ' BeginTransaction.
        Dim AssignNo As Integer
' Resume Label1 in the handler restarts the whole save here: it reopens the connection, starts a
' new transaction and re-reads the counter.
Label1:
        AssignNo = 0
        rss = SKDATA("select * from bcontrol", TranCon)
        ' The reader is closed at once so that no open reader stays on TranCon before the
        ' connection is reopened and a transaction is begun on it.
        If Not rss.IsClosed Then rss.Close()

        StrSql = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
        ' State 0 is ConnectionState.Closed, so any other state is closed first. The Open that
        ' follows then always starts from a closed connection.
        If StrSql.Connection.State <> 0 Then StrSql.Connection.Close()
        StrSql.Connection.Open()
        StrSql.ExecuteNonQuery()

        StrSqlT = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
        ' StrSqlT uses the same TranCon as StrSql, so this closes and reopens that one connection
        ' again just before BeginTransaction.
        If StrSqlT.Connection.State <> 0 Then StrSqlT.Connection.Close()
        StrSqlT.Connection.Open()
        StrSqlT.ExecuteNonQuery()

        ' Every statement on TranCon from here must carry this transaction, which is why
        ' StrSqlT.Transaction is set below.
        TRANS = TranCon.BeginTransaction
        AssignNo = 1
        ' The counter is read through MainCon from TRANDB, so this read runs outside TRANS.
        StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        If StrSql.Connection.State <> 0 Then StrSql.Connection.Close()
        StrSql.Connection.Open()
        StrSql.ExecuteNonQuery()
        rss = StrSql.ExecuteReader
        ' With no BControl row or a null RefNo, numbering starts at 0, so the first inserted row
        ' gets RefNo 1.
        RefNo = 0
        Dim YearControl As String
        YearControl = ""
        If rss.Read Then
            If rss("RefNo") IsNot System.DBNull.Value Then
                RefNo = rss("RefNo")
            End If
            ' Joining with "" turns a DBNull into "", so a null YearControl is stored as an empty
            ' string instead of raising an error.
            YearControl = IIf((rss("YearControl") & "") = "", "", rss("YearControl"))
        End If
        If Not rss.IsClosed Then rss.Close()

        ' One command object serves every later statement; only CommandText changes. The @destaff
        ' and @yearcontrol parameters stay bound across those changes, so any statement can
        ' reference them.
        StrSqlT = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
        StrSqlT.Transaction = TRANS
        ' @destaff is the trimmed user code from the main form. It is written into every row that
        ' the updates below mark as deleted.
        StrSqlT.Parameters.AddWithValue("@destaff", Trim(MainForm.lblusercode.Text))
        StrSqlT.Parameters.AddWithValue("@yearcontrol", YearControl)
        ' Writes the value just read back into Bcontrol inside TRANS, before any HMMCWastageS
        ' change. The name has no database prefix, so it targets TranCon's current database, while
        ' the read used TRANDB by name.
        StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RefNo
        StrSqlT.ExecuteNonQuery()

        ' The party loop starts at 1, so item 0 is never saved as a party itself. With items 0 to
        ' 3 and item 0 checked, parties 1, 2 and 3 are all processed. With only item 2 checked,
        ' only party 2 is processed.
        For I = 1 To LstParty.Items.Count - 1
            If LstParty.GetItemChecked(I) = True Or LstParty.GetItemChecked(0) = True Then
                ' Products follow the same rule as parties: the loop starts at 1 and item 0
                ' selects everything.
                For J = 1 To LstProduct.Items.Count - 1
                    If LstProduct.GetItemChecked(J) = True Or LstProduct.GetItemChecked(0) = True Then


                        ' When True, one row is written per product with SubCode 0 and the
                        ' sub-product list is not read. When False, one row is written per checked
                        ' sub-product under each checked product.
                        If SubProductWiseWastage = True Then
                            ' The size loop starts at 0, so when item 0 is checked it is processed
                            ' too, and its code is parsed like any other item. With sizes 0 to 2
                            ' and item 0 checked, three rows are written for o = 0, 1 and 2.
                            For o = 0 To LstSize.Items.Count - 1
                                If LstSize.GetItemChecked(o) = True Or LstSize.GetItemChecked(0) = True Then
                                    ' Branches start at 1 like parties, so item 0 is only a switch
                                    ' here.
                                    For l = 1 To LstBranch.Items.Count - 1
                                        If LstBranch.GetItemChecked(l) = True Or LstBranch.GetItemChecked(0) = True Then
                                            ' Tag types start at 0 like sizes, so item 0 gets its
                                            ' own row when checked.
                                            For p = 0 To LstTagType.Items.Count - 1
                                                If LstTagType.GetItemChecked(p) = True Or LstTagType.GetItemChecked(0) = True Then
                                                    ' Each code is the number after the first backtick
                                                    ' in an item's text. For "Gold `12", InStr gives 6
                                                    ' and Mid from 7 gives "12", so the code is 12; with
                                                    ' no backtick, InStr gives 0, Mid takes the whole
                                                    ' text and Val reads only leading digits. This first
                                                    ' update marks rows with the same keys and exactly
                                                    ' the same band; null size, customer and tag type
                                                    ' compare as 0, and no SubCode filter means every
                                                    ' sub-product row of the product matches.
                                                    StrSqlT.CommandText = "update " & MAINDB & ".dbo.HMMCWastageS set de='Y',destaff=@destaff,dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(l), InStr(Trim(LstBranch.Items(l)), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(o), InStr(Trim(LstSize.Items(o)), "`") + 1))) & " and Procode=" & Val(Trim(Mid(LstProduct.Items(j), InStr(Trim(LstProduct.Items(j)), "`") + 1))) & "  and isnull(CusCode,0)=" & Val(Trim(Mid(LstParty.Items(I), InStr(Trim(LstParty.Items(I)), "`") + 1))) & " and FromWeight=" & Val(TxtFrWt.Text) & " and ToWeight=" & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(p), InStr(Trim(LstTagType.Items(p)), "`") + 1)))
                                                    StrSqlT.ExecuteNonQuery()
                                                    ' The second pass marks rows whose band contains the
                                                    ' new From weight. For example, an existing 10–20
                                                    ' band is marked by a new 15–30 band because 15 lies
                                                    ' between 10 and 20.
                                                    StrSqlT.CommandText = "update " & MAINDB & ".dbo.HMMCWastageS set de='Y',destaff=@destaff,dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(l), InStr(Trim(LstBranch.Items(l)), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(o), InStr(Trim(LstSize.Items(o)), "`") + 1))) & " and Procode=" & Val(Trim(Mid(LstProduct.Items(j), InStr(Trim(LstProduct.Items(j)), "`") + 1))) & "  and isnull(CusCode,0)=" & Val(Trim(Mid(LstParty.Items(I), InStr(Trim(LstParty.Items(I)), "`") + 1))) & " and " & Val(TxtFrWt.Text) & " between FromWeight and ToWeight and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(p), InStr(Trim(LstTagType.Items(p)), "`") + 1)))
                                                    StrSqlT.ExecuteNonQuery()
                                                    ' The third pass marks rows whose band contains the
                                                    ' new To weight. For example, a new 5–12 band marks
                                                    ' an existing 10–20 band. An existing band lying
                                                    ' strictly inside the new one, such as 12–14 within
                                                    ' 10–20, matches none of the three passes.
                                                    StrSqlT.CommandText = "update " & MAINDB & ".dbo.HMMCWastageS set de='Y',destaff=@destaff,dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(l), InStr(Trim(LstBranch.Items(l)), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(o), InStr(Trim(LstSize.Items(o)), "`") + 1))) & " and Procode=" & Val(Trim(Mid(LstProduct.Items(j), InStr(Trim(LstProduct.Items(j)), "`") + 1))) & "  and isnull(CusCode,0)=" & Val(Trim(Mid(LstParty.Items(I), InStr(Trim(LstParty.Items(I)), "`") + 1))) & " and " & Val(TxtToWt.Text) & " between FromWeight and ToWeight and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(p), InStr(Trim(LstTagType.Items(p)), "`") + 1)))
                                                    StrSqlT.ExecuteNonQuery()
                                                    'SubCode
                                                    StrColumn = "CusCode," : StrInsert = Val(Trim(Mid(LstParty.Items(I), InStr(Trim(LstParty.Items(I)), "`") + 1))) & ","
                                                    ' StrColumn and StrInsert grow in step, so each
                                                    ' value must be appended in the same statement as
                                                    ' its column name. Weights and wastage figures are
                                                    ' formatted to three decimals and rates and charges
                                                    ' to two: "12.5" becomes "12.500", and empty text
                                                    ' becomes 0.000.
                                                    StrColumn = StrColumn & "FromWeight," : StrInsert = StrInsert & Format(Val(TxtFrWt.Text), "0.000") & ","
                                                    StrColumn = StrColumn & "ToWeight," : StrInsert = StrInsert & Format(Val(TxtToWt.Text), "0.000") & ","
                                                    StrColumn = StrColumn & "RateMax," : StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","
                                                    StrColumn = StrColumn & "ProCode," : StrInsert = StrInsert & Val(Trim(Mid(LstProduct.Items(J), InStr(Trim(LstProduct.Items(J)), "`") + 1))) & ","
                                                    ' In product-level mode the row carries SubCode 0
                                                    ' instead of a sub-product code.
                                                    StrColumn = StrColumn & "SubCode," : StrInsert = StrInsert & "0" & ","
                                                    StrColumn = StrColumn & "MCperMin," : StrInsert = StrInsert & Format(Val(TxtMcPerMin.Text), "0.00") & ","
                                                    StrColumn = StrColumn & "MCfixMax," : StrInsert = StrInsert & Format(Val(TxtMCfix.Text), "0.00") & ","
                                                    StrColumn = StrColumn & "MCgmMax," : StrInsert = StrInsert & Format(Val(TxtMCgm.Text), "0.00") & ","
                                                    StrColumn = StrColumn & "MCpcsMax," : StrInsert = StrInsert & Format(Val(TxtMCpcs.Text), "0.00") & ","
                                                    StrColumn = StrColumn & "MCperMax," : StrInsert = StrInsert & Format(Val(TxtMCper.Text), "0.00") & ","
                                                    StrColumn = StrColumn & "HMperMin," : StrInsert = StrInsert & Format(Val(TxtHMPerMin.Text), "0.00") & ","
                                                    StrColumn = StrColumn & "HMfixMax," : StrInsert = StrInsert & Format(Val(TxtHMfix.Text), "0.00") & ","
                                                    StrColumn = StrColumn & "HMgmMax," : StrInsert = StrInsert & Format(Val(TxtHMgm.Text), "0.00") & ","
                                                    StrColumn = StrColumn & "HMpcsMax," : StrInsert = StrInsert & Format(Val(TxtHMpcs.Text), "0.00") & ","
                                                    StrColumn = StrColumn & "HMperMax," : StrInsert = StrInsert & Format(Val(TxtHMper.Text), "0.00") & ","
                                                    StrColumn = StrColumn & "WasperMin," : StrInsert = StrInsert & Format(Val(TxtWasPerMin.Text), "0.000") & ","
                                                    StrColumn = StrColumn & "WasfixMax," : StrInsert = StrInsert & Format(Val(TxtWasFix.Text), "0.000") & ","
                                                    StrColumn = StrColumn & "WasgmMax," : StrInsert = StrInsert & Format(Val(TxtWasgm.Text), "0.000") & ","
                                                    StrColumn = StrColumn & "WaspcsMax," : StrInsert = StrInsert & Format(Val(TxtWasPcs.Text), "0.000") & ","
                                                    StrColumn = StrColumn & "WasperMax," : StrInsert = StrInsert & Format(Val(TxtWasPer.Text), "0.000") & ","
                                                    ' The counter is raised before each insert, so every
                                                    ' row gets a distinct consecutive number. Starting
                                                    ' from 100, three combinations get 101, 102 and 103,
                                                    ' and 103 is written back at the end.
                                                    RefNo = RefNo + 1
                                                    StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & RefNo & ","
                                                    ' The year control is passed as the bound parameter,
                                                    ' not as literal text.
                                                    StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "@yearcontrol,"
                                                    StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & Val(Trim(Mid(LstBranch.Items(l), InStr(Trim(LstBranch.Items(l)), "`") + 1))) & ","
                                                    StrColumn = StrColumn & "SizeCode," : StrInsert = StrInsert & Val(Trim(Mid(LstSize.Items(o), InStr(Trim(LstSize.Items(o)), "`") + 1))) & ","

                                                    StrColumn = StrColumn & "TagType," : StrInsert = StrInsert & Val(Trim(Mid(LstTagType.Items(p), InStr(Trim(LstTagType.Items(p)), "`") + 1))) & ","

                                                    ' The date is stored as day/abbreviated month/year
                                                    ' text. The time is joined from Hour, Minute and
                                                    ' Second without zero padding, so 9:05:03 is stored
                                                    ' as "9:5:3". The update statements use the same
                                                    ' format for dedated and detime.
                                                    StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                                    StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                                    ' New rows start with edi and de set to 'N'; de is
                                                    ' the same flag the updates above change to 'Y'.
                                                    StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"

                                                    StrColumn = StrColumn & "de" : StrInsert = StrInsert & "'N'"

                                                    ' The final entry carries no trailing comma, so both
                                                    ' lists close cleanly inside the parentheses.
                                                    StrSqlT.CommandText = "insert into " & MAINDB & ".dbo.HMMCWastageS(" & StrColumn & ") values (" & StrInsert & ")"
                                                    StrSqlT.ExecuteNonQuery()
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        Else
                            ' Sub-products start at 1 and run inside the product loop. The two
                            ' lists are not related to each other, so every checked sub-product is
                            ' paired with every checked product.
                            For k = 1 To LstSubProduct.Items.Count - 1
                                If LstSubProduct.GetItemChecked(K) = True Or LstSubProduct.GetItemChecked(0) = True Then

                                    For o = 0 To LstSize.Items.Count - 1
                                        If LstSize.GetItemChecked(o) = True Or LstSize.GetItemChecked(0) = True Then
                                            For l = 1 To LstBranch.Items.Count - 1
                                                If LstBranch.GetItemChecked(l) = True Or LstBranch.GetItemChecked(0) = True Then
                                                    For p = 0 To LstTagType.Items.Count - 1
                                                        If LstTagType.GetItemChecked(p) = True Or LstTagType.GetItemChecked(0) = True Then
                                                            ' Same three marking passes as the product-level
                                                            ' branch, but matched on SubCode instead of Procode,
                                                            ' so only that sub-product's rows are marked.
                                                            StrSqlT.CommandText = "update " & MAINDB & ".dbo.HMMCWastageS set de='Y',destaff=@destaff,dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(l), InStr(Trim(LstBranch.Items(l)), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(o), InStr(Trim(LstSize.Items(o)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(K), InStr(Trim(LstSubProduct.Items(K)), "`") + 1))) & "  and isnull(CusCode,0)=" & Val(Trim(Mid(LstParty.Items(I), InStr(Trim(LstParty.Items(I)), "`") + 1))) & " and FromWeight=" & Val(TxtFrWt.Text) & " and ToWeight=" & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(p), InStr(Trim(LstTagType.Items(p)), "`") + 1)))
                                                            StrSqlT.ExecuteNonQuery()
                                                            StrSqlT.CommandText = "update " & MAINDB & ".dbo.HMMCWastageS set de='Y',destaff=@destaff,dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(l), InStr(Trim(LstBranch.Items(l)), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(o), InStr(Trim(LstSize.Items(o)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(K), InStr(Trim(LstSubProduct.Items(K)), "`") + 1))) & "  and isnull(CusCode,0)=" & Val(Trim(Mid(LstParty.Items(I), InStr(Trim(LstParty.Items(I)), "`") + 1))) & " and " & Val(TxtFrWt.Text) & " between FromWeight and ToWeight and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(p), InStr(Trim(LstTagType.Items(p)), "`") + 1)))
                                                            StrSqlT.ExecuteNonQuery()
                                                            StrSqlT.CommandText = "update " & MAINDB & ".dbo.HMMCWastageS set de='Y',destaff=@destaff,dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(l), InStr(Trim(LstBranch.Items(l)), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(o), InStr(Trim(LstSize.Items(o)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(K), InStr(Trim(LstSubProduct.Items(K)), "`") + 1))) & "  and isnull(CusCode,0)=" & Val(Trim(Mid(LstParty.Items(I), InStr(Trim(LstParty.Items(I)), "`") + 1))) & " and " & Val(TxtToWt.Text) & " between FromWeight and ToWeight and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(p), InStr(Trim(LstTagType.Items(p)), "`") + 1)))
                                                            StrSqlT.ExecuteNonQuery()
                                                            'SubCode
                                                            StrColumn = "CusCode," : StrInsert = Val(Trim(Mid(LstParty.Items(I), InStr(Trim(LstParty.Items(I)), "`") + 1))) & ","
                                                            StrColumn = StrColumn & "FromWeight," : StrInsert = StrInsert & Format(Val(TxtFrWt.Text), "0.000") & ","
                                                            StrColumn = StrColumn & "ToWeight," : StrInsert = StrInsert & Format(Val(TxtToWt.Text), "0.000") & ","
                                                            StrColumn = StrColumn & "RateMax," : StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","
                                                            StrColumn = StrColumn & "ProCode," : StrInsert = StrInsert & Val(Trim(Mid(LstProduct.Items(J), InStr(Trim(LstProduct.Items(J)), "`") + 1))) & ","
                                                            ' Here SubCode comes from the sub-product item,
                                                            ' parsed after its backtick like the other codes.
                                                            StrColumn = StrColumn & "SubCode," : StrInsert = StrInsert & Val(Trim(Mid(LstSubProduct.Items(K), InStr(Trim(LstSubProduct.Items(K)), "`") + 1))) & ","
                                                            StrColumn = StrColumn & "MCperMin," : StrInsert = StrInsert & Format(Val(TxtMcPerMin.Text), "0.00") & ","
                                                            StrColumn = StrColumn & "MCfixMax," : StrInsert = StrInsert & Format(Val(TxtMCfix.Text), "0.00") & ","
                                                            StrColumn = StrColumn & "MCgmMax," : StrInsert = StrInsert & Format(Val(TxtMCgm.Text), "0.00") & ","
                                                            StrColumn = StrColumn & "MCpcsMax," : StrInsert = StrInsert & Format(Val(TxtMCpcs.Text), "0.00") & ","
                                                            StrColumn = StrColumn & "MCperMax," : StrInsert = StrInsert & Format(Val(TxtMCper.Text), "0.00") & ","
                                                            StrColumn = StrColumn & "HMperMin," : StrInsert = StrInsert & Format(Val(TxtHMPerMin.Text), "0.00") & ","
                                                            StrColumn = StrColumn & "HMfixMax," : StrInsert = StrInsert & Format(Val(TxtHMfix.Text), "0.00") & ","
                                                            StrColumn = StrColumn & "HMgmMax," : StrInsert = StrInsert & Format(Val(TxtHMgm.Text), "0.00") & ","
                                                            StrColumn = StrColumn & "HMpcsMax," : StrInsert = StrInsert & Format(Val(TxtHMpcs.Text), "0.00") & ","
                                                            StrColumn = StrColumn & "HMperMax," : StrInsert = StrInsert & Format(Val(TxtHMper.Text), "0.00") & ","
                                                            StrColumn = StrColumn & "WasperMin," : StrInsert = StrInsert & Format(Val(TxtWasPerMin.Text), "0.000") & ","
                                                            StrColumn = StrColumn & "WasfixMax," : StrInsert = StrInsert & Format(Val(TxtWasFix.Text), "0.000") & ","
                                                            StrColumn = StrColumn & "WasgmMax," : StrInsert = StrInsert & Format(Val(TxtWasgm.Text), "0.000") & ","
                                                            StrColumn = StrColumn & "WaspcsMax," : StrInsert = StrInsert & Format(Val(TxtWasPcs.Text), "0.000") & ","
                                                            StrColumn = StrColumn & "WasperMax," : StrInsert = StrInsert & Format(Val(TxtWasPer.Text), "0.000") & ","
                                                            ' The same counter continues through both branches,
                                                            ' so numbering stays consecutive within one save
                                                            ' whichever mode is active.
                                                            RefNo = RefNo + 1
                                                            StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & RefNo & ","
                                                            StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "@yearcontrol,"
                                                            StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & Val(Trim(Mid(LstBranch.Items(l), InStr(Trim(LstBranch.Items(l)), "`") + 1))) & ","
                                                            StrColumn = StrColumn & "SizeCode," : StrInsert = StrInsert & Val(Trim(Mid(LstSize.Items(o), InStr(Trim(LstSize.Items(o)), "`") + 1))) & ","

                                                            StrColumn = StrColumn & "TagType," : StrInsert = StrInsert & Val(Trim(Mid(LstTagType.Items(p), InStr(Trim(LstTagType.Items(p)), "`") + 1))) & ","

                                                            StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                                            StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                                            StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"

                                                            StrColumn = StrColumn & "de" : StrInsert = StrInsert & "'N'"
                                                            StrSqlT.CommandText = "insert into " & MAINDB & ".dbo.HMMCWastageS(" & StrColumn & ") values (" & StrInsert & ")"
                                                            StrSqlT.ExecuteNonQuery()
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If

                    End If
                Next
            End If
        Next
        ' The last RefNo handed out goes back to BControl, so the next save starts after it.
        StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RefNo : StrSqlT.ExecuteNonQuery()

' This block is reached either through On Error or by falling through after the final counter
' update. An empty Err.Description marks the second case.
err99:
        If Trim(Err.Description) <> "" Then
            ' Answering Yes rolls back any open transaction, clears the message and restarts from
            ' Label1. The counter is read again there, so numbers given out before the rollback
            ' are not carried over.
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If AssignNo = 1 Then
                    TRANS.Rollback()
                End If
                Err.Description = ""
                Resume Label1
            Else
                ' Answering No rolls back and leaves every input as it was, so the user can
                ' correct the form and save again.
                If AssignNo = 1 Then
                    TRANS.Rollback()
                End If
                Err.Description = ""
            End If
        Else
            ' Commit makes the marked rows, the inserts and the counter write take effect
            ' together.
            TRANS.Commit()
            MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "M.Arun")
            ' Only the charge and rate boxes are cleared. The list selections stay checked, so the
            ' next band can be saved for the same combinations.
            TxtMCfix.Text = "" : TxtMCgm.Text = "" : TxtMCpcs.Text = "" : TxtMCper.Text = "" : TxtMcPerMin.Text = ""
            TxtHMfix.Text = "" : TxtHMgm.Text = "" : TxtHMpcs.Text = "" : TxtHMper.Text = "" : TxtHMPerMin.Text = ""
            TxtWasFix.Text = "" : TxtWasgm.Text = "" : TxtWasPcs.Text = "" : TxtWasPer.Text = "" : TxtWasPerMin.Text = "" : TxtRate.Text = ""
            LstSubProduct_KeyDown(LstSubProduct, E1)
            ' The next band starts just above the last one. A To weight of "25" gives a new From
            ' of 25.001, and an empty To gives 0.001. The To box is then cleared for the next
            ' entry.
            TxtFrWt.Text = Val(TxtToWt.Text) + 0.001
            TxtToWt.Text = ""
            TxtFrWt.Focus()
        End If
    End Sub

End Class
