' Saves a harvest issue entry. It first checks the date, party, project and total on the form and
' asks for confirmation. It then writes one Collection row per LstAdd item, a contra row on the
' HARVESTDUES account, an optional CollTran row and an optional discount row, one OutStanding row
' and a customer visit update, all in one transaction on conset.TranCon. Before the transaction
' opens, it polls BControl until it finds a row whose Lok is not 'Y'. RefNo comes from BControl
' and the bill number from BillControl, and both are written back in the same transaction. All
' writes go through the shared MainForm.StrSqlT command, with values given partly as SQL text and
' partly as parameters added by AddTextParameter.
Imports System.Data.SqlClient

Partial Public Class FrmHarvestEntry
    Inherits Form

    ''' <summary>
    ''' Its results are the database rows, a small key file and an optional print. Nothing is
    ''' written when a check fails, when the user answers No, or when EntMode is neither 1 nor 2,
    ''' because VarMyRes then stays empty and the "No Record Save" branch runs.
    ''' </summary>
    Private Sub SAVE()
        ' Covers validation, the confirmation prompt and the print after the commit. No transaction
        ' is open then, so an error here only shows its message.
        On Error GoTo ERR1
        Dim Recno As Double
        Dim Ht As Double
        Dim STRecNo As Double
        Dim CHT As Double
        Dim MKey As Double
        Dim STMKey As Double
        Dim LCollNo As Double
        Dim YearNo As String
        Dim CRSTRefNo As String
        Dim RSS As SqlDataReader
        Dim ADORSTrans As ADODB.Recordset
        Dim val1 As Double
        Dim I As Integer
        Dim Dis As Double
        Dim IntDis As Double
        Dim YYCode As Double
        Dim Buyer As Double
        Dim YearValue1 As Double
        ADORSTrans = New ADODB.Recordset
        ' The type is set to PAYMENT here, before the type check and before each RecIss choice
        ' below, all of which read cboPayRec.Text.
        cboPayRec.Text = "PAYMENT"
        ' The transaction date must not be after the server date held on MainForm, and it must
        ' fall inside the financial year bounds stored there. The comparisons are strict, so a
        ' date equal to either bound passes.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ", MsgBoxStyle.OkOnly, conset.CompName)
            DtpTranDate.Focus()
            Exit Sub
        ElseIf DtpTranDate.Value > MainForm.DtpFinancialYearToDate.Value Then
            MsgBox("Mis Matching Financial Year", MsgBoxStyle.OkOnly, conset.CompName)
            DtpTranDate.Focus()
            Exit Sub
        ElseIf DtpTranDate.Value < MainForm.DtpFinancialYearFrDate.Value Then
            MsgBox("Mis Matching Financial Year", MsgBoxStyle.OkOnly, conset.CompName)
            DtpTranDate.Focus()
            Exit Sub
        ElseIf Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name", MsgBoxStyle.OkOnly, conset.CompName)
            Exit Sub
        ElseIf DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ", MsgBoxStyle.OkOnly, conset.CompName)
            Exit Sub
        ElseIf UCase(Trim(cboPayRec.Text)) = "PAYMENT" Or UCase(Trim(cboPayRec.Text)) = "RECEIPT" Then
        Else
            MsgBox("Invalid Payment Receipt Type", MsgBoxStyle.OkOnly, conset.CompName)
            Exit Sub
        End If
        ' The project code is read the same way as the party code. With no backtick, Val reads the
        ' whole text, so it passes only when the text starts with digits.
        If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then
            MsgBox("Project Name Empty", MsgBoxStyle.OkOnly, conset.CompName)
            Exit Sub
        End If
        ' Val gives 0 for "", "0.00" or text that does not start with a number, so all of these
        ' are rejected.
        If Val(TxtTotal.Text) = 0 Then
            MsgBox("Invalid Amount", MsgBoxStyle.OkOnly, conset.CompName)
            Exit Sub
        End If
        Dim VarMyRes As String
        Dim ServerDateString2 As String
        Dim TranId As Long
        Dim Ref As Double
        Dim YY As String
        Dim YY1 As String
        Dim I1 As Integer
        Dim Trn As Integer
        Dim TranCheck As Integer
        Dim M As Integer
        Dim STrNo As New SqlCommand
        Dim YearNo1 As String
        Dim SSql As String
        Dim ICancel As String
        Dim ObjArr As ListView
        Dim MyCommand As SqlCommand
        Dim RS As SqlDataReader
        VarMyRes = ""
        ServerDateString2 = ""
        ' EntMode 1 asks to save a new record and EntMode 2 asks to edit an existing one. The
        ' answer is compared with vbYes below.
        If EntMode = 1 Then VarMyRes = MsgBox("Do You Want Save Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        If EntMode = 2 Then VarMyRes = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        If VarMyRes = vbYes Then
            ' Once the user confirms, errors go to L1 instead of ERR1, so a failed save can be
            ' rolled back or retried. After the commit they go back to ERR1, so a print error does
            ' not roll back or re-save.
            On Error GoTo L1
L00:
            ' L00 is where Resume sends a retry after an error, so a retry rebuilds this command
            ' and repeats every step after it. The command reads BControl through conset.MainCon,
            ' which is a separate connection from conset.TranCon, where the transaction runs.
            STrNo = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
L01:
            ' L01 is where the poll loop's retry prompt jumps back to. It resets Trn and
            ' TranCheck, so a retry starts counting polls from zero, and Trn = 0 tells L1 that no
            ' rollback is needed yet.
            Trn = 0
            ObjArr = LstAdd
            TranCheck = 0
            M = 0
            ' Buyer holds the HARVESTDUES account code from paramcontrol. It becomes the CusCode
            ' of the contra and petty-cash rows and the AgainstCusCode of the OutStanding row. A
            ' missing row or a NULL value leaves it at 0.
            RS = conset.SKDATA("select * from paramcontrol where paramcode='HARVESTDUES'", conset.MainCon)
            If RS.Read Then
                If Not IsDBNull(RS("paramlong")) Then Buyer = RS("ParamLong")
            End If
            If Not RS.IsClosed Then RS.Close()
            ' This runs before any transaction is opened, so leaving here needs no rollback.
            If Val(Buyer) = 0 Then
                MsgBox("Please Fill ParamControl Set HARVESTDUES Account Code", MsgBoxStyle.OkOnly, conset.CompName)
                TxtBal.Focus()
                Exit Sub
            End If
            YYCode = 0
            ' YYCode holds the DISCOUNTCODE account code. It is used only as the CusCode of the
            ' discount row, but it is required even when TxtDiscount is zero.
            RS = conset.SKDATA("select * from paramcontrol where paramcode='DISCOUNTCODE'", conset.MainCon)
            If RS.Read Then
                If Not IsDBNull(RS("paramlong")) Then YYCode = RS("ParamLong")
            End If
            If Not RS.IsClosed Then RS.Close()
            If Val(YYCode) = 0 Then
                MsgBox("Please Fill ParamControl Set DISCOUNTCODE Account Code", MsgBoxStyle.OkOnly, conset.CompName)
                TxtBal.Focus()
                Exit Sub
            End If
            ' The loop polls BControl on TranCon, outside any transaction, for a row whose Lok is
            ' not 'Y'. The RefNo and YearControl it reads here are replaced after the lock is
            ' taken below, so the loop only waits for a free row.
            Do
                RS = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", conset.TranCon)
                If RS.Read Then
                    If Not IsDBNull(RS("RefNo")) Then Ref = RS("RefNo")
                    ' Concatenating a DBNull YearControl with "" gives "", so YY is empty rather
                    ' than failing when the column is NULL.
                    YY = IIf(RS("YearControl") & "" = "", "", RS("YearControl"))
                    If Not RS.IsClosed Then RS.Close()
                    Exit Do
                End If
                If Not RS.IsClosed Then RS.Close()
                ' Each pass that finds no row with Lok clear adds one. After 1000 such passes, the
                ' user chooses between retrying from L01 and giving up. Nothing waits between
                ' passes, so the limit counts queries, not time.
                TranCheck += 1
                If TranCheck >= 1000 Then
                    ICancel = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                    If ICancel = vbYes Then
                        GoTo L01
                    Else
                        MsgBox("Sorry this Record Not Save", MsgBoxStyle.OkOnly, conset.CompName)
                        Exit Sub
                    End If
                End If
            Loop
            ' TRANS is a field outside this method. Trn = 1 tells L1 that a transaction is open
            ' and must be rolled back on error.
            TRANS = conset.TranCon.BeginTransaction
            Trn = 1
            ' This query takes an update lock on BControl and holds it until the end of the
            ' transaction. Another session reaching this step waits here until this one commits or
            ' rolls back.
            Dim CmdLok As New SqlCommand("Select * from BControl with (updlock,holdlock)", conset.TranCon, TRANS)
            CmdLok.ExecuteNonQuery()
            ' The double comparison is true when the connection is not closed. The connection is
            ' closed in that case so the Open call that follows does not fail on an already open
            ' connection.
            If STrNo.Connection.State = ConnectionState.Closed = False Then STrNo.Connection.Close()
            STrNo = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
            STrNo.Connection.Open()
            STrNo.ExecuteNonQuery()
            ' The reader is kept in the shared MainForm.RSS field and closed right after the
            ' single Read below.
            MainForm.RSS = STrNo.ExecuteReader

            ' These defaults apply when a lookup finds nothing. TranId stays 1 when BillControl
            ' has no usable BillNo, and Ref stays 0 when BControl has no row or its RefNo is NULL.
            TranId = 1
            Ref = 0
            YY = ""
            If MainForm.RSS.Read Then
                ' Each save moves RefNo on by one; for example, a stored 41 gives Ref = 42. The
                ' same value is written back to BControl later in this transaction.
                If Not IsDBNull(MainForm.RSS("RefNo")) Then Ref = MainForm.RSS("RefNo") + 1
                YY = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
            End If
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
            ' StrSqlT is bound to TRANS, and every write below reuses this one command by swapping
            ' its CommandText and parameters. As a result, every row commits or rolls back
            ' together.
            MainForm.StrSqlT = New SqlCommand("select * from Collection where 1=2", conset.TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' The BillControl reads go through MainCon, not the transaction. If a HARVEST ISSUE
            ' row exists, TranId becomes the largest BillNo plus one; for example, 17 gives 18. If
            ' none exists, a row is inserted inside the transaction and TranId stays 1.
            RS = conset.SKDATA("Select * from " & conset.TRANDB & ".Dbo.BillControl Where BillType='HARVEST ISSUE'", conset.MainCon)
            If RS.Read Then
                If Not RS.IsClosed Then RS.Close()
                RS = conset.SKDATA("Select max(BillNo) HarvestIssNo from " & conset.TRANDB & ".Dbo.BillControl Where isnull(BillType,'')='HARVEST ISSUE'", conset.MainCon)
                If RS.Read Then
                    ' A NULL maximum, such as a row whose BillNo was never set, leaves TranId at
                    ' 1.
                    If Not IsDBNull(RS("HarvestIssNo")) Then
                        TranId = RS("HarvestIssNo") + 1
                    End If
                End If
                If Not RS.IsClosed Then RS.Close()
            Else
                If Not RS.IsClosed Then RS.Close()
                MainForm.StrSqlT.CommandText = "insert into BillControl(BillType) values ('HARVEST ISSUE')"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If

            ' In edit mode the old Collection and OutStanding rows are not deleted. They are
            ' flagged with de = 'Y' and a fresh set is inserted below under the same bill number
            ' (EReceiptNo) but the new RefNo. Old rows match on the bill number, old RefNo and
            ' year, so a changed DtpTranDate still finds them.
            If EntMode = 2 Then
                ' An edit keeps the old bill number, and only BControl.RefNo moves on to Ref.
                ' BillControl is not updated in this branch, and Lok is not set to 'Y'.
                TranId = EReceiptNo
                CRSTRefNo = EReceiptNo
                MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & Ref
                MainForm.StrSqlT.ExecuteNonQuery()

                ' DESTAFF takes conset.UserCode, while new rows take their staff code from
                ' MainForm.lblusercode. The dedated and DEtime stamps come from the client clock
                ' through Now. DEtime is an unpadded h:m:s, so 9:05:07 is written as "9:5:7".
                MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',de='Y',DESTAFF=" & Val(conset.UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where BillNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo)
                MainForm.StrSqlT.ExecuteNonQuery()

                ' Only OutStanding rows with Flag 'HARV' are flagged, and each save writes exactly
                ' one such row. Here the bill number is matched on RecIssNo, the column where each
                ' save stores TranId.
                MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',de='Y',DESTAFF=" & Val(conset.UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Flag,'') in('HARV') and RecIssNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo)
                MainForm.StrSqlT.ExecuteNonQuery()
            Else
                ServerDateString = ""
                ServerDateString2 = ""
                ' The server time is read from GetDate through any row of table Code. If Code
                ' returns no row, the transaction is rolled back and the method exits with nothing
                ' saved.
                RS = conset.SKDATA("Select GetDate() ServerDates from Code", conset.MainCon)
                If RS.Read Then
                    ' The stamp is the trimmed Node_Id followed by 17 digits in the form
                    ' ddMMyyyyHHmmssfff. Saves from the same node therefore differ whenever they
                    ' fall in different milliseconds.
                    ServerDateString2 = Trim(conset.Node_Id) & Format(RS("ServerDates"), "ddMMyyyyHHmmssfff")
                Else
                    MsgBox("Generate Error Kindly ReTry", MsgBoxStyle.OkOnly, conset.CompName)
                    TRANS.Rollback()
                    Exit Sub
                End If
                If Not RS.IsClosed Then RS.Close()
                ' This writes Ref back to BControl and sets Lok to 'Y' inside the transaction. The
                ' final write in this method sets Lok back to 'N' before the commit.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & Ref
                MainForm.StrSqlT.ExecuteNonQuery()

                ' The HARVEST ISSUE row in BillControl takes TranId as its BillNo and the
                ' transaction date as EntryDate. LUpDated and LUpTime come from the client clock,
                ' and LUpTime joins the date to an unpadded h:m:s.
                MainForm.StrSqlT.CommandText = "Update Billcontrol set BillNo=" & TranId & ",EntryDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',LUpDated='" & Now.ToString("dd/MMM/yyyy") & "',LUpTime='" & Now.ToString("dd/MMM/yyyy") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(BillType,'')='HARVEST ISSUE'"
                MainForm.StrSqlT.ExecuteNonQuery()
                YY1 = ""
                ' Each character of the trimmed stamp is replaced by the letter the chain assigns
                ' to it. Digits 0 to 9 map to S, J, O, I, C, E, R, U, B and Y, "/" maps to Z, and
                ' any other character is kept. For example, "10" becomes "JS". A space inside the
                ' stamp is dropped, because Trim of a single space gives "".
                For I1 = 1 To Len(Trim(ServerDateString2))
                    If Trim(Mid(Trim(ServerDateString2), I1, 1)) = "0" Then
                        YY1 = YY1 & "S"
                    Else
                        If Trim(Mid(Trim(ServerDateString2), I1, 1)) = "1" Then
                            YY1 = YY1 & "J"
                        Else
                            If Trim(Mid(Trim(ServerDateString2), I1, 1)) = "2" Then
                                YY1 = YY1 & "O"
                            Else
                                If Trim(Mid(Trim(ServerDateString2), I1, 1)) = "3" Then
                                    YY1 = YY1 & "I"
                                Else
                                    If Trim(Mid(Trim(ServerDateString2), I1, 1)) = "4" Then
                                        YY1 = YY1 & "C"
                                    Else
                                        If Trim(Mid(Trim(ServerDateString2), I1, 1)) = "5" Then
                                            YY1 = YY1 & "E"
                                        Else
                                            If Trim(Mid(Trim(ServerDateString2), I1, 1)) = "6" Then
                                                YY1 = YY1 & "R"
                                            Else
                                                If Trim(Mid(Trim(ServerDateString2), I1, 1)) = "7" Then
                                                    YY1 = YY1 & "U"
                                                Else
                                                    If Trim(Mid(Trim(ServerDateString2), I1, 1)) = "8" Then
                                                        YY1 = YY1 & "B"
                                                    Else
                                                        If Trim(Mid(Trim(ServerDateString2), I1, 1)) = "9" Then
                                                            YY1 = YY1 & "Y"
                                                        Else
                                                            If Trim(Mid(Trim(ServerDateString2), I1, 1)) = "/" Then
                                                                YY1 = YY1 & "Z"
                                                            Else
                                                                YY1 = YY1 & Trim(Mid(Trim(ServerDateString2), I1, 1))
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
                Next I1
                ' The generated bill reference is "HI", the mapped stamp, "-", the YearControl,
                ' then the branch code taken from after the backtick in CboBranch. It is used as
                ' BillNo on every row only when CboTranNo is empty or "NONE"; an edit keeps
                ' EReceiptNo there.
                CRSTRefNo = "HI" & YY1 & "-" & YY & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            End If
            ChkOpening.Checked = False
            If ChkOpening.Checked = False Then
                ' Each LstAdd row becomes one Collection row. Sub-item 1 gives CusCode, 2 the
                ' amount, 3 the flag, 6 the remarks, 7 the cheque number and 8 the cheque date.
                ' The two cheque columns are added only when their text is non-empty, so otherwise
                ' they are left out of the insert.
                For I = 0 To ObjArr.Items.Count - 1
                    ' The parameters are cleared on every row because names such as @CusCode and
                    ' @Remarks repeat on each insert. AddWithValue would otherwise add a second
                    ' parameter under the same name.
                    MainForm.StrSqlT.Parameters.Clear()
                    ' StrColumn and StrInsert grow in step, so the n-th column name must match the
                    ' n-th value. Any new column has to be added to both lists at the same point.
                    StrColumn = "CusCode,"
                    StrInsert = AddTextParameter("@CusCode", Trim(ObjArr.Items(I).SubItems(1).Text))
                    StrColumn = StrColumn & "RDate,"
                    ' The leading comma joins this value to the CusCode placeholder, because
                    ' AddTextParameter returns the name with no trailing comma. Dates go in as
                    ' dd/MMM/yyyy text literals.
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    ' A CboTranNo that is non-empty and not "NONE" is passed as the BillNo
                    ' parameter. Otherwise the bill reference built above is spliced in as a
                    ' literal.
                    If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
                        StrInsert = StrInsert & AddTextParameter("@BillNo", Trim(CboTranNo.Text)) & ","
                    Else
                        StrInsert = StrInsert & "'" & CRSTRefNo & "',"
                    End If
                    StrColumn = StrColumn & "BType,"
                    StrInsert = StrInsert & "'HI',"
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
                    ' Amounts go in as literals with two decimals. For example, "1250.5" becomes
                    ' 1250.50, and text that is not a number becomes 0.00.
                    StrInsert = StrInsert & "" & Format(Val(ObjArr.Items(I).SubItems(2).Text), "0.00") & ","
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & AddTextParameter("@Flag", Trim(ObjArr.Items(I).SubItems(3).Text)) & ","
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RefNo,"
                    ' Every row of one save carries the same RefNo (Ref), RecIssNo (TranId) and
                    ' YearControl (YY). The edit branch above finds the old rows by these keys.
                    StrInsert = StrInsert & "" & Ref & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & TranId & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YY & "',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & AddTextParameter("@Remarks", Trim(ObjArr.Items(I).SubItems(6).Text)) & ","
                    If Trim(ObjArr.Items(I).SubItems(7).Text) <> "" Then
                        StrColumn = StrColumn & "ChqNo,"
                        StrInsert = StrInsert & AddTextParameter("@ChqNo", Trim(ObjArr.Items(I).SubItems(7).Text)) & ","
                    End If
                    If Trim(ObjArr.Items(I).SubItems(8).Text) <> "" Then
                        StrColumn = StrColumn & "ChqDate,"
                        StrInsert = StrInsert & AddTextParameter("@ChqDate", Trim(ObjArr.Items(I).SubItems(8).Text)) & ","
                    End If
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    ' The cash counter code is everything after the backtick, passed as a text
                    ' parameter without Val. Branch, on the next line, goes through Val and is
                    ' written as a number.
                    StrInsert = StrInsert & AddTextParameter("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(Trim(MainForm.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    ' The update date and time come from the client clock, and the time is an
                    ' unpadded h:m:s.
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    ' Only when the collection type is PETTYCASH do these rows also get
                    ' CashCounterReport set to 'N'.
                    If Trim(CboColl.Text) = "PETTYCASH" Then
                        StrColumn = StrColumn & "CashCounterReport,"
                        StrInsert = StrInsert & "'N',"
                    End If
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "" & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'HarvestEntry',"
                    StrColumn = StrColumn & "RecIss"
                    ' For PAYMENT the list rows get RecIss 'R', while the contra, CollTran and
                    ' OutStanding rows get 'I'. For RECEIPT each side is swapped, so the two sides
                    ' of a save always carry opposite values.
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert & "'R'"
                    Else
                        StrInsert = StrInsert & "'I'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                Next
                MainForm.StrSqlT.Parameters.Clear()
                StrColumn = "CusCode,"
                ' The contra row starts from the HARVESTDUES account code as a plain number. The
                ' comma that opens the next value supplies the separator.
                StrInsert = Buyer
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
                    StrInsert = StrInsert & AddTextParameter("@BillNo", Trim(CboTranNo.Text)) & ","
                Else
                    StrInsert = StrInsert & "'" & CRSTRefNo & "',"
                End If
                StrColumn = StrColumn & "BType,"
                StrInsert = StrInsert & "'HI',"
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
                ' The contra amount is TxtTotal, not a sum of the list amounts, and the row is
                ' flagged 'CR'.
                StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text), "0.00") & ","
                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'CR',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "AgainstCusCode,"
                ' AgainstCusCode comes from the first list row's customer. With an empty list,
                ' Items(0) throws, which sends control to L1 and its retry prompt.
                StrInsert = StrInsert & "" & Val(Trim(LstAdd.Items(0).SubItems(1).Text)) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & Ref & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & TranId & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YY & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & AddTextParameter("@Remarks", Trim(TxtRemarks.Text)) & ","
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn & "ChqNo,"
                    StrInsert = StrInsert & AddTextParameter("@ChqNo", Trim(TxtChqNo.Text)) & ","
                End If
                ' The cheque date comes from DtpChqdate, but it is added only when a cheque number
                ' is entered.
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn & "ChqDate,"
                    StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & AddTextParameter("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(Trim(MainForm.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "" & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                If Trim(CboColl.Text) = "PETTYCASH" Then
                    StrColumn = StrColumn & "CashCounterReport,"
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'HarvestEntry',"
                StrColumn = StrColumn & "RecIss"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If
                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' For PETTYCASH, a CollTran row repeats the contra row. It adds the discount,
                ' AdjFlag and PettyCash set to 'Y', BillType 'HI' and LineOrder 5, but has no
                ' AgainstCusCode and no EntryPoint.
                If Trim(CboColl.Text) = "PETTYCASH" Then
                    MainForm.StrSqlT.Parameters.Clear()
                    StrColumn = "CusCode,"
                    StrInsert = Buyer
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
                        StrInsert = StrInsert & AddTextParameter("@BillNo", Trim(CboTranNo.Text)) & ","
                    Else
                        StrInsert = StrInsert & "'" & CRSTRefNo & "',"
                    End If
                    StrColumn = StrColumn & "BType,"
                    StrInsert = StrInsert & "'HI',"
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
                    StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text), "0.00") & ","
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'CR',"
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & Ref & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & TranId & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YY & "',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & AddTextParameter("@Remarks", Trim(TxtRemarks.Text)) & ","
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn & "ChqNo,"
                        StrInsert = StrInsert & AddTextParameter("@ChqNo", Trim(TxtChqNo.Text)) & ","
                    End If
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn & "ChqDate,"
                        StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & AddTextParameter("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(Trim(MainForm.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Discount,"
                    StrInsert = StrInsert & "" & Format(Val(TxtDiscount.Text), "0.00") & ","
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "" & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                    StrColumn = StrColumn & "AdjFlag,"
                    StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn & "PettyCash,"
                    StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & "'HI',"
                    ' RecIss is not the last column here, so its values end with a comma, and
                    ' LineOrder closes the list.
                    StrColumn = StrColumn & "RecIss,"
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert & "'I',"
                    Else
                        StrInsert = StrInsert & "'R',"
                    End If
                    StrColumn = StrColumn & "LineOrder"
                    StrInsert = StrInsert & "5"
                    MainForm.StrSqlT.CommandText = "insert into CollTran(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
                ' A discount row is written only when TxtDiscount is non-zero. It posts the
                ' discount amount against the DISCOUNTCODE account with flag 'LS', and its RecIss
                ' matches the list rows, not the contra row.
                If Val(TxtDiscount.Text) <> 0 Then
                    MainForm.StrSqlT.Parameters.Clear()
                    StrColumn = "CusCode,"
                    StrInsert = YYCode
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
                        StrInsert = StrInsert & AddTextParameter("@BillNo", Trim(CboTranNo.Text)) & ","
                    Else
                        StrInsert = StrInsert & "'" & CRSTRefNo & "',"
                    End If
                    StrColumn = StrColumn & "BType,"
                    StrInsert = StrInsert & "'HI',"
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
                    StrInsert = StrInsert & "" & Format(Val(TxtDiscount.Text), "0.00") & ","
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'LS',"
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & Ref & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & TranId & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YY & "',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & AddTextParameter("@Remarks", Trim(TxtRemarks.Text)) & ","
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn & "ChqNo,"
                        StrInsert = StrInsert & AddTextParameter("@ChqNo", Trim(TxtChqNo.Text)) & ","
                    End If
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn & "ChqDate,"
                        StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & AddTextParameter("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(Trim(MainForm.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    If Trim(CboColl.Text) = "PETTYCASH" Then
                        StrColumn = StrColumn & "CashCounterReport,"
                        StrInsert = StrInsert & "'N',"
                    End If
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "" & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'HarvestEntry',"
                    StrColumn = StrColumn & "RecIss"
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert & "'R'"
                    Else
                        StrInsert = StrInsert & "'I'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
            End If
            ObjArr = Nothing


            ' One OutStanding row per save puts the party as CusCode and the HARVESTDUES account
            ' as AgainstCusCode, which is the reverse of the contra row. It carries TxtTotal as
            ' the amount and DtpDueDate as the due date.
            MainForm.StrSqlT.Parameters.Clear()
            StrColumn = "CusCode,"
            ' This value already ends with a comma, so the RDate value below starts with a quote,
            ' not a comma.
            StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "AgainstCusCode,"
            StrInsert = StrInsert & "" & Buyer & ","
            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "DueDate,"
            StrInsert = StrInsert & "'" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillNo,"
            If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
                StrInsert = StrInsert & AddTextParameter("@BillNo", Trim(CboTranNo.Text)) & ","
            Else
                StrInsert = StrInsert & "'" & CRSTRefNo & "',"
            End If
            StrColumn = StrColumn & "BType,"
            StrInsert = StrInsert & "'HI',"
            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text), "0.00") & ","
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & "" & Ref & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & "" & Val(TranId) & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YY & "',"
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & AddTextParameter("@Remarks", Trim(TxtRemarks.Text)) & ","
            If Trim(TxtChqNo.Text) <> "" Then
                StrColumn = StrColumn & "ChqNo,"
                StrInsert = StrInsert & AddTextParameter("@ChqNo", Trim(TxtChqNo.Text)) & ","
            End If
            If Trim(TxtChqNo.Text) <> "" Then
                StrColumn = StrColumn & "ChqDate,"
                StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
            End If
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & conset.Node_Id & "',"
            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & AddTextParameter("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "ProjectCode,"
            StrInsert = StrInsert & "" & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & "" & Val(Trim(MainForm.lblusercode.Text)) & ","
            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "RecPay,"
            ' RecPay 'M' and Flag 'HARV' mark this row as harvest outstanding. The edit branch
            ' flags old rows by the 'HARV' flag.
            StrInsert = StrInsert & "'M',"
            StrColumn = StrColumn & "Flag,"
            StrInsert = StrInsert & "'HARV',"
            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'HarvestEntry',"
            StrColumn = StrColumn & "RecIss"
            If cboPayRec.Text = "PAYMENT" Then
                StrInsert = StrInsert & "'I'"
            Else
                StrInsert = StrInsert & "'R'"
            End If
            MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.Parameters.Clear()

            ' LastVisitTime is set to the transaction date combined with the current client time.
            ' It changes only when the stored value is earlier or empty, so saving an older-dated
            ' entry does not move it back.
            MainForm.StrSqlT.CommandText = "update " & conset.MAINDB & ".Dbo.Customer set Transfered='',LastVisitTime='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & " " & Now.ToString("hh:mm tt") & "' where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and (LastVisitTime<'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & " " & Now.ToString("hh:mm tt") & "' or isnull(LastVisitTime,'')='')"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Lok is cleared inside the same transaction. A commit therefore leaves it 'N', and a
            ' rollback also undoes the 'Y' set earlier in this save.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
L1:
            If Trim(Err.Description) <> "" Then
                ' Yes rolls back an open transaction and resumes at L00, which repeats every step
                ' from rebuilding STrNo, including the parameter reads and the lock polling. No
                ' rolls back and leaves without saving.
                ICancel = MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo, conset.CompName)
                If ICancel = vbYes Then
                    Err.Description = ""
                    If Trn = 1 Then TRANS.Rollback()
                    Err.Description = ""
                    Resume L00
                Else
                    Err.Description = ""
                    If Trn = 1 Then TRANS.Rollback()
                    Exit Sub
                End If
            Else
                TRANS.Commit()
                On Error GoTo ERR1
                ' The number shown is TranId, the bill number for both payment and receipt. In
                ' edit mode, that is the original EReceiptNo.
                If UCase(Trim(cboPayRec.Text)) = "PAYMENT" Then
                    MsgBox("Bill No : " & TranId, MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "K.Raman")
                Else
                    MsgBox("ReceiptNo : " & TranId, MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "K.Raman")
                End If
                ' This overwrites SupSalPrint.txt in conset.SKCurDir with five "name : value"
                ' lines. Each label is padded to 12 characters before the colon; for example,
                ' "RecIssNo" (8) gets 4 spaces and "YearControl" (11) gets 1. The file is closed
                ' before RecPrint is offered.
                FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(Ref))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(TranId))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YY))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Call RecPrint()
                End If
                ' cls and CmdAdd_Click, called with conset.SKClick as its event argument, reset
                ' the form for the next entry.
                cls()
                Call CmdAdd_Click(Me.CmdAdd, conset.SKClick)
                ' For a fixed list of company codes, compared trimmed and upper-cased, focus goes
                ' back to the transaction date.
                If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "CPRPP" Or UCase(Trim(conset.compcode)) = "CPRVK" Or UCase(Trim(conset.compcode)) = "CPRPK" Or UCase(Trim(conset.compcode)) = "CPRRP" Or UCase(Trim(conset.compcode)) = "CPRSK" Or UCase(Trim(conset.compcode)) = "CPRSY" Or UCase(Trim(conset.compcode)) = "CPRER" Or UCase(Trim(conset.compcode)) = "CPRSV" Or UCase(Trim(conset.compcode)) = "CPRTC" Or UCase(Trim(conset.compcode)) = "CPRSG" Or UCase(Trim(conset.compcode)) = "CPRCO" Or UCase(Trim(conset.compcode)) = "CPRKE" Or UCase(Trim(conset.compcode)) = "HOANN" Then
                    DtpTranDate.Focus()
                End If
            End If
        Else
            MsgBox("No Record Save", MsgBoxStyle.OkOnly, conset.CompName)
        End If
        Exit Sub
ERR1:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Registers Value under Name on the shared MainForm.StrSqlT and returns Name, so callers can
    ''' splice the placeholder straight into the VALUES list. Every value is sent as a string, and
    ''' SQL Server converts it to the column type. Callers must clear Parameters before reusing a
    ''' name on the same command.
    ''' </summary>
    Private Function AddTextParameter(ByVal Name As String, ByVal Value As String) As String
        MainForm.StrSqlT.Parameters.AddWithValue(Name, Value)
        Return Name
    End Function

End Class
