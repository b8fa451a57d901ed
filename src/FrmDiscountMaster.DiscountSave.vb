' Saves a discount rule from the form into the DiscMaster table, once for every combination of
' checked list items. It first reads a reference number from the control table. Then, inside one
' transaction on TranCon, it bumps that number and handles each combination in turn: it flags
' matching rows that are not yet flagged with de='Y', then inserts a new row with de='N' and the
' typed limits. Errors jump to a handler that rolls back and either retries from the start or
' refreshes the list. Success commits, refreshes, and moves the weight band forward.
Imports ADODB
Imports System.Data.SqlClient

Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Save uses shared form fields: EntMode, SkCon, TranCon, MainCon, TRANS, the commands StrSql
    ''' and StrSqlT, and the reader rss. It overwrites whatever those fields held before, and it
    ''' writes nothing unless the user answers Yes to the prompt.
    ''' </summary>
    Private Sub Save()
        ' A mode of 0 is treated as add, so an unset mode still gets the add prompt and the add
        ' path.
        If EntMode = 0 Then
            EntMode = 1
        End If
        If EntMode = 1 Then SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        If EntMode = 2 Then SkCon = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")

        ' Only mode 1 has save work in this method, so answering Yes in mode 2 returns without
        ' writing anything.
        If SkCon = vbYes Then
            If EntMode = 1 Then
                Dim ErrStatus As Integer
                ' There is one loop counter per list, and the same letters index the item text
                ' when the SQL is built inside the loops.
                Dim i, j, L, p, q, s, t, u, V As Integer
                ' RefNo starts at 1. If the control row is missing or its ReOrderNo is null, the
                ' number stamped on the rows becomes 2 after the increment below.
                Dim RefNo As Double = 1
                ' Any runtime error from here on jumps to L1. The handler also runs after a normal
                ' finish, and it tells the two cases apart by Err.Description.
                On Error GoTo L1
' This is the retry target. Resume L0 restarts the whole add, and ErrStatus is reset to 0 before
' any new transaction exists, so the handler cannot roll back a transaction that never began.
L0:
                ErrStatus = 0
                rss = SKDATA("select * from bcontrol", TranCon)
                If rss.IsClosed = False Then rss.Close()
                ' A ConnectionState other than Closed counts as True, so an open connection is
                ' closed and reopened before a query is run on it. The same is done for StrSqlT
                ' below, and both run on TranCon.
                StrSql = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
                If StrSql.Connection.State Then StrSql.Connection.Close()
                StrSql.Connection.Open()
                StrSql.ExecuteNonQuery()

                StrSqlT = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
                If StrSqlT.Connection.State Then StrSqlT.Connection.Close()
                StrSqlT.Connection.Open()
                StrSqlT.ExecuteNonQuery()

                ' Every write below goes through this transaction. ErrStatus becomes 1 right after
                ' it exists, so the handler knows a rollback is possible.
                TRANS = TranCon.BeginTransaction
                ErrStatus = 1

                ' The reference number and year value are read on MainCon, outside the
                ' transaction, from the BControl table in the database named by TRANDB.
                StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
                If StrSql.Connection.State Then StrSql.Connection.Close()
                StrSql.Connection.Open()
                StrSql.ExecuteNonQuery()
                rss = StrSql.ExecuteReader
                Dim YearControl As String = ""
                If rss.Read Then
                    ' Example: a ReOrderNo of 41 gives RefNo 41 here and 42 after the increment.
                    ' The value 42 is written back and also stamped on each row inserted in this
                    ' save.
                    If rss("ReOrderNo") IsNot DBNull.Value Then RefNo = rss("ReOrderNo")
                    ' A null or empty YearControl becomes an empty string, which is later inserted
                    ' in single quotes with any quotes doubled.
                    YearControl = IIf(rss("YearControl") & "" = "", "", rss("YearControl"))
                End If
                ' The reader is closed before the transaction command runs on TranCon.
                If rss.IsClosed = False Then rss.Close()

                ' StrSqlT is rebuilt and bound to TRANS. Its text is replaced before every
                ' execute, so the sysobjects text itself is never run here.
                StrSqlT = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
                StrSqlT.Transaction = TRANS
                ' The increment is written back inside the transaction, so a rollback also undoes
                ' it.
                RefNo += 1
                StrSqlT.CommandText = "Update Bcontrol set ReOrderNo=" & RefNo
                StrSqlT.ExecuteNonQuery()

                ' In the product group, sub product and branch lists, item 0 acts as an all
                ' switch. These loops start at 1 and accept an item when either it or item 0 is
                ' checked.
                For s = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(s).Checked = True Or LstProductGroup.Items(0).Checked = True Then
                        For V = 1 To LstSubProduct.Items.Count - 1
                            If LstSubProduct.Items(V).Checked = True Or LstSubProduct.Items(0).Checked = True Then
                                ' The size, designer, brand, design, style and colour lists have
                                ' no all item. Their loops start at 0 and take only checked items.
                                For t = 0 To LstSize.Items.Count - 1
                                    If LstSize.Items(t).Checked = True Then
                                        For i = 1 To LstBranch.Items.Count - 1
                                            If LstBranch.Items(i).Checked = True Or LstBranch.Items(0).Checked = True Then
                                                For p = 0 To LstDesigner.Items.Count - 1
                                                    If LstDesigner.Items(p).Checked = True Then
                                                        For j = 0 To LstBrand.Items.Count - 1
                                                            If LstBrand.Items(j).Checked = True Then
                                                                For q = 0 To LstDesign.Items.Count - 1
                                                                    If LstDesign.Items(q).Checked = True Then
                                                                        For u = 0 To LstStyle.Items.Count - 1
                                                                            If LstStyle.Items(u).Checked = True Then
                                                                                For L = 0 To LstColour.Items.Count - 1
                                                                                    If LstColour.Items(L).Checked = True Then
                                                                                        ' Each code comes from the list text after the first
                                                                                        ' backtick. For "Ring`5", InStr finds position 5,
                                                                                        ' Mid starts at 6, and Val gives 5. With no
                                                                                        ' backtick, InStr returns 0, Mid takes the whole
                                                                                        ' text, and Val reads its leading digits, giving 0
                                                                                        ' for text that starts with a letter. This update
                                                                                        ' flags every not-yet-flagged row with the same
                                                                                        ' codes and the same from and to weights, stamping
                                                                                        ' user, date and time.
                                                                                        StrSqlT.CommandText = "update " & MAINDB & ".dbo.DiscMaster set de='Y',destaff='" & Replace(Trim(MainForm.LBLUSERNAME.Text), "'", "''") & "',dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & CStr(Now.Hour) & ":" & CStr(Now.Minute) & ":" & CStr(Now.Second) & "' where  isnull(de,'')<>'Y' and isnull(branch,0)=" & Val(Trim(Mid(LstBranch.Items(i).Text, InStr(Trim(LstBranch.Items(i).Text), "`") + 1))) & " and ISNULL(SizeCode,0)=" & Val(Trim(Mid(LstSize.Items(t).Text, InStr(Trim(LstSize.Items(t).Text), "`") + 1))) & " and ISNULL(TagType,0)=" & Val(Trim(Mid(LstBrand.Items(j).Text, InStr(Trim(LstBrand.Items(j).Text), "`") + 1))) & " and ISNULL(DesignCode,0)=" & Val(Trim(Mid(LstDesign.Items(q).Text, InStr(Trim(LstDesign.Items(q).Text), "`") + 1))) & " and ISNULL(StyleCode,0)=" & Val(Trim(Mid(LstStyle.Items(u).Text, InStr(Trim(LstStyle.Items(u).Text), "`") + 1))) & " and ISNULL(ColourCode,0)=" & Val(Trim(Mid(LstColour.Items(L).Text, InStr(Trim(LstColour.Items(L).Text), "`") + 1))) & " and ISNULL(CRDRCode,0)=" & Val(Trim(Mid(LstDesigner.Items(p).Text, InStr(Trim(LstDesigner.Items(p).Text), "`") + 1))) & " and isnull(SubCode,0)=" & Val(Trim(Mid(LstSubProduct.Items(V).Text, InStr(Trim(LstSubProduct.Items(V).Text), "`") + 1))) & " and isnull(FromWeight,0)=" & Val(TxtFrWt.Text) & " and isnull(ToWeight,0)=" & Val(TxtToWt.Text) & " "
                                                                                        StrSqlT.ExecuteNonQuery()

                                                                                        ' This is the same flagging, keyed on the Ranges
                                                                                        ' value instead of the weight band. An earlier row
                                                                                        ' matching either key is therefore flagged before
                                                                                        ' the new row is inserted.
                                                                                        StrSqlT.CommandText = "update " & MAINDB & ".dbo.DiscMaster set de='Y',destaff='" & Replace(Trim(MainForm.LBLUSERNAME.Text), "'", "''") & "',dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & CStr(Now.Hour) & ":" & CStr(Now.Minute) & ":" & CStr(Now.Second) & "' where  isnull(de,'')<>'Y' and isnull(branch,0)=" & Val(Trim(Mid(LstBranch.Items(i).Text, InStr(Trim(LstBranch.Items(i).Text), "`") + 1))) & " and ISNULL(SizeCode,0)=" & Val(Trim(Mid(LstSize.Items(t).Text, InStr(Trim(LstSize.Items(t).Text), "`") + 1))) & " and ISNULL(TagType,0)=" & Val(Trim(Mid(LstBrand.Items(j).Text, InStr(Trim(LstBrand.Items(j).Text), "`") + 1))) & " and ISNULL(DesignCode,0)=" & Val(Trim(Mid(LstDesign.Items(q).Text, InStr(Trim(LstDesign.Items(q).Text), "`") + 1))) & " and ISNULL(StyleCode,0)=" & Val(Trim(Mid(LstStyle.Items(u).Text, InStr(Trim(LstStyle.Items(u).Text), "`") + 1))) & " and ISNULL(ColourCode,0)=" & Val(Trim(Mid(LstColour.Items(L).Text, InStr(Trim(LstColour.Items(L).Text), "`") + 1))) & " and ISNULL(CRDRCode,0)=" & Val(Trim(Mid(LstDesigner.Items(p).Text, InStr(Trim(LstDesigner.Items(p).Text), "`") + 1))) & " and isnull(SubCode,0)=" & Val(Trim(Mid(LstSubProduct.Items(V).Text, InStr(Trim(LstSubProduct.Items(V).Text), "`") + 1))) & " and isnull(Ranges,0)=" & Val(TxtRange.Text) & " "
                                                                                        StrSqlT.ExecuteNonQuery()

                                                                                        ' Column names and values are built as two parallel
                                                                                        ' lists, each entry ending in a comma. A column
                                                                                        ' added here needs its value added at the same
                                                                                        ' position.
                                                                                        StrColumn = "FromWeight,"
                                                                                        ' Weights are formatted with three decimals, so
                                                                                        ' "2.5" becomes 2.500. Val turns blank or
                                                                                        ' non-numeric text into 0.
                                                                                        StrInsert = Format(Val(TxtFrWt.Text), "0.000") & ","
                                                                                        StrColumn = StrColumn & "ToWeight,"
                                                                                        StrInsert = StrInsert & Format(Val(TxtToWt.Text), "0.000") & ","
                                                                                        StrColumn = StrColumn & "DiscFlag,"
                                                                                        ' A "%" choice is stored as PER. Any other choice is
                                                                                        ' stored as typed, with single quotes doubled.
                                                                                        If UCase(Trim(CboDisc.Text)) = "%" Then
                                                                                            StrInsert = StrInsert & "'PER',"
                                                                                        Else
                                                                                            StrInsert = StrInsert & "'" & Replace(Trim(CboDisc.Text), "'", "''") & "',"
                                                                                        End If

                                                                                        StrColumn = StrColumn & "Discount,"
                                                                                        StrInsert = StrInsert & Format(Val(TxtMaxPcs.Text), "0.00") & ","

                                                                                        StrColumn = StrColumn & "ProCode,"
                                                                                        StrInsert = StrInsert & CStr(Val(Trim(Mid(LstSubProduct.Items(V).Text, InStr(Trim(LstSubProduct.Items(V).Text), "`") + 1)))) & ","
                                                                                        StrColumn = StrColumn & "SubCode,"
                                                                                        StrInsert = StrInsert & CStr(Val(Trim(Mid(LstSubProduct.Items(V).Text, InStr(Trim(LstSubProduct.Items(V).Text), "`") + 1)))) & ","

                                                                                        StrColumn = StrColumn & "MinPcs,"
                                                                                        ' Piece counts use the "0" format and are written as
                                                                                        ' whole numbers. Weights and amounts keep two
                                                                                        ' decimals.
                                                                                        StrInsert = StrInsert & Format(Val(TxtMinPcs.Text), "0") & ","
                                                                                        StrColumn = StrColumn & "MinWt,"
                                                                                        StrInsert = StrInsert & Format(Val(TxtMinWt.Text), "0.00") & ","
                                                                                        StrColumn = StrColumn & "MaxPcs,"
                                                                                        StrInsert = StrInsert & Format(Val(TxtMaxPcs.Text), "0") & ","
                                                                                        StrColumn = StrColumn & "MaxWt,"
                                                                                        StrInsert = StrInsert & Format(Val(TxtMaxWt.Text), "0.00") & ","
                                                                                        StrColumn = StrColumn & "MinDPcs,"
                                                                                        StrInsert = StrInsert & Format(Val(TxtMinDpcs.Text), "0") & ","
                                                                                        StrColumn = StrColumn & "MinDwt,"
                                                                                        StrInsert = StrInsert & Format(Val(TxtMinDWt.Text), "0.00") & ","
                                                                                        StrColumn = StrColumn & "MaxDPcs,"
                                                                                        StrInsert = StrInsert & Format(Val(TxtMaxDPcs.Text), "0") & ","
                                                                                        StrColumn = StrColumn & "MaxDwt,"
                                                                                        StrInsert = StrInsert & Format(Val(TxtMaxDWt.Text), "0.00") & ","
                                                                                        StrColumn = StrColumn & "MinAmt,"
                                                                                        StrInsert = StrInsert & Format(Val(TxtMinAmt.Text), "0.00") & ","
                                                                                        StrColumn = StrColumn & "MaxAmt,"
                                                                                        StrInsert = StrInsert & Format(Val(TxtMaxAmt.Text), "0.00") & ","
                                                                                        StrColumn = StrColumn & "Smith,"
                                                                                        StrInsert = StrInsert & Format(Val(TxtSmith.Text), "0.00") & ","

                                                                                        StrColumn = StrColumn & "Ranges,"
                                                                                        StrInsert = StrInsert & CStr(Val(TxtRange.Text)) & ","

                                                                                        ' Every row inserted by one save carries the same
                                                                                        ' RefNo.
                                                                                        StrColumn = StrColumn & "RefNo,"
                                                                                        StrInsert = StrInsert & CStr(RefNo) & ","

                                                                                        StrColumn = StrColumn & "YearControl,"
                                                                                        StrInsert = StrInsert & "'" & Replace(YearControl, "'", "''") & "',"

                                                                                        StrColumn = StrColumn & "Branch,"
                                                                                        StrInsert = StrInsert & CStr(Val(Trim(Mid(LstBranch.Items(i).Text, InStr(Trim(LstBranch.Items(i).Text), "`") + 1)))) & ","

                                                                                        StrColumn = StrColumn & "CRDRCode,"
                                                                                        StrInsert = StrInsert & CStr(Val(Trim(Mid(LstDesigner.Items(p).Text, InStr(Trim(LstDesigner.Items(p).Text), "`") + 1)))) & ","

                                                                                        StrColumn = StrColumn & "SizeCode,"
                                                                                        StrInsert = StrInsert & CStr(Val(Trim(Mid(LstSize.Items(t).Text, InStr(Trim(LstSize.Items(t).Text), "`") + 1)))) & ","

                                                                                        StrColumn = StrColumn & "TagType,"
                                                                                        StrInsert = StrInsert & CStr(Val(Trim(Mid(LstBrand.Items(j).Text, InStr(Trim(LstBrand.Items(j).Text), "`") + 1)))) & ","

                                                                                        StrColumn = StrColumn & "DesignCode,"
                                                                                        StrInsert = StrInsert & CStr(Val(Trim(Mid(LstDesign.Items(q).Text, InStr(Trim(LstDesign.Items(q).Text), "`") + 1)))) & ","

                                                                                        StrColumn = StrColumn & "StyleCode,"
                                                                                        StrInsert = StrInsert & CStr(Val(Trim(Mid(LstStyle.Items(u).Text, InStr(Trim(LstStyle.Items(u).Text), "`") + 1)))) & ","

                                                                                        StrColumn = StrColumn & "ColourCode,"
                                                                                        StrInsert = StrInsert & CStr(Val(Trim(Mid(LstColour.Items(L).Text, InStr(Trim(LstColour.Items(L).Text), "`") + 1)))) & ","

                                                                                        ' The date is written as text with the day, a short
                                                                                        ' month name and a four-digit year.
                                                                                        StrColumn = StrColumn & "updated,"
                                                                                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                                                                                        StrColumn = StrColumn & "uptime,"
                                                                                        ' The time is written without zero padding, so
                                                                                        ' 9:05:03 is stored as 9:5:3.
                                                                                        StrInsert = StrInsert & "'" & CStr(Now.Hour) & ":" & CStr(Now.Minute) & ":" & CStr(Now.Second) & "',"

                                                                                        StrColumn = StrColumn & "edi,"
                                                                                        StrInsert = StrInsert & "'N',"

                                                                                        ' The last pair has no trailing comma, which closes
                                                                                        ' both lists. de is set to 'N' here, while the
                                                                                        ' updates above flag rows by setting it to 'Y'.
                                                                                        StrColumn = StrColumn & "de"
                                                                                        StrInsert = StrInsert & "'N'"


                                                                                        ' There is one insert per accepted combination, each
                                                                                        ' preceded by the two updates. For example, one
                                                                                        ' checked item in every list except 2 branches and 3
                                                                                        ' sizes, with no all item checked, gives 6 inserts.
                                                                                        StrSqlT.CommandText = "insert into " & MAINDB & ".dbo.DiscMaster(" & StrColumn & ") values (" & StrInsert & ")"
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
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next

' This point is reached both by an error and by falling out of the loops. A non-empty
' Err.Description means an error occurred.
L1:
                If Trim(Err.Description) <> "" Then
                    ' Yes rolls back and restarts at L0 with a fresh reference number and
                    ' transaction. No rolls back and refreshes the list instead.
                    If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                        ' The rollback runs only when ErrStatus is 1, which means BeginTransaction
                        ' succeeded.
                        If ErrStatus = 1 Then TRANS.Rollback()
                        ' Clearing the description stops a later pass through L1 from treating the
                        ' old error as a new one.
                        Err.Description = ""
                        Resume L0
                    Else
                        If ErrStatus = 1 Then TRANS.Rollback()
                        Err.Description = ""
                        ' A declined retry relists the rules; the typed weights are kept.
                        FillDatas(True)
                    End If
                Else
                    ' The commit happens only on an error-free pass, so all updates, inserts and
                    ' the reference increment land together.
                    TRANS.Commit()
                    MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                    FillDatas(True)
                    ' The next weight band starts just above the last one: a to-weight of 10 makes
                    ' the from-weight 10.001, and the to-weight is cleared for the next entry.
                    TxtFrWt.Text = CStr(Val(TxtToWt.Text) + 0.001)

                    TxtToWt.Text = ""
                End If
                ' Focus returns to the range box both after success and after a declined retry.
                TxtRange.Focus()
            End If
        End If
    End Sub

End Class
