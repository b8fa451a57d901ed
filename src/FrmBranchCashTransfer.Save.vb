Partial Public Class FrmBranchCashTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SAV checks the date, total and both branches, asks for confirmation, then writes everything
    ''' inside a SqlClient transaction on TranCon and an ADO transaction on ADOMainCon. First it
    ''' bumps the reference number and the receipt/payment number. Then, for each list row, it
    ''' writes a Collection row for this branch, a mirrored Collection row for the to-branch, and a
    ''' CollTran row when petty cash is ticked. It ends with one summary row per side carrying the
    ''' list total. Both transactions are committed, or rolled back, together at L1.
    ''' </summary>
    Private Sub SAV()
        Dim rss As SqlClient.SqlDataReader
        ' CashCode holds the to-branch's cash account from its paramcontrol, and BrnCode holds the
        ' to-branch's BranchCode; both must be nonzero before anything is written.
        Dim CashCode As Double
        Dim BrnCode As Double
        ' RevConStr becomes a "[server].CompCode" prefix that reaches the to-branch's Main
        ' database by a four-part name.
        Dim RevConStr As String

        ' The date must not be after the server date and must lie within the financial year
        ' from/to dates on the main form; each failure returns focus to the date with nothing
        ' written.
        If DtpDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpDate.Focus()
            Exit Sub
        ElseIf DtpDate.Value > MainForm.DtpFinancialYearToDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpDate.Focus()
            Exit Sub
        ElseIf DtpDate.Value < MainForm.DtpFinancialYearFrDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpDate.Focus()
            Exit Sub
        End If

        ' calc shows a zero total as blank, so an empty list or rows that sum to 0 give Val 0 here
        ' and the save stops.
        If Val(TxtTotal.Text) = 0 Then
            MsgBox("Invalid Amount")
            Exit Sub
        End If

        RevConStr = ""
        CashCode = 0
        BrnCode = 0
        ' StrCompID is shared with the rest of the class and is rebuilt from scratch on every
        ' save.
        StrCompID = ""

        ' The branch text must contain a backtick at position 1 or later, since the part before it
        ' is used as the Branch name in the lookup below.
        If InStr(Trim(CboBranch.Text), "`") <= 0 Then
            MsgBox("Invalid Branch")
            Exit Sub
        End If
        ' This branch is found by name, with single quotes doubled; only its CompCode is taken,
        ' and a missing row leaves StrCompID blank.
        rss = conset.SKDATA("SELECT * FROM Branch  with (nolock) WHERE Branch='" & Replace(Mid(Trim(CboBranch.Text), 1, InStr(Trim(CboBranch.Text), "`") - 1), "'", "''") & "'", conset.MainCon)
        If rss.Read Then
            StrCompID = Trim(rss.Item("CompCode") & "")
        End If
        rss.Close()
        ' With CompCode "AB" and TRANDB "TRANSX1", Mid from the 6th character gives "X1", so the
        ' prefix is "ABX1.Dbo."; with no CompCode the prefix falls back to TRANDB itself plus
        ' ".Dbo.".
        If Trim(StrCompID) <> "" Then
            StrCompID = Trim(StrCompID) & Mid(Trim(conset.TRANDB), 6) & ".Dbo."
        Else
            StrCompID = Trim(conset.TRANDB) & ".Dbo."
        End If

        ' The to-branch is refused if it is blank or has no backtick; otherwise the text after the
        ' backtick is matched against Branch.compcode, not against the name as for this branch.
        If Trim(CboReverse.Text) = "" Then
            RevConStr = ""
            MsgBox("Invalid To Branch")
            Exit Sub
        ElseIf InStr(Trim(CboReverse.Text), "`") <= 0 Then
            MsgBox("Invalid Reverse Branch")
            Exit Sub
        Else
            rss = conset.SKDATA("SELECT * FROM Branch  with (nolock) WHERE compcode='" & Replace(Mid(Trim(CboReverse.Text), InStr(Trim(CboReverse.Text), "`") + 1), "'", "''") & "'", conset.MainCon)

            If rss.Read Then
                ' With servername "SRV2" and CompCode "CD", RevConStr is "[SRV2].CD", so the
                ' paramcontrol query below names "[SRV2].CDMain.Dbo.paramcontrol".
                RevConStr = "[" & Trim(rss.Item("servername") & "") & "]." & Trim(rss.Item("CompCode") & "")
                ' A blank BranchCode gives Val 0, which is refused further down.
                BrnCode = Val(rss.Item("BranchCode") & "")
            Else
                ' The reader is closed before leaving so MainCon is not left with an open reader.
                rss.Close()
                MsgBox("Invalid Reverse Branch")
                Exit Sub
            End If
            rss.Close()
        End If

        Dim QryStr As String
        QryStr = ""
        ' The to-branch's CASHCODE parameter is read through MainCon from the to-branch's Main
        ' database.
        QryStr = "select * from " & RevConStr & "Main.Dbo.paramcontrol  with (nolock) where paramcode='CASHCODE'"
        rss = conset.SKDATA(QryStr, conset.MainCon)
        If rss.Read Then
            ' A missing row or a null ParamLong leaves CashCode at 0, which stops the save just
            ' below.
            If rss.Item("paramlong") Is System.DBNull.Value = False Then
                CashCode = rss.Item("ParamLong")
            End If
        End If
        rss.Close()

        ' These two checks return early, so from here on CashCode and BrnCode are nonzero and the
        ' mirrored to-branch inserts further down run on every save that gets past this point.
        If Val(CashCode) = 0 Then
            MsgBox("Invalid Reverse Branch A/C Code")
            Exit Sub
        End If

        If Val(BrnCode) = 0 Then
            MsgBox("Invalid Reverse Branch")
            Exit Sub
        End If

        ' EntMode 1 asks to add and 2 asks to edit; any other mode leaves SkCon with whatever
        ' value it already held.
        If EntMode = 1 Then
            SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            SkCon = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If
        ' Only a Yes goes on to write; any other answer goes to the Else branch, which rebuilds
        ' the list columns.
        If SkCon = vbYes Then
            Dim RS As ADODB.Recordset
            Dim TCusCode As Double
            Dim O As Integer = 0
            Dim flg As Integer
            RS = New ADODB.Recordset

            Dim PayRecNo As Long
            Dim REFNNO As Double
            Dim YearCon As String
            YearCon = ""

            ' TCusCode is the cash account code after the backtick in CboBank; a zero is refused
            ' here, before any transaction is opened.
            TCusCode = Val(Trim(Mid(CboBank.Text, InStr(Trim(CboBank.Text), "`") + 1)))
            If Val(TCusCode) = 0 Then
                MsgBox("Invalid CASH ACCOUNT Name")
                Exit Sub
            End If

            ' Any run-time error from here jumps to L1, where the user can roll back and retry
            ' from L0.
            On Error GoTo L1
' L0 is the retry point: everything below reopens the connections, restarts both transactions and
' re-reads the numbers, so a retry starts fresh.
L0:
            With LstAdd
                ' flg stays 0 until both transactions have begun, so L1 only rolls back when there
                ' is something to roll back.
                flg = 0
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                ' A command with "where 1=2" returns no rows, so running it only opens and
                ' exercises TranCon before the transaction starts on it.
                MainForm.StrSqlT = New SqlClient.SqlCommand("select * from CardTrans where 1=2", conset.TranCon)
                If MainForm.StrSqlT.Connection.State <> 0 Then MainForm.StrSqlT.Connection.Close()
                MainForm.StrSqlT.Connection.Open()
                MainForm.StrSqlT.ExecuteNonQuery()

                ' From here every write goes through TRANS on TranCon or through the ADO
                ' transaction on ADOMainCon, and L1 commits or rolls back both.
                TRANS = conset.TranCon.BeginTransaction
                conset.ADOMainCon.BeginTrans()

                flg = 1

                ' BControl is read through MainCon outside TRANS; it supplies the last reference
                ' number and the YearControl value stamped on every row.
                MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader()

                PayRecNo = 1
                REFNNO = 1
                YearCon = ""
                If MainForm.RSS.Read Then
                    ' A stored RefNo of 57 gives REFNNO 58; no row or a null RefNo leaves it at 1.
                    If MainForm.RSS.Item("RefNo") Is System.DBNull.Value = False Then REFNNO = MainForm.RSS.Item("RefNo") + 1
                    YearCon = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))
                End If

                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

                ' For the listed company codes the next number comes from the chosen cash
                ' counter's PaymentNo; for all others it comes from CRecNo (RECEIPT) or CPayNo
                ' (any other type) in this branch's BControl, reached through StrCompID. The same
                ' list is repeated for the write-back below, and the two lists must stay
                ' identical.
                If Trim(UCase(conset.compcode)) = "GIRIS" Or Trim(UCase(conset.compcode)) = "YERCD" Or Trim(UCase(conset.compcode)) = "GGGGG" Or Trim(UCase(conset.compcode)) = "SRR59" Or Trim(UCase(conset.compcode)) = "SRR60" _
                    Or Trim(UCase(conset.compcode)) = "FFFFF" Or Trim(UCase(conset.compcode)) = "SRR73" Or Trim(UCase(conset.compcode)) = "SRR50" Or Trim(UCase(conset.compcode)) = "SRRAG" Or Trim(UCase(conset.compcode)) = "SRR98" Or Trim(UCase(conset.compcode)) = "SRR90" Or Trim(UCase(conset.compcode)) = "SRR91" Or Trim(UCase(conset.compcode)) = "SRR92" _
                    Or Trim(UCase(conset.compcode)) = "SRRAC" Or Trim(UCase(conset.compcode)) = "SRRAD" Or Trim(UCase(conset.compcode)) = "SRRAE" Or Trim(UCase(conset.compcode)) = "SRRAV" Or Trim(UCase(conset.compcode)) = "SRRA9" Or Trim(UCase(conset.compcode)) = "SRR75" Or Trim(UCase(conset.compcode)) = "SRR49" Or Trim(UCase(conset.compcode)) = "SRR68" Or Trim(UCase(conset.compcode)) = "HEADS" Then
                    RS = resChanger.SKDATAADODB("Select * from CashCounter where cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'", conset.ADOMainCon)

                Else
                    If Trim(CboTranType.Text) = "RECEIPT" Then
                        RS = resChanger.SKDATAADODB("Select CRecNo PaymentNo from " & StrCompID & "BControl ", conset.ADOMainCon)
                    Else
                        RS = resChanger.SKDATAADODB("Select CPayNo PaymentNo from " & StrCompID & "BControl ", conset.ADOMainCon)

                    End If
                End If

                ' When a row is returned, a stored number of 120 gives PayRecNo 121; a null value
                ' or no row leaves it at 1.
                If Not RS.BOF Then
                    If RS.Fields("PaymentNo").Value Is System.DBNull.Value = False Then PayRecNo = RS.Fields("PaymentNo").Value + 1
                End If
                If Not RS.State Then RS.Close()

                ' This command is bound to TRANS, and every later update and insert reuses it by
                ' changing only CommandText.
                MainForm.StrSqlT = New SqlClient.SqlCommand("select * from CardTrans where 1=2", conset.TranCon)
                MainForm.StrSqlT.Transaction = TRANS

                ' The update names no database, so it runs in TranCon's current database while the
                ' value was read from TRANDB's BControl through MainCon.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & REFNNO
                MainForm.StrSqlT.ExecuteNonQuery()

                ' The new number goes back to the cash counter through the ADO connection for the
                ' listed codes, or to the CRecNo or CPayNo column of BControl through TRANS for
                ' all other codes.
                If Trim(UCase(conset.compcode)) = "GIRIS" Or Trim(UCase(conset.compcode)) = "YERCD" Or Trim(UCase(conset.compcode)) = "GGGGG" Or Trim(UCase(conset.compcode)) = "SRR59" Or Trim(UCase(conset.compcode)) = "SRR60" _
                    Or Trim(UCase(conset.compcode)) = "FFFFF" Or Trim(UCase(conset.compcode)) = "SRR73" Or Trim(UCase(conset.compcode)) = "SRR50" Or Trim(UCase(conset.compcode)) = "SRRAG" Or Trim(UCase(conset.compcode)) = "SRR98" Or Trim(UCase(conset.compcode)) = "SRR90" Or Trim(UCase(conset.compcode)) = "SRR91" Or Trim(UCase(conset.compcode)) = "SRR92" _
                    Or Trim(UCase(conset.compcode)) = "SRRAC" Or Trim(UCase(conset.compcode)) = "SRRAD" Or Trim(UCase(conset.compcode)) = "SRRAE" Or Trim(UCase(conset.compcode)) = "SRRAV" Or Trim(UCase(conset.compcode)) = "SRRA9" Or Trim(UCase(conset.compcode)) = "SRR75" Or Trim(UCase(conset.compcode)) = "SRR49" Or Trim(UCase(conset.compcode)) = "SRR68" Or Trim(UCase(conset.compcode)) = "HEADS" Then
                    conset.ADOMainCon.Execute("Update Cashcounter set PaymentNo=" & PayRecNo & "  where cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'")
                Else
                    If Trim(CboTranType.Text) = "RECEIPT" Then
                        MainForm.StrSqlT.CommandText = "Update " & StrCompID & "BControl set CRecNo=" & PayRecNo
                    Else
                        MainForm.StrSqlT.CommandText = "Update " & StrCompID & "BControl set CPayNo=" & PayRecNo
                    End If
                    MainForm.StrSqlT.ExecuteNonQuery()

                End If

                ' Each list row yields a Collection row for this branch with CusCode set to the
                ' row's account and TCusCode to the cash account, then the mirrored to-branch row,
                ' then a CollTran row when petty cash is ticked.
                For O = 0 To .Items.Count - 1
                    StrColumn = "CusCode,"
                    StrInsert = Val(.Items(O).SubItems(1).Text)
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert + "," + "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert + "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillNo,"
                    ' BillNo is "RE" or "PA" plus PayRecNo, so receipt number 121 is stored as
                    ' 'RE121'.
                    If Trim(CboTranType.Text) = "RECEIPT" Then
                        StrInsert = StrInsert + "'RE" & Val(PayRecNo) & "',"
                    Else
                        StrInsert = StrInsert + "'PA" & Val(PayRecNo) & "',"
                    End If
                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Amount,"
                    ' The amount is re-read from the list text and written unquoted with two
                    ' decimals, for example 250.5 becomes 250.50.
                    StrInsert = StrInsert + Format(Val(.Items(O).SubItems(3).Text), "0.00") + ","
                    StrColumn = StrColumn + "Remarks,"
                    StrInsert = StrInsert + "'" & Replace(Trim(.Items(O).SubItems(4).Text), "'", "''") & "',"
                    StrColumn = StrColumn + "OthRemrks,"
                    StrInsert = StrInsert + "'" & Replace(Trim(TxtOtherRemarks.Text), "'", "''") & "',"
                    StrColumn = StrColumn + "TCusCode,"
                    StrInsert = StrInsert + "" & Val(TCusCode) & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert + "" & REFNNO & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert + "" & PayRecNo & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert + "'" & YearCon & "',"
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert + "'" & conset.Node_Id & "',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert + "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn + "Branch,"
                    ' This branch's code is the number after the backtick in CboBranch.
                    StrInsert = StrInsert + "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "" & Val(Trim(MainForm.lblusercode.Text)) & ","
                    StrColumn = StrColumn + "uptime,"
                    ' The time is joined without padding, so 9:05:07 is stored as '9:5:7'.
                    StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'N',"
                    ' CashCounterReport is only added as a column when petty cash is ticked, so
                    ' the column list and value list grow together.
                    If ChkPettyCash.Checked = True Then
                        StrColumn = StrColumn + "CashCounterReport,"
                        StrInsert = StrInsert + "'N',"
                    End If
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "" & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ","
                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'BRANCHCASHTRANSFER',"
                    StrColumn = StrColumn + "RecIss,"
                    ' RECEIPT gives RecIss 'R', BType 'CREC' and flag 'RE', and every other type
                    ' gives 'I', 'CPAY' and 'PA'. The flag column carries no trailing comma, so it
                    ' must stay last in both lists.
                    If Trim(CboTranType.Text) = "RECEIPT" Then
                        StrInsert = StrInsert + "'R',"
                        StrColumn = StrColumn + "BType,"
                        StrInsert = StrInsert + "'CREC',"
                        StrColumn = StrColumn + "flag"
                        StrInsert = StrInsert + "'RE'"
                    Else
                        StrInsert = StrInsert + "'I',"
                        StrColumn = StrColumn + "BType,"
                        StrInsert = StrInsert + "'CPAY',"
                        StrColumn = StrColumn + "flag"
                        StrInsert = StrInsert + "'PA'"
                    End If

                    ' Each row is written to Collection through TRANS on TranCon.
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' ***** FOR Reverse Branch

                    If Val(CashCode) <> 0 Then
                        ' The to-branch's mirror of the same line keeps the account and amount but
                        ' swaps BillNo prefix, RecIss, BType and flag, uses CashCode as TCusCode
                        ' and BrnCode as Branch. A receipt numbered 121 here is written as 'PA121'
                        ' with RecIss 'I' for the to-branch.
                        StrColumn = "CusCode,"
                        StrInsert = Val(.Items(O).SubItems(1).Text)
                        StrColumn = StrColumn + "RDate,"
                        StrInsert = StrInsert + "," + "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "BillDate,"
                        StrInsert = StrInsert + "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "BillNo,"
                        If Trim(CboTranType.Text) = "RECEIPT" Then
                            StrInsert = StrInsert + "'PA" & Val(PayRecNo) & "',"
                        Else
                            StrInsert = StrInsert + "'RE" & Val(PayRecNo) & "',"
                        End If
                        StrColumn = StrColumn + "Pieces,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Weight,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "LessWeight,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "NetWeight,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "PureWeight,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Amount,"
                        StrInsert = StrInsert + Format(Val(.Items(O).SubItems(3).Text), "0.00") + ","
                        StrColumn = StrColumn + "Remarks,"
                        StrInsert = StrInsert + "'" & Replace(Trim(.Items(O).SubItems(4).Text), "'", "''") & "',"
                        StrColumn = StrColumn + "OthRemrks,"
                        StrInsert = StrInsert + "'" & Replace(Trim(TxtOtherRemarks.Text), "'", "''") & "',"
                        StrColumn = StrColumn + "TCusCode,"
                        ' The to-branch's cash account from its paramcontrol stands where this
                        ' branch's cash account stood.
                        StrInsert = StrInsert + "" & Val(CashCode) & ","
                        StrColumn = StrColumn + "RefNo,"
                        StrInsert = StrInsert + "" & REFNNO & ","
                        StrColumn = StrColumn + "RecIssNo,"
                        StrInsert = StrInsert + "" & PayRecNo & ","
                        StrColumn = StrColumn + "YearControl,"
                        StrInsert = StrInsert + "'" & YearCon & "',"
                        StrColumn = StrColumn + "Node_Id,"
                        StrInsert = StrInsert + "'" & conset.Node_Id & "',"
                        StrColumn = StrColumn + "CashCounterCode,"
                        StrInsert = StrInsert + "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                        StrColumn = StrColumn + "Branch,"
                        ' BrnCode comes from the to-branch's Branch row, not from the text in
                        ' CboReverse.
                        StrInsert = StrInsert + "" & Val(BrnCode) & ","
                        StrColumn = StrColumn + "updated,"
                        StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "upstaff,"
                        StrInsert = StrInsert + "" & Val(Trim(MainForm.lblusercode.Text)) & ","
                        StrColumn = StrColumn + "uptime,"
                        StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn + "edi,"
                        StrInsert = StrInsert + "'N',"
                        StrColumn = StrColumn + "de,"
                        StrInsert = StrInsert + "'N',"
                        If ChkPettyCash.Checked = True Then
                            StrColumn = StrColumn + "CashCounterReport,"
                            StrInsert = StrInsert + "'N',"
                        End If
                        StrColumn = StrColumn + "ProjectCode,"
                        StrInsert = StrInsert + "" & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ","
                        StrColumn = StrColumn + "EntryPoint,"
                        StrInsert = StrInsert + "'BRANCHCASHTRANSFER',"
                        StrColumn = StrColumn + "RecIss,"
                        ' Reversed relative to the own-branch row: a RECEIPT here is written as an
                        ' issue ('I', 'CPAY', 'PA') for the to-branch.
                        If Trim(CboTranType.Text) = "RECEIPT" Then
                            StrInsert = StrInsert + "'I',"
                            StrColumn = StrColumn + "BType,"
                            StrInsert = StrInsert + "'CPAY',"
                            StrColumn = StrColumn + "flag"
                            StrInsert = StrInsert + "'PA'"
                        Else
                            StrInsert = StrInsert + "'R',"
                            StrColumn = StrColumn + "BType,"
                            StrInsert = StrInsert + "'CREC',"
                            StrColumn = StrColumn + "flag"
                            StrInsert = StrInsert + "'RE'"
                        End If

                        ' The mirror row goes into the same Collection table through the same
                        ' transaction on TranCon.
                        MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If

                    If ChkPettyCash.Checked = True Then

                        ' The petty-cash row copies the own-branch values into CollTran; it has no
                        ' EntryPoint column and adds AdjFlag, BillType, PettyCash and LineOrder.
                        StrColumn = "CusCode,"
                        StrInsert = Val(.Items(O).SubItems(1).Text)
                        StrColumn = StrColumn + "RDate,"
                        StrInsert = StrInsert + "," + "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "BillDate,"
                        StrInsert = StrInsert + "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "BillNo,"
                        If Trim(CboTranType.Text) = "RECEIPT" Then
                            StrInsert = StrInsert + "'RE" & Val(PayRecNo) & "',"
                        Else
                            StrInsert = StrInsert + "'PA" & Val(PayRecNo) & "',"
                        End If
                        StrColumn = StrColumn + "Pieces,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Weight,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "LessWeight,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "NetWeight,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "PureWeight,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Amount,"
                        StrInsert = StrInsert + Format(Val(.Items(O).SubItems(3).Text), "0.00") + ","
                        StrColumn = StrColumn + "Remarks,"
                        StrInsert = StrInsert + "'" & Replace(Trim(.Items(O).SubItems(4).Text), "'", "''") & "',"
                        StrColumn = StrColumn + "OthRemrks,"
                        StrInsert = StrInsert + "'" & Replace(Trim(TxtOtherRemarks.Text), "'", "''") & "',"
                        StrColumn = StrColumn + "TCusCode,"
                        StrInsert = StrInsert + "" & Val(TCusCode) & ","
                        StrColumn = StrColumn + "RefNo,"
                        StrInsert = StrInsert + "" & REFNNO & ","
                        StrColumn = StrColumn + "RecIssNo,"
                        StrInsert = StrInsert + "" & PayRecNo & ","
                        StrColumn = StrColumn + "YearControl,"
                        StrInsert = StrInsert + "'" & YearCon & "',"
                        StrColumn = StrColumn + "Node_Id,"
                        StrInsert = StrInsert + "'" & conset.Node_Id & "',"
                        StrColumn = StrColumn + "CashCounterCode,"
                        StrInsert = StrInsert + "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                        StrColumn = StrColumn + "Branch,"
                        StrInsert = StrInsert + "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        StrColumn = StrColumn + "updated,"
                        StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "upstaff,"
                        StrInsert = StrInsert + "" & Val(Trim(MainForm.lblusercode.Text)) & ","
                        StrColumn = StrColumn + "uptime,"
                        StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn + "edi,"
                        StrInsert = StrInsert + "'N',"
                        StrColumn = StrColumn + "de,"
                        StrInsert = StrInsert + "'N',"
                        ' This test sits inside a block that has already checked the box, so
                        ' CashCounterReport is always included in CollTran rows.
                        If ChkPettyCash.Checked = True Then
                            StrColumn = StrColumn + "CashCounterReport,"
                            StrInsert = StrInsert + "'N',"
                        End If
                        StrColumn = StrColumn + "ProjectCode,"
                        StrInsert = StrInsert + "" & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ","
                        StrColumn = StrColumn + "RecIss,"
                        If Trim(CboTranType.Text) = "RECEIPT" Then
                            StrInsert = StrInsert + "'R',"
                            StrColumn = StrColumn + "BType,"
                            StrInsert = StrInsert + "'CREC',"
                            ' Unlike the Collection inserts, flag carries a trailing comma here
                            ' because the CollTran columns continue after it.
                            StrColumn = StrColumn + "flag,"
                            StrInsert = StrInsert + "'RE',"
                        Else
                            StrInsert = StrInsert + "'I',"
                            StrColumn = StrColumn + "BType,"
                            StrInsert = StrInsert + "'CPAY',"
                            StrColumn = StrColumn + "flag,"
                            StrInsert = StrInsert + "'PA',"
                        End If
                        StrColumn = StrColumn + "AdjFlag,"
                        StrInsert = StrInsert + "'Y',"
                        StrColumn = StrColumn + "BillType,"
                        StrInsert = StrInsert + "'PA',"
                        StrColumn = StrColumn + "PettyCash,"
                        StrInsert = StrInsert + "'Y',"

                        ' LineOrder is always 1 and closes both lists without a comma.
                        StrColumn = StrColumn + "LineOrder"
                        StrInsert = StrInsert + "1"

                        MainForm.StrSqlT.CommandText = "insert into CollTran(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                Next

                ' After the loop one summary row is written for this branch: CusCode is the cash
                ' account, the amount is the whole list total, and flag is 'C'. Rows of 100 and
                ' 250.5 give an Amount of 350.50.
                StrColumn = "CusCode,"
                StrInsert = Val(TCusCode)
                StrColumn = StrColumn + "RDate,"
                StrInsert = StrInsert + "," + "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "BillDate,"
                StrInsert = StrInsert + "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "BillNo,"
                If Trim(CboTranType.Text) = "RECEIPT" Then
                    StrInsert = StrInsert + "'RE" & Val(PayRecNo) & "',"
                Else
                    StrInsert = StrInsert + "'PA" & Val(PayRecNo) & "',"
                End If
                StrColumn = StrColumn + "Pieces,"
                StrInsert = StrInsert + "0,"
                StrColumn = StrColumn + "Weight,"
                StrInsert = StrInsert + "0,"
                StrColumn = StrColumn + "LessWeight,"
                StrInsert = StrInsert + "0,"
                StrColumn = StrColumn + "NetWeight,"
                StrInsert = StrInsert + "0,"
                StrColumn = StrColumn + "PureWeight,"
                StrInsert = StrInsert + "0,"
                StrColumn = StrColumn + "Amount,"
                StrInsert = StrInsert + Format(Val(TxtTotal.Text), "0.00") + ","
                StrColumn = StrColumn + "Remarks,"
                ' Items(0) is reached only with a nonzero total, which calc can only produce from
                ' at least one row, so the first row's remarks and account are available.
                StrInsert = StrInsert + "'" & Replace(Trim(.Items(0).SubItems(4).Text), "'", "''") & "',"
                StrColumn = StrColumn + "OthRemrks,"
                StrInsert = StrInsert + "'" & Replace(Trim(TxtOtherRemarks.Text), "'", "''") & "',"
                StrColumn = StrColumn + "flag,"
                StrInsert = StrInsert + "'C',"
                StrColumn = StrColumn + "TCusCode,"
                ' TCusCode on the summary row is the first list row's account, whatever the other
                ' rows hold.
                StrInsert = StrInsert + "" & Val(.Items(0).SubItems(1).Text) & ","
                StrColumn = StrColumn + "RefNo,"
                StrInsert = StrInsert + "" & REFNNO & ","
                StrColumn = StrColumn + "RecIssNo,"
                StrInsert = StrInsert + "" & PayRecNo & ","
                StrColumn = StrColumn + "YearControl,"
                StrInsert = StrInsert + "'" & YearCon & "',"
                StrColumn = StrColumn + "Node_Id,"
                StrInsert = StrInsert + "'" & conset.Node_Id & "',"
                StrColumn = StrColumn + "CashCounterCode,"
                StrInsert = StrInsert + "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                StrColumn = StrColumn + "Branch,"
                StrInsert = StrInsert + "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn + "updated,"
                StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "upstaff,"
                StrInsert = StrInsert + "" & Val(Trim(MainForm.lblusercode.Text)) & ","
                StrColumn = StrColumn + "uptime,"
                StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn + "edi,"
                StrInsert = StrInsert + "'N',"
                StrColumn = StrColumn + "de,"
                StrInsert = StrInsert + "'N',"
                StrColumn = StrColumn + "EntryPoint,"
                StrInsert = StrInsert + "'BRANCHCASHTRANSFER',"
                If ChkPettyCash.Checked = True Then
                    StrColumn = StrColumn + "CashCounterReport,"
                    StrInsert = StrInsert + "'N',"
                End If
                StrColumn = StrColumn + "ProjectCode,"
                StrInsert = StrInsert + "" & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ","
                ' For a RECEIPT the summary row is typed 'CREC' but with RecIss 'I', the opposite
                ' of the line rows' 'R'; other types give 'CPAY' with 'R'.
                If Trim(CboTranType.Text) = "RECEIPT" Then
                    StrColumn = StrColumn + "BType,"
                    StrInsert = StrInsert + "'CREC',"
                    StrColumn = StrColumn + "RecIss"
                    StrInsert = StrInsert + "'I'"
                Else
                    StrColumn = StrColumn + "BType,"
                    StrInsert = StrInsert + "'CPAY',"
                    StrColumn = StrColumn + "RecIss"
                    StrInsert = StrInsert + "'R'"
                End If

                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

                ' ***** FOR Reverse Branch

                If Val(CashCode) <> 0 Then
                    ' The to-branch summary uses CashCode as CusCode and BrnCode as Branch, with
                    ' the BillNo prefix and BType swapped: a RECEIPT is written here as 'PA' plus
                    ' the number, with 'CPAY' and RecIss 'R'.
                    StrColumn = "CusCode,"
                    StrInsert = Val(CashCode)
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert + "," + "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert + "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillNo,"
                    If Trim(CboTranType.Text) = "RECEIPT" Then
                        StrInsert = StrInsert + "'PA" & Val(PayRecNo) & "',"
                    Else
                        StrInsert = StrInsert + "'RE" & Val(PayRecNo) & "',"
                    End If
                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Amount,"
                    StrInsert = StrInsert + Format(Val(TxtTotal.Text), "0.00") + ","
                    StrColumn = StrColumn + "Remarks,"
                    StrInsert = StrInsert + "'" & Replace(Trim(.Items(0).SubItems(4).Text), "'", "''") & "',"
                    StrColumn = StrColumn + "OthRemrks,"
                    StrInsert = StrInsert + "'" & Replace(Trim(TxtOtherRemarks.Text), "'", "''") & "',"
                    StrColumn = StrColumn + "flag,"
                    StrInsert = StrInsert + "'C',"
                    StrColumn = StrColumn + "TCusCode,"
                    StrInsert = StrInsert + "" & Val(.Items(0).SubItems(1).Text) & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert + "" & REFNNO & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert + "" & PayRecNo & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert + "'" & YearCon & "',"
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert + "'" & conset.Node_Id & "',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert + "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert + "" & Val(BrnCode) & ","
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "" & Val(Trim(MainForm.lblusercode.Text)) & ","
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'BRANCHCASHTRANSFER',"
                    If ChkPettyCash.Checked = True Then
                        StrColumn = StrColumn + "CashCounterReport,"
                        StrInsert = StrInsert + "'N',"
                    End If
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "" & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ","
                    If Trim(CboTranType.Text) = "RECEIPT" Then
                        StrColumn = StrColumn + "BType,"
                        StrInsert = StrInsert + "'CPAY',"
                        StrColumn = StrColumn + "RecIss"
                        StrInsert = StrInsert + "'R'"
                    Else
                        StrColumn = StrColumn + "BType,"
                        StrInsert = StrInsert + "'CREC',"
                        StrColumn = StrColumn + "RecIss"
                        StrInsert = StrInsert + "'I'"
                    End If

                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
            End With
' L1 is reached both by a jump on error and by falling through after the last insert; a blank
' Err.Description marks the fall-through case.
L1:
            If Trim(Err.Description) <> "" Then
                ' Yes clears the description, rolls back both transactions if they were begun, and
                ' Resume L0 reruns the whole write, including re-reading the numbers. No rolls
                ' back and falls through to the refresh below.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                    Err.Description = ""
                    If flg = 1 Then
                        TRANS.Rollback()
                        conset.ADOMainCon.RollbackTrans()
                    End If
                    Resume L0
                Else
                    If flg = 1 Then
                        TRANS.Rollback()
                        conset.ADOMainCon.RollbackTrans()
                    End If
                End If
            Else
                ' On success the SqlClient transaction is committed first and then the ADO one,
                ' and the number shown is the PayRecNo used in every BillNo and RecIssNo.
                TRANS.Commit()
                conset.ADOMainCon.CommitTrans()
                MsgBox("ReceiptNo : " & PayRecNo, MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "M.Arun")
            End If

            ' After a commit or a declined retry, the view is refreshed and CmdAdd_Click runs with
            ' the shared click args.
            CmdView_Click(CmdView, conset.SKClick)
            CmdAdd_Click(CmdAdd, conset.SKClick)


        Else
            ' When the user declines, Clear also drops the columns, so all five are rebuilt in the
            ' order whose subitem indexes TxtRemarks_KeyDown and SAV rely on; AcctCode has width 0
            ' and stays hidden.
            With LstAdd
                .Clear()
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("AcctCode", 0, HorizontalAlignment.Right)
                .Columns.Add("Name", 300, HorizontalAlignment.Left)
                .Columns.Add("Amount", 75, HorizontalAlignment.Right)
                .Columns.Add("Remarks", 300, HorizontalAlignment.Right)
            End With
            ' Tot runs, and the method returns without writing anything.
            Tot()
            Exit Sub
        End If
    End Sub
End Class
