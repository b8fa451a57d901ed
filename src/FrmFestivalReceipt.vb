Imports System.Math
Imports System.Data.SqlClient
Partial Public Class FrmFestivalReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves one festival receipt in a single SQL transaction on conset.TranCon. It first validates
    ''' the dates, the party and the festival, and resolves the ledger accounts. It then reserves
    ''' RefNo from BControl and a receipt number from BillControl. It writes two Collection rows for
    ''' each LstAdd line and one MemberTrans summary row, commits, writes a print-control text file
    ''' and resets the form. In edit mode (EntMode 2) the earlier rows are soft deleted first, and
    ''' the earlier receipt number and bill number are reused.
    ''' </summary>
    Private Sub SAVE()

        ' Discount ledger account code, read from ParamControl DISCOUNTCODE. The save stops before
        ' any write if it resolves to zero.
        Dim DisAc As Double
        Dim StrSql As String = ""
        Dim tds As String = ""
        Dim RSControl As SqlDataReader
        Dim I As Integer
        Dim TotalAmount As Double
        ' Account code used as CusCode on every contra Collection row and as AgainstCusCode on
        ' MemberTrans. It is copied from FestivalCode once the lock loop starts.
        Dim CusCode As Double
        Dim CusCodeSt As String
        ' AccountCode of the matched FunctionMaster row. It must be positive for the save to go
        ' on.
        Dim FestivalCode As Double
        Dim RSRecIssNoControl As ADODB.Recordset = New ADODB.Recordset
        ' TDS ledger account from ParamControl TDSCODE. It is looked up only when TxtTDS holds a
        ' non-zero value.
        Dim TDS_AC As Double
        ' Reused twice: first as the retry counter for the BControl wait loop, then as the
        ' ListView row index in the insert loop.
        Dim J As Integer
        ' FunctionCode of the matched festival. It is written to MemberTrans.FestivalCode, not to
        ' Collection.
        Dim NarrationCode As Integer

        ' The date checks compare against the server date and the financial-year bounds held on
        ' MainForm. Any failure returns focus to the picker before anything is read or written.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpTranDate.Focus()
            Exit Sub
        End If

        If DtpTranDate.Value > MainForm.DtpFinancialYearToDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpTranDate.Focus()
            Exit Sub
        End If

        If DtpTranDate.Value < MainForm.DtpFinancialYearFrDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpTranDate.Focus()
            Exit Sub
        End If

        ' Combo entries carry their numeric code after a backtick. Mid from the character after
        ' the backtick plus Val gives the code, so "Party ` 1024" yields 1024. With no backtick,
        ' InStr returns 0, Mid starts at 1, and Val reads only the leading digits of the whole
        ' text. That usually gives 0, and the party is rejected.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If

        ' A non-zero Others amount needs an Others account whose code, parsed the same way, is
        ' non-zero.
        If Val(TxtOthers.Text) <> 0 And Val(Trim(Mid(CboOthers.Text, InStr(Trim(CboOthers.Text), "`") + 1))) = 0 Then
            MsgBox("Invlid Other A/C Name")
            Exit Sub
        End If

        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            Exit Sub
        End If

        DisAc = 0

        TotalAmount = 0
        FestivalCode = 0
        NarrationCode = 0
        Dim NewRecIssNo As Long
        Dim NewRefNo As Double
        Dim RsFestival As SqlDataReader
        ' The festival name is matched exactly, after single quotes are doubled. Rows with de='Y'
        ' or Active='N' are excluded, and only the first matching row is read.
        RsFestival = conset.SKDATA("Select * from FunctionMaster where FunctionName='" & Replace(Trim(CboFestival.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' ", conset.MainCon)
        If RsFestival.Read Then
            ' Appending "" turns a DBNull field into an empty string, so Val yields 0 instead of
            ' raising. The positivity check below then rejects it.
            FestivalCode = Val(RsFestival("AccountCode") & "")
            NarrationCode = Val(RsFestival("FunctionCode") & "")
            RsFestival.Close()
        Else
            RsFestival.Close()
            MsgBox("Invalid Festival Name")
            CboFestival.Focus()
            Exit Sub
        End If

        ' Both codes must be positive: the account code feeds every contra row, and the function
        ' code feeds the MemberTrans summary.
        If Val(NarrationCode) <= 0 Or Val(FestivalCode) <= 0 Then
            MsgBox("Invalid Festival Name")
            CboFestival.Focus()
            Exit Sub
        End If


        TotalAmount = Val(TxtAmount.Text)


        ' A mismatch stops the save with "Amount Not Tally" while nothing has been written yet.
        If TotalAmount <> Val(Val(TxtAmount.Text) + Val(TxtDiscount.Text)) Then
            MsgBox("Amount Not Tally")
            Exit Sub
        End If
        ' These boxes are cleared and Total set to Amount before the confirmation. Every later
        ' read of them in this method therefore sees the cleared values, and TxtTotal equals
        ' TxtAmount.
        TxtDiscount.Text = ""
        TxtTDS.Text = ""
        TxtOthers.Text = ""
        TxtTotal.Text = Val(TxtAmount.Text)

        ' Rejects a negative total, for example an Amount of -50, again before any database work.
        If Val(TxtTotal.Text) < 0 Then
            MsgBox("Amount Not Tally")
            Exit Sub
        End If


        Dim RSCrFestCash As ADODB.Recordset
        Dim RsTDS As SqlDataReader
        Dim BillNo As String
        Dim EntControl As String = ""
        Dim UpDated As String

        BillNo = ""
        UpDated = ""
        ' EntMode 1 asks to confirm a new receipt and shows Amount less TDS and Others; EntMode 2
        ' asks to confirm an edit. The answer is held as a String and compared with
        ' MsgBoxResult.Yes below. A No answer ends at "No Record Save".
        If EntMode = 1 Then
            UpDated = MsgBox("Do You Want Save Final Amount = " & Val(TxtAmount.Text) - (Val(TxtTDS.Text) + Val(TxtOthers.Text)), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            UpDated = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If

        If UpDated = MsgBoxResult.Yes Then
            ' From here on, any runtime error jumps to L1. There the transaction is rolled back,
            ' and the user may restart from L0.
            On Error GoTo L1
            ' Cmdload is built once, before the L0 restart point, on conset.MainCon against
            ' BControl in the TRANDB database. It is rebuilt after the lock is taken.
            Dim Cmdload As New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
L0:
            ' LL aliases LstAdd. The columns read for each row are SubItems(1) account code, (2)
            ' signed amount, (3) flag, (6) remarks, (7) cheque number and (8) cheque date.
            Dim LL As ListView = LstAdd
            I = 0


            TDS_AC = 0
            ' A missing or DBNull ParamLong leaves TDS_AC at 0. That aborts the save before the
            ' transaction starts, so there is nothing to roll back.
            If Val(TxtTDS.Text) <> 0 Then
                RsTDS = conset.SKDATA("select * from paramcontrol where paramcode='TDSCODE'", conset.MainCon)
                If RsTDS.Read Then
                    If RsTDS("paramlong") Is DBNull.Value = False Then
                        TDS_AC = RsTDS("ParamLong")
                    End If
                End If

                If Val(TDS_AC) = 0 Then
                    MsgBox("Please Fill ParamControl Set TDS Account Code")
                    TxtBal.Focus()
                    Exit Sub
                End If
            End If


            J = 0
            CusCode = FestivalCode

            DisAc = 0

            ' The discount account is required on every save, whatever TxtDiscount holds. The
            ' reader is closed before the next query runs on the same connection.
            RsTDS = conset.SKDATA("select * from paramcontrol where paramcode='DISCOUNTCODE'", conset.MainCon)
            If RsTDS.Read Then
                If RsTDS("paramlong") Is DBNull.Value = False Then
                    DisAc = RsTDS("ParamLong")
                End If
            End If
            If RsTDS.IsClosed = False Then RsTDS.Close()

            If Val(DisAc) = 0 Then
                MsgBox("Please Fill ParamControl Set DISCOUNTCODE Account Code")
                TxtBal.Focus()
                Exit Sub
            End If

' Waits until BControl has a row whose Lok is not 'Y'. While another save holds it, the query is
' repeated with no pause, up to 1000 reads in all. The user is then asked whether to keep trying,
' and No abandons the save before anything is written.
Retry:
            RSControl = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", conset.TranCon)
            If RSControl.Read Then

                ' The values read here are provisional. NewRefNo and EntControl are read again
                ' under the lock below.
                If (RSControl("RefNo")) Is DBNull.Value = False Then
                    NewRefNo = RSControl("RefNo")
                End If

                ' IIf maps an empty or DBNull YearControl to an empty string.
                EntControl = IIf(RSControl("YearControl") & "" = "", "", RSControl("YearControl"))
                If RSControl.IsClosed = False Then RSControl.Close()
            Else
                If RSControl.IsClosed = False Then RSControl.Close()
                J = J + 1
                If J < 1000 Then
                    GoTo Retry
                Else
                    Dim Bin As String
                    Bin = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                    If Bin = MsgBoxResult.Yes Then
                        GoTo Retry
                    End If
                    MsgBox("Sorry this Record Not Save")
                    Exit Sub
                End If
            End If

            ' The transaction on TranCon covers every write that follows. The SELECT with UPDLOCK
            ' and HOLDLOCK runs only for its locks. It keeps BControl rows update-locked until
            ' commit or rollback, so a second save that reaches this point waits instead of
            ' reading the same RefNo.
            TRANS = conset.TranCon.BeginTransaction
            Dim CmdLok As New SqlCommand("Select * from BControl with (updlock,holdlock)", conset.TranCon, TRANS)
            CmdLok.ExecuteNonQuery()
            I = 1
            ' A State other than 0 means MainCon is not Closed. Closing and reopening it drops any
            ' reader still open on that connection before a new one is taken.
            If Cmdload.Connection.State <> 0 Then
                Cmdload.Connection.Close()
            End If


            ' RefNo is read again after the lock and incremented, so a stored 41 gives 42. A
            ' DBNull RefNo, or no BControl row, leaves NewRefNo at 0 and EntControl empty. The
            ' receipt number starts at 1.
            Cmdload = New SqlClient.SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
            Cmdload.Connection.Open()
            Cmdload.ExecuteNonQuery()
            MainForm.RSS = Cmdload.ExecuteReader

            NewRecIssNo = 1
            NewRefNo = 0
            EntControl = ""
            If MainForm.RSS.Read Then
                If (MainForm.RSS("RefNo")) Is DBNull.Value = False Then
                    NewRefNo = MainForm.RSS("RefNo") + 1
                End If
                EntControl = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' StrSqlT is bound to TranCon and TRANS, so all writes through it commit or roll back
            ' together. Its placeholder text never runs, because each write below sets CommandText
            ' first.
            MainForm.StrSqlT = New SqlClient.SqlCommand("select * from Collection where 1=2", conset.TranCon)
            MainForm.StrSqlT.Transaction = TRANS

            ' If a FESTIVAL RECEIPT row exists, the receipt number is max(BillNo)+1, so 17 gives
            ' 18. Otherwise that row is inserted inside the transaction and the number stays 1.
            ' These reads go through MainCon, outside TRANS.
            RsTDS = conset.SKDATA("Select * from " & conset.TRANDB & ".Dbo.BillControl Where BillType='FESTIVAL RECEIPT'", conset.MainCon)
            If RsTDS.Read Then
                If RsTDS.IsClosed = False Then RsTDS.Close()
                RsTDS = conset.SKDATA("Select max(BillNo) FestivalRecNo from " & conset.TRANDB & ".Dbo.BillControl Where isnull(BillType,'')='FESTIVAL RECEIPT'", conset.MainCon)
                If RsTDS.Read Then
                    If (RsTDS("FestivalRecNo")) Is DBNull.Value = False Then
                        NewRecIssNo = RsTDS("FestivalRecNo") + 1
                    End If
                End If
                If RsTDS.IsClosed = False Then RsTDS.Close()
            Else
                If RsTDS.IsClosed = False Then RsTDS.Close()
                MainForm.StrSqlT.CommandText = "insert into BillControl(BillType) values ('FESTIVAL RECEIPT')"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If

            '----------------update Control-----------------
            If EntMode = 2 Then
                ' Edit keeps the earlier receipt number. BControl.RefNo is advanced without
                ' setting Lok. The old Collection rows and 'FE' MemberTrans rows matching the old
                ' RecIssNo, RefNo, YearControl and RDate are soft deleted (de='Y'), with
                ' Transfered cleared. They are stamped with the user, a dd/MMM/yyyy date and an
                ' unpadded H:M:S time such as 9:5:7.
                NewRecIssNo = ERecIssNo
                MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & NewRefNo
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',de='Y',DESTAFF=" & Val(conset.UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & _
                                                " and YearControl ='" & Replace(Trim(EYearControl), "'", "''") & "' and Rdate='" & ERDate & "'"
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update MemberTrans set Transfered='',de='Y',DESTAFF=" & Val(conset.UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(BillTypes,'') in('FE') and RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & _
                                                " and YearControl ='" & Replace(Trim(EYearControl), "'", "''") & "' and Rdate='" & ERDate & "'"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' The edited receipt keeps its earlier bill number, so printed references stay the
                ' same.
                BillNo = EBillNo
            Else
                ' New receipt: the bill number is derived from the server clock instead of the
                ' receipt counter.
                BillNo = ""
                Dim ServerDate As String = ""
                ' The server time comes from a query on the Code table. If that table returns no
                ' row, the transaction is rolled back and nothing is saved.
                RsTDS = conset.SKDATA("Select GetDate() ServerDates from Code", conset.MainCon)
                If RsTDS.Read Then
                    ' ServerDate is Node_Id followed by the server time formatted to milliseconds
                    ' as 17 digits.
                    ServerDate = Trim(conset.Node_Id) & Format(RsTDS("ServerDates"), "ddMMyyyyHHmmssfff")
                Else
                    MsgBox("Generate Error Kindly ReTry")
                    TRANS.Rollback()
                    Exit Sub
                End If
                If RsTDS.IsClosed = False Then RsTDS.Close()
                ' Lok='Y' marks BControl busy for the wait loop of other saves. BillControl.BillNo
                ' takes the new receipt number, along with the entry date and the update stamps.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & NewRefNo
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update Billcontrol set BillNo=" & NewRecIssNo & ",EntryDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',LUpDated='" & Now.ToString("dd/MMM/yyyy") & "',LUpTime='" & Now.ToString("dd/MMM/yyyy") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(BillType,'')='FESTIVAL RECEIPT'"
                MainForm.StrSqlT.ExecuteNonQuery()

                Dim K As Integer
                ' Each character of ServerDate is substituted in turn. Digits map through the
                ' fixed letter table below, "/" becomes "Z", and any other character, such as a
                ' letter in Node_Id, is copied as is. A blank becomes empty after Trim and drops
                ' out, so "A05" becomes "ASE".
                For I = 1 To Len(Trim(ServerDate))
                    If Trim(Mid(Trim(ServerDate), I, 1)) = "0" Then
                        BillNo = BillNo & "S"
                    Else
                        If Trim(Mid(Trim(ServerDate), I, 1)) = "1" Then
                            BillNo = BillNo & "J"
                        Else
                            If Trim(Mid(Trim(ServerDate), I, 1)) = "2" Then
                                BillNo = BillNo & "O"
                            Else
                                If Trim(Mid(Trim(ServerDate), I, 1)) = "3" Then
                                    BillNo = BillNo & "I"
                                Else
                                    If Trim(Mid(Trim(ServerDate), I, 1)) = "4" Then
                                        BillNo = BillNo & "C"
                                    Else
                                        If Trim(Mid(Trim(ServerDate), I, 1)) = "5" Then
                                            BillNo = BillNo & "E"
                                        Else
                                            If Trim(Mid(Trim(ServerDate), I, 1)) = "6" Then
                                                BillNo = BillNo & "R"
                                            Else
                                                If Trim(Mid(Trim(ServerDate), I, 1)) = "7" Then
                                                    BillNo = BillNo & "U"
                                                Else
                                                    If Trim(Mid(Trim(ServerDate), I, 1)) = "8" Then
                                                        BillNo = BillNo & "B"
                                                    Else
                                                        If Trim(Mid(Trim(ServerDate), I, 1)) = "9" Then
                                                            BillNo = BillNo & "Y"
                                                        Else
                                                            If Trim(Mid(Trim(ServerDate), I, 1)) = "/" Then
                                                                BillNo = BillNo & "Z"
                                                            Else
                                                                BillNo = BillNo & Trim(Mid(Trim(ServerDate), I, 1))
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' The bill number is "FE", then the encoded text, "-", YearControl, and the branch
                ' code parsed from CboBranch. For example, encoded "ASE" with YearControl "Y" and
                ' branch 3 gives "FEASE-Y3".
                BillNo = "FE" & BillNo & "-" & EntControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            End If

            ' Each ListView row yields two Collection rows with the same unsigned amount. One is
            ' on the row's own account with its own flag, the other on the festival account with
            ' flag 'FE', and their RecIss values are opposite.
            For J = 0 To LL.Items.Count - 1
                ' The column and value lists are built in step. Every value ends with a comma
                ' except the final RecIss, which closes both lists.
                StrColumn = "CusCode,"
                StrInsert = Trim(LL.Items(J).SubItems(1).Text)

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "," & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "" & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'" & BillNo & "',"

                StrColumn = StrColumn & "BType,"
                ' The collection mode sets BType: CREDITCARD gives RREC, CHEQUE gives BREC, ONLINE
                ' gives OREC, and anything else, including empty, gives CREC. The same mapping
                ' recurs for every row type below.
                If Trim(CboColl.Text) = "CREDITCARD" Then
                    StrInsert = StrInsert & "'RREC',"
                Else
                    If Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BREC',"
                    Else
                        If Trim(CboColl.Text) = "ONLINE" Then
                            StrInsert = StrInsert & "'OREC',"
                        Else
                            StrInsert = StrInsert & "'CREC',"
                        End If
                    End If
                End If

                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0,"


                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "Amount,"
                ' The amount is stored unsigned and the sign moves into RecIss. +250 stores 250.00
                ' with 'I' on this row and 'R' on the festival row. -250 stores 250.00 with 'R'
                ' here and 'I' there. Zero takes the else branch and stores 0.00.
                If Val(LL.Items(J).SubItems(2).Text) > 0 Then
                    StrInsert = StrInsert & Format(Val(LL.Items(J).SubItems(2).Text), "0.00") & ","
                Else
                    StrInsert = StrInsert & Format(Val(LL.Items(J).SubItems(2).Text) * -1, "0.00") & ","
                End If

                StrColumn = StrColumn & "flag,"
                ' Doubling single quotes keeps a flag containing an apostrophe inside its SQL
                ' literal.
                StrInsert = StrInsert & "'" & Replace(Trim(LL.Items(J).SubItems(3).Text), "'", "''") & "',"
                StrColumn = StrColumn & "TCusCode,"
                ' TCusCode on every Collection row written by this save is the party code from
                ' CmbParty.
                StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & NewRefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & NewRecIssNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & EntControl & "',"

                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(LL.Items(J).SubItems(6).Text), "'", "''") & "',"

                ' The cheque columns are added only when the row has a value. Column and value are
                ' appended together, so the two lists never get out of step.
                If Trim(LL.Items(J).SubItems(7).Text) <> "" Then
                    StrColumn = StrColumn & "ChqNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(LL.Items(J).SubItems(7).Text), "'", "''") & "',"
                End If
                If Trim(LL.Items(J).SubItems(8).Text) <> "" Then
                    StrColumn = StrColumn & "ChqDate,"
                    StrInsert = StrInsert & "'" & Replace(Trim(LL.Items(J).SubItems(8).Text), "'", "''") & "',"
                End If

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(MainForm.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode,"
                ' Collection rows take ProjectCode from conset.SeleProjectCode, while the
                ' MemberTrans row takes it from cboProject.
                StrInsert = StrInsert & conset.SeleProjectCode & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'FESTIVALRECEIPT',"
                StrColumn = StrColumn & "RecIss"


                If Val(LL.Items(J).SubItems(2).Text) > 0 Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If

                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

                ' Contra row: CusCode is the festival account, and the value list restarts from
                ' the number rather than from a literal.
                StrColumn = "CusCode,"
                StrInsert = CusCode

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "," & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'" & BillNo & "',"

                StrColumn = StrColumn & "BType,"
                If Trim(CboColl.Text) = "CREDITCARD" Then
                    StrInsert = StrInsert & "'RREC',"
                Else
                    If Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BREC',"
                    Else
                        If Trim(CboColl.Text) = "ONLINE" Then
                            StrInsert = StrInsert & "'OREC',"
                        Else
                            StrInsert = StrInsert & "'CREC',"
                        End If
                    End If
                End If

                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0,"


                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "Amount,"
                If Val(LL.Items(J).SubItems(2).Text) > 0 Then
                    StrInsert = StrInsert & Format(Val(LL.Items(J).SubItems(2).Text), "0.00") & ","
                Else
                    StrInsert = StrInsert & Format(Val(LL.Items(J).SubItems(2).Text) * -1, "0.00") & ","
                End If

                StrColumn = StrColumn & "flag,"
                ' The flag 'FE' marks the festival side of the pair, whatever flag the ListView
                ' row carried.
                StrInsert = StrInsert & "'FE',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & NewRefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & NewRecIssNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & EntControl & "',"

                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(LL.Items(J).SubItems(6).Text), "'", "''") & "',"

                If Trim(LL.Items(J).SubItems(7).Text) <> "" Then
                    StrColumn = StrColumn & "ChqNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(LL.Items(J).SubItems(7).Text), "'", "''") & "',"
                End If
                If Trim(LL.Items(J).SubItems(8).Text) <> "" Then
                    StrColumn = StrColumn & "ChqDate,"
                    StrInsert = StrInsert & "'" & Replace(Trim(LL.Items(J).SubItems(8).Text), "'", "''") & "',"
                End If

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(MainForm.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & conset.SeleProjectCode & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'FESTIVALRECEIPT',"
                StrColumn = StrColumn & "RecIss"

                ' RecIss is the reverse of the first row of the pair, so a positive amount gives
                ' 'R' here.
                If Val(LL.Items(J).SubItems(2).Text) > 0 Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If

                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()


            Next
            ' One MemberTrans summary row per receipt, written after the loop. It has the party as
            ' CusCode, the festival account as AgainstCusCode, and TxtTotal as Amount. It also
            ' carries BillTypes 'FE', which the edit soft delete matches, RecPay 'M' and RecIss
            ' 'R'.
            StrColumn = "CusCode,"
            StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "AgainstCusCode,"
            StrInsert = StrInsert & CusCode & ","

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillNo,"
            StrInsert = StrInsert & "'" & BillNo & "',"
            StrColumn = StrColumn & "BillTypes,"
            StrInsert = StrInsert & "'FE',"

            StrColumn = StrColumn & "BType,"
            If Trim(CboColl.Text) = "CREDITCARD" Then
                StrInsert = StrInsert & "'RREC',"
            Else
                If Trim(CboColl.Text) = "CHEQUE" Then
                    StrInsert = StrInsert & "'BREC',"
                Else
                    If Trim(CboColl.Text) = "ONLINE" Then
                        StrInsert = StrInsert & "'OREC',"
                    Else
                        StrInsert = StrInsert & "'CREC',"
                    End If
                End If
            End If

            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & Format(Val(TxtTotal.Text), "0.00") & ","

            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & NewRefNo & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & Val(NewRecIssNo) & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & EntControl & "',"
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

            If Trim(TxtChqNo.Text) <> "" Then
                StrColumn = StrColumn & "ChqNo,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
            End If
            ' ChqDate comes from DtpChqdate, and only when a cheque number was typed.
            If Trim(TxtChqNo.Text) <> "" Then
                StrColumn = StrColumn & "ChqDate,"
                StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
            End If

            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & conset.Node_Id & "',"

            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"


            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "ProjectCode,"
            StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & Val(Trim(MainForm.lblusercode.Text)) & ","
            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"

            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "RecPay,"
            StrInsert = StrInsert & "'M',"
            StrColumn = StrColumn & "Flag,"
            ' The flag is copied from the first ListView row. With an empty list, Items(0) raises
            ' an error that lands in L1, and the transaction is rolled back.
            StrInsert = StrInsert & "'" & Replace(Trim(LL.Items(0).SubItems(3).Text), "'", "''") & "',"
            StrColumn = StrColumn & "FestivalCode,"
            ' The FunctionCode of the festival, not its account code, goes into
            ' MemberTrans.FestivalCode.
            StrInsert = StrInsert & NarrationCode & ","
            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'FESTIVALRECEIPT',"
            StrColumn = StrColumn & "RecIss"
            StrInsert = StrInsert & "'R'"
            MainForm.StrSqlT.CommandText = "insert into MemberTrans(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' When a discount is present, one Collection row goes to the DisAc account with flag
            ' 'LS'. A positive amount gives RecIss 'I', otherwise 'R', and the amount is stored
            ' unsigned.
            If Val(TxtDiscount.Text) <> 0 Then
                StrColumn = "CusCode,"

                StrInsert = DisAc

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "," & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'" & BillNo & "',"

                StrColumn = StrColumn & "BType,"
                If Trim(CboColl.Text) = "CREDITCARD" Then
                    StrInsert = StrInsert & "'RREC',"
                Else
                    If Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BREC',"
                    Else
                        If Trim(CboColl.Text) = "ONLINE" Then
                            StrInsert = StrInsert & "'OREC',"
                        Else
                            StrInsert = StrInsert & "'CREC',"
                        End If
                    End If
                End If


                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0,"


                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "Amount,"
                If Val(TxtDiscount.Text) > 0 Then
                    StrInsert = StrInsert & Format(Val(TxtDiscount.Text), "0.00") & ","
                Else
                    StrInsert = StrInsert & Format(Val(TxtDiscount.Text) * -1, "0.00") & ","
                End If

                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'LS',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & NewRefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & NewRecIssNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & EntControl & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(MainForm.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & conset.SeleProjectCode & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'FESTIVALRECEIPT',"
                StrColumn = StrColumn & "RecIss"

                If Val(TxtDiscount.Text) > 0 Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If

                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

            End If
            ' A TDS amount produces one Collection row on TDS_AC with flag 'OT'. It uses the same
            ' unsigned amount and sign-to-RecIss rule.
            If Val(TxtTDS.Text) <> 0 Then
                StrColumn = "CusCode,"

                StrInsert = TDS_AC

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "," & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'" & BillNo & "',"

                StrColumn = StrColumn & "BType,"
                If Trim(CboColl.Text) = "CREDITCARD" Then
                    StrInsert = StrInsert & "'RREC',"
                Else
                    If Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BREC',"
                    Else
                        If Trim(CboColl.Text) = "ONLINE" Then
                            StrInsert = StrInsert & "'OREC',"
                        Else
                            StrInsert = StrInsert & "'CREC',"
                        End If
                    End If
                End If

                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0,"


                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "Amount,"
                If Val(TxtTDS.Text) > 0 Then
                    StrInsert = StrInsert & Format(Val(TxtTDS.Text), "0.00") & ","
                Else
                    StrInsert = StrInsert & Format(Val(TxtTDS.Text) * -1, "0.00") & ","
                End If

                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'OT',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & NewRefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & NewRecIssNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & EntControl & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(MainForm.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & conset.SeleProjectCode & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'FESTIVALRECEIPT',"
                StrColumn = StrColumn & "RecIss"

                If Val(TxtTDS.Text) > 0 Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If

                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

            End If
            ' An Others amount produces one Collection row on the account parsed from CboOthers,
            ' also with flag 'OT'.
            If Val(TxtOthers.Text) <> 0 Then
                StrColumn = "CusCode,"
                ' CusCode is the account parsed from CboOthers, already checked to be non-zero
                ' when TxtOthers is non-zero.
                StrInsert = Val(Trim(Mid(CboOthers.Text, InStr(Trim(CboOthers.Text), "`") + 1)))

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "," & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'" & BillNo & "',"

                StrColumn = StrColumn & "BType,"
                If Trim(CboColl.Text) = "CREDITCARD" Then
                    StrInsert = StrInsert & "'RREC',"
                Else
                    If Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BREC',"
                    Else
                        If Trim(CboColl.Text) = "ONLINE" Then
                            StrInsert = StrInsert & "'OREC',"
                        Else
                            StrInsert = StrInsert & "'CREC',"
                        End If
                    End If
                End If

                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0,"


                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "Amount,"
                If Val(TxtOthers.Text) > 0 Then
                    StrInsert = StrInsert & Format(Val(TxtOthers.Text), "0.00") & ","
                Else
                    StrInsert = StrInsert & Format(Val(TxtOthers.Text) * -1, "0.00") & ","
                End If

                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'OT',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & NewRefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & NewRecIssNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & EntControl & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(MainForm.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & conset.SeleProjectCode & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'FESTIVALRECEIPT',"
                StrColumn = StrColumn & "RecIss"

                If Val(TxtOthers.Text) > 0 Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If

                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

            End If
            LL = Nothing
            ' The customer's LastVisitTime in the MAINDB database becomes the transaction date
            ' plus the current clock time in hh:mm tt form. The update applies only when the
            ' stored value is earlier or empty, so a back-dated receipt leaves a later visit
            ' untouched. It runs inside TRANS.
            MainForm.StrSqlT.CommandText = "update " & conset.MAINDB & ".Dbo.Customer set Transfered='',LastVisitTime='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & " " & Now.ToString("hh:mm tt") & "' where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and (LastVisitTime<'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & " " & Now.ToString("hh:mm tt") & "' or isnull(LastVisitTime,'')='')"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Clears the busy flag on every BControl row. Once the commit releases the locks,
            ' waiting saves pass their wait loop.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()

L1:
            If Trim(Err.Description) <> "" Then
                ' Yes rolls back and resumes at L0. That repeats the whole database part: the
                ' ParamControl lookups, the BControl wait, fresh numbers and all inserts. No rolls
                ' back and leaves the form as it was.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    ' A SqlTransaction whose Connection is Nothing has already completed. The test
                    ' skips rollback when no live transaction was started before the error.
                    If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                    Resume L0
                End If
                Err.Description = ""
                If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
            Else
                ' The commit makes the receipt permanent. From here, errors go to L2, which only
                ' shows a message.
                TRANS.Commit()
                On Error GoTo L2

                ' Shows the receipt number taken from BillControl, not the encoded bill number.
                MsgBox("ReceiptNo : " & NewRecIssNo, MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro")

                ' Writes SupSalPrint.txt in SKCurDir, replacing it on each save. The keys are
                ' padded so every colon falls at column 12: "RefNo" plus 7 spaces is 12
                ' characters, and "YearControl" plus 1 space is also 12.
                FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))

                PrintLine(1, "RefNo" & Space(7) & ":" & Val(NewRefNo))

                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(NewRecIssNo))

                PrintLine(1, "BillType" & Space(4) & ":J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(EntControl))

                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))

                FileClose(1)

                ' RecPrint runs only on Yes. cls and the CmdAdd_Click handler run whatever the
                ' answer, readying the form for the next entry.
                If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then RecPrint()
                cls()
                CmdAdd_Click(CmdAdd, conset.SKClick)

            End If
        Else
            ' The user declined the confirmation, so no query or write has been made.
            MsgBox("No Record Save")
        End If
        ' Keeps the normal path from falling into the L2 handler.
        Exit Sub
L2:
        ' Only errors raised after the commit arrive here. The receipt is already saved even
        ' though this message appears.
        MsgBox(Err.Description)

    End Sub

End Class
