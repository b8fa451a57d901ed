Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Web.Script.Serialization
Partial Public Class frmCustomerDob
    Inherits Form

    ''' <summary>
    ''' Validates the address fields, then either adds a new customer (ad = 1) or updates the
    ''' customer numbered Ecuscode (ad = 2) inside one transaction on MainCon. It also writes the
    ''' ChildBirth family rows and an optional proposed-savings row. The outcome is reported through
    ''' ReturnText, which callers read according to the shared ReturnSet mode. Any runtime error
    ''' after the On Error statement jumps to the label at the end of its branch, where the
    ''' transaction is rolled back and the error text is shown.
    ''' </summary>
    Private Sub Save()
        ' A blank state is filled with a default before the state is checked against Params, so an
        ' empty combo never reaches the lookup.
        If Trim(CboState.Text) = "" Then
            CboState.Text = "TAMIL NADU"
        End If
        If Trim(CboState.Text) = "" Then
            MsgBox("Invalid State") : CboState.Focus() : Exit Sub
        End If

        ' A cell number shorter than 10 characters is refused only for the listed compcode values;
        ' for every other company the cell number is not length-checked.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
            If Len(Trim(TxtCellNo.Text)) < 10 Then
                MsgBox("Invalid Cell No") : TxtCellNo.Focus() : Exit Sub
            End If
        End If
        ' @State is added now even though this first query uses only @Area, because the same
        ' command is reused for the state check below. That check changes only CommandText and
        ' relies on @State already being present.
        Dim LookCmd As New SqlCommand("select * from Params where isnull(area,'')=@Area and isnull(Active,'')<>'N' ", MainCon) : LookCmd.Parameters.AddWithValue("@Area", Trim(CboArea.Text)) : LookCmd.Parameters.AddWithValue("@State", Trim(CboState.Text))
        Reopen(MainCon) : Dim dr1 As SqlDataReader = LookCmd.ExecuteReader
        ' The area must exist as an active Params row (Active not 'N', with null treated as '').
        ' The match is on area alone, without regard to state.
        If dr1.Read Then
        Else
            MsgBox("Please Create Area in Area Master") : dr1.Close() : CboArea.Focus() : Exit Sub
        End If

        ' The state is checked on its own against Params. An area and a state that exist
        ' separately therefore pass even if no single Params row holds both.
        LookCmd.CommandText = "Select * from Params where State=@State" : Reopen(MainCon) : dr1 = LookCmd.ExecuteReader
        If dr1.Read = False Then
            MsgBox("Invalid State") : dr1.Close() : CboState.Focus() : Exit Sub
        End If
        dr1.Close()

        ' ReturnText is reset first so that a cancelled or failed save leaves 0 for the caller
        ' rather than a code from an earlier save.
        ReturnText = 0
        If ad = 1 Then
            ' SkCon holds the Yes/No answer; the save below runs only when it equals vbYes.
            SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If
        If ad = 2 Then
            ' Editing is allowed only when SKAccess grants "SK6" to the numeric value of UserCode.
            ' Adding has no such check.
            If SKAccess("SK6", Val(UserCode)) = False Then
                MsgBox("Access Not Allow") : Exit Sub
            End If
            SkCon = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If
        If SkCon = vbYes Then
            ' The initial text is only a placeholder. CommandText is replaced before every
            ' ExecuteNonQuery, while the parameters added during column building stay on this
            ' command until they are cleared for the detail rows.
            Dim InsCMD As New SqlCommand("Select * from code", MainCon)
            If ad = 1 Then

                ' StrColumn and StrInsert are built in step, so the Nth column name always lines
                ' up with the Nth value. Each value is either a named parameter or a literal
                ' written straight into the SQL, and any column added to one list must be added to
                ' the other in the same position.
                StrColumn = "cusname," : StrInsert = "@cusname," : InsCMD.Parameters.AddWithValue("@cusname", UCase(Trim(TxtName.Text)))
                StrColumn += "Salutation," : StrInsert += "@Salutation," : InsCMD.Parameters.AddWithValue("@Salutation", Trim(CboSalutation.Text))
                StrColumn += "sof," : StrInsert += "@sof," : InsCMD.Parameters.AddWithValue("@sof", UCase(Trim(TxtSo.Text)))
                StrColumn += "cof," : StrInsert += "@cof," : InsCMD.Parameters.AddWithValue("@cof", UCase(Trim(TxtCo.Text)))
                StrColumn += "doorno," : StrInsert += "@doorno," : InsCMD.Parameters.AddWithValue("@doorno", UCase(Trim(TxtDoorNo.Text)))
                StrColumn += "add1," : StrInsert += "@add1," : InsCMD.Parameters.AddWithValue("@add1", UCase(Trim(TxtAddress1.Text)))
                StrColumn += "add2," : StrInsert += "@add2," : InsCMD.Parameters.AddWithValue("@add2", UCase(Trim(TxtAddress2.Text)))
                StrColumn += "add3," : StrInsert += "@add3," : InsCMD.Parameters.AddWithValue("@add3", UCase(Trim(TxtAddress3.Text)))
                StrColumn += "area," : StrInsert += "@area," : InsCMD.Parameters.AddWithValue("@area", UCase(Trim(CboArea.Text)))
                StrColumn += "city," : StrInsert += "@city," : InsCMD.Parameters.AddWithValue("@city", UCase(Trim(CboCity.Text)))
                StrColumn += "State," : StrInsert += "@State," : InsCMD.Parameters.AddWithValue("@State", UCase(Trim(CboState.Text)))
                StrColumn += "District," : StrInsert += "@District," : InsCMD.Parameters.AddWithValue("@District", UCase(Trim(CboDistrict.Text)))
                StrColumn += "Taluca," : StrInsert += "@Taluca," : InsCMD.Parameters.AddWithValue("@Taluca", UCase(Trim(CboTaluca.Text)))
                StrColumn += "pincode," : StrInsert += "@pincode," : InsCMD.Parameters.AddWithValue("@pincode", UCase(Trim(TxtPincode.Text)))
                StrColumn += "phone," : StrInsert += "@phone," : InsCMD.Parameters.AddWithValue("@phone", UCase(Trim(TxtPhone.Text)))
                StrColumn += "cell," : StrInsert += "@cell," : InsCMD.Parameters.AddWithValue("@cell", UCase(Trim(TxtCellNo.Text)))
                StrColumn += "email," : StrInsert += "@email," : InsCMD.Parameters.AddWithValue("@email", Trim(TxtEmail.Text))
                StrColumn += "AadharNo," : StrInsert += "@AadharNo," : InsCMD.Parameters.AddWithValue("@AadharNo", Trim(TxtAdharNo.Text))
                StrColumn += "GSTNos," : StrInsert += "@GSTNos," : InsCMD.Parameters.AddWithValue("@GSTNos", Trim(TxtGSTNo.Text))
                StrColumn += "category," : StrInsert += "@category," : InsCMD.Parameters.AddWithValue("@category", UCase(Trim(CboCategory.Text)))
                StrColumn += "Religion," : StrInsert += "@Religion," : InsCMD.Parameters.AddWithValue("@Religion", UCase(Trim(CboReligion.Text)))
                ' The agent code is the text after the first backtick. For example, "AGENT`12" has
                ' its backtick at position 6, so Mid starts at 7, giving "12" and then Val gives
                ' 12. With no backtick InStr returns 0, Mid returns the whole text, and Val yields
                ' its leading number or 0.
                StrColumn += "AgentCode," : StrInsert += Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) & ","
                ' AreaCode uses the same after-backtick split but stays a trimmed string sent as a
                ' parameter instead of being converted with Val.
                StrColumn += "AreaCode," : StrInsert += "@AreaCode," : InsCMD.Parameters.AddWithValue("@AreaCode", Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1)))
                StrColumn += "baddebts," : StrInsert += "'" & IIf(chkBadDebts.Checked = True, "Y", "N") & "',"
                StrColumn += "baddebtsReason,"
                If chkBadDebts.Checked = True Then
                    ' The reason is asked for in the middle of building the statement. Cancelling
                    ' the InputBox returns an empty string, so an empty reason is stored.
                    StrInsert += "@baddebtsReason," : InsCMD.Parameters.AddWithValue("@baddebtsReason", UCase(Trim(InputBox("Enter Your BadDebts Reaason", "R.Anand"))))
                Else
                    StrInsert += "'',"
                End If
                ' The date is stored as dd/MMM/yyyy text produced by the current culture, and the
                ' time below is unpadded. For example, 09:05:07 becomes "9:5:7".
                StrColumn += "updated," : StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn += "upstaff," : StrInsert += Val(Trim(MainForm.lblusercode.Text)) & ","
                StrColumn += "uptime," : StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn += "edi," : StrInsert += "'N',"
                StrColumn += "PanNo," : StrInsert += "@PanNo," : InsCMD.Parameters.AddWithValue("@PanNo", UCase(Trim(TxtPanNo.Text)))
                StrColumn += "de," : StrInsert += "'N',"
                StrColumn += "sms,"
                If chkSms.Checked = True Then
                    StrInsert += "'Y',"
                Else
                    StrInsert += "'N',"
                End If
                StrColumn += "CreditAllow,"
                ' The CreditDays column is added only when credit is allowed, so StrColumn and
                ' StrInsert each gain two entries in that case and one otherwise. A cancelled or
                ' non-numeric answer gives Val = 0.
                If ChkCredit.Checked = True Then
                    StrInsert += "'Y',"
                    StrColumn += "CreditDays,"
                    StrInsert += Val(InputBox("Credit Days", "R.Anand")) & ","
                Else
                    StrInsert += "'N',"
                End If
                StrColumn += "Branch,"
                StrInsert += Val(DefaultBranch) & ","
                ' The member columns are written only when compcode is SRR59. For other companies
                ' these controls are ignored.
                If UCase(Trim(compcode)) = "SRR59" Then
                    StrColumn += "MemberNo,"
                    StrInsert += "@MemberNo," : InsCMD.Parameters.AddWithValue("@MemberNo", UCase(Trim(TxtMemberNo.Text)))
                    StrColumn += "MemberEmployeeNo,"
                    StrInsert += "@MemberEmployeeNo," : InsCMD.Parameters.AddWithValue("@MemberEmployeeNo", UCase(Trim(TxtEmployeeNo.Text)))
                    StrColumn += "MemberClass,"
                    StrInsert += "@MemberClass," : InsCMD.Parameters.AddWithValue("@MemberClass", UCase(Trim(CboClass.Text)))
                    StrColumn += "MemberOrganisation,"
                    StrInsert += "@MemberOrganisation," : InsCMD.Parameters.AddWithValue("@MemberOrganisation", UCase(Trim(CboOrganisation.Text)))
                    StrColumn += "MemberDepositAmt,"
                    ' The deposit is inlined as a fixed two-decimal number. For example, "1500"
                    ' becomes 1500.00 and non-numeric text becomes 0.00.
                    StrInsert += Format(Val(TxtDepositAmt.Text), "0.00") & ","
                    StrColumn += "MemberJDate,"
                    StrInsert += "'" & Format(DtpJDate.Value, "dd/MMM/yyyy") & "',"

                End If
                StrColumn += "WholeSaleRate,"
                StrInsert += Val(Trim(Mid(cbowholesalerate.Text, InStr(Trim(cbowholesalerate.Text), "`") + 1))) & ","
                ' Cuscode is the last column and has no trailing comma. Its value is appended to
                ' StrInsert only once a free number has been settled inside the transaction.
                StrColumn += "Cuscode"
                ' From here on any runtime error jumps to L2. Err.Description is then non-empty
                ' there, and that is what selects rollback over commit.
                On Error GoTo L2
                dr1 = SKDATA("select * from code", MainCon)
                cuscode = 1
                ' The next candidate is the counter in the code table plus one, or 1 when the
                ' table has no row or the counter is empty. For example, a stored 41 gives 42.
                If dr1.Read Then
                    cuscode = If((dr1.Item("cuscode") & "") = "", 1, dr1.Item("cuscode") + 1)
                End If
                If dr1.IsClosed = False Then dr1.Close()
                ' The transaction begins only after the counter has been read and its reader
                ' closed. The increment and all inserts that follow share this one transaction.
                TRANS = MainCon.BeginTransaction
                InsCMD.Transaction = TRANS
                ' The stored counter is bumped inside the transaction. This value is overwritten
                ' below once the probe has found a free number.
                InsCMD.CommandText = "Update Code set cuscode=cuscode+1" : InsCMD.ExecuteNonQuery()
                ' The loop probes the Customer table in MAINDB through TranCon, not MainCon, and
                ' steps the candidate up until no customer holds it. For example, if 42 and 43 are
                ' taken, the loop stops at 44.
                Do While True
                    dr1 = SKDATA("Select * from " & MAINDB & ".Dbo.Customer with (nolock) where CusCode=" & cuscode, TranCon)
                    If dr1.Read = False Then
                        Exit Do
                    Else
                        cuscode += 1
                    End If
                Loop
                If dr1.IsClosed = False Then dr1.Close()
                ' The counter is set to the number actually used. Continuing the example, it
                ' becomes 44, so the next save starts probing at 45.
                InsCMD.CommandText = "Update Code set cuscode=" & cuscode : InsCMD.ExecuteNonQuery()

                StrInsert &= cuscode
                ' The new code is written both as Cuscode and as Oper_ShName.
                StrColumn += ",Oper_ShName" : StrInsert += "," & cuscode
                InsCMD.CommandText = "insert into Customer(" & StrColumn & ") values (" & StrInsert & ")" : InsCMD.ExecuteNonQuery()
                ' In the SAVINGSPROPOSED mode a proposed-savings row for the new customer goes
                ' into SavProPosed in the TRANDB database, within the same transaction. It is
                ' therefore rolled back together with the customer if anything fails.
                If ReturnSet = "SAVINGSPROPOSED" Then
                    StrColumn = "cusCode," : StrInsert = "" & cuscode & ","
                    StrColumn += "Amount," : StrInsert += Val(Trim(TxtAmount.Text)) & ","
                    StrColumn += "SchemeCode," : StrInsert += Val(Trim(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))) & ","
                    StrColumn += "DueDate," : StrInsert += "'" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn += "updated," : StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn += "upstaff," : StrInsert += Val(Trim(MainForm.lblusercode.Text)) & ","
                    StrColumn += "Node_ID," : StrInsert += "@Node_ID," : InsCMD.Parameters.AddWithValue("@Node_ID", Trim(Node_Id))
                    StrColumn += "Remarks," : StrInsert += "@Remarks," : InsCMD.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                    StrColumn += "uptime," : StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn += "edi," : StrInsert += "'N',"
                    StrColumn += "de," : StrInsert += "'N',"
                    StrColumn += "Branch" : StrInsert += "" & Val(DefaultBranch) & ""
                    InsCMD.CommandText = "insert into " & TRANDB & ".Dbo.SavProPosed(" & StrColumn & ") values (" & StrInsert & ")"
                    InsCMD.ExecuteNonQuery()
                End If
                ' Only these caller modes receive the new code in ReturnText; for any other
                ' ReturnSet it stays 0.
                If ReturnSet = "SAVINGSPROPOSED" Or ReturnSet = "NEWSAVINGS" Or ReturnSet = "NEWLOAN" Or ReturnSet = "NEWDEPOSIT" Or ReturnSet = "TRAVELSBOOK" Or ReturnSet = "NEWFINANCE" Or ReturnSet = "RENTCUSTOMER" Or ReturnSet = "CUSTCARDMASTER" Or ReturnSet = "SALES" Then
                    ReturnText = cuscode
                End If

                With ChildBirth
                    ' Subitems map as follows: 1 is the name, 2 the date of birth, 3 the person, 4
                    ' the blood group, 5 the occupation and 6 the wedding date. A row whose six
                    ' subitems are all blank is skipped, and every other row becomes one
                    ' CustomerDetails record.
                    If .Items.Count > 0 Then
                        For I As Integer = 0 To .Items.Count - 1
                            If Trim(.Items(I).SubItems(1).Text) = "" And Trim(.Items(I).SubItems(2).Text) = "" And Trim(.Items(I).SubItems(3).Text) = "" And Trim(.Items(I).SubItems(4).Text) = "" And Trim(.Items(I).SubItems(5).Text) = "" And Trim(.Items(I).SubItems(6).Text) = "" Then
                            Else
                                ' The parameters are cleared for each row so that the command
                                ' carries only that row's @Person, @Personname, @BloodGroup and
                                ' @Occupation. The customer insert has already run, so its
                                ' parameters are no longer needed.
                                PStrColumn = "Cuscode," : PStrInsert = "" & cuscode & "," : InsCMD.Parameters.Clear()
                                PStrColumn += "Person," : PStrInsert += "@Person," : InsCMD.Parameters.AddWithValue("@Person", UCase(Trim(.Items(I).SubItems(3).Text)))
                                PStrColumn += "Personname," : PStrInsert += "@Personname," : InsCMD.Parameters.AddWithValue("@Personname", UCase(Trim(.Items(I).SubItems(1).Text)))
                                PStrColumn += "BloodGroup," : PStrInsert += "@BloodGroup," : InsCMD.Parameters.AddWithValue("@BloodGroup", UCase(Trim(.Items(I).SubItems(4).Text)))
                                ' A wedding date or date of birth is inlined only when IsDate
                                ' accepts the text. Otherwise the column is left out of that row
                                ' entirely rather than being written empty.
                                If Trim(.Items(I).SubItems(6).Text) <> "" And IsDate(Trim(.Items(I).SubItems(6).Text)) = True Then
                                    PStrColumn += "WeddingDate," : PStrInsert += "'" & Trim(.Items(I).SubItems(6).Text) & "',"
                                End If
                                If Trim(.Items(I).SubItems(2).Text) <> "" And IsDate(Trim(.Items(I).SubItems(2).Text)) = True Then
                                    PStrColumn += "DateOfBirth," : PStrInsert += "'" & Trim(.Items(I).SubItems(2).Text) & "',"
                                End If
                                PStrColumn += "Occupation," : PStrInsert += "@Occupation," : InsCMD.Parameters.AddWithValue("@Occupation", UCase(Trim(.Items(I).SubItems(5).Text)))
                                PStrColumn += "updated," : PStrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                PStrColumn += "upstaff," : PStrInsert += Val(Trim(MainForm.lblusercode.Text)) & ","
                                PStrColumn += "uptime," : PStrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                PStrColumn += "edi," : PStrInsert += "'N',"
                                PStrColumn += "Branch," : PStrInsert += Val(DefaultBranch) & ","
                                PStrColumn += "de" : PStrInsert += "'N'"
                                InsCMD.CommandText = "insert into CustomerDetails(" & PStrColumn & ") values (" & PStrInsert & ")"
                                InsCMD.ExecuteNonQuery()
                            End If
                        Next I
                    End If
                End With
' Both paths reach this label: falling through after a clean run, where Err.Description is empty,
' or jumping here on an error.
L2:
                If Trim(Err.Description) <> "" Then
                    ' Rollback is attempted only while the transaction still has its connection,
                    ' that is, when it has been started and not yet completed.
                    MsgBox(Err.Description) : If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                Else
                    TRANS.Commit()
                    MsgBox("Saved Customer code " & cuscode, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Anand")
                End If

                CmdAdd.Focus()
            ElseIf ad = 2 Then

                ' The edit builds a single SET list of column=value pairs in StrColumn, using the
                ' same parameter names as the add branch.
                StrColumn = "cusname=@cusname," : InsCMD.Parameters.AddWithValue("@cusname", UCase(Trim(TxtName.Text)))
                StrColumn += "Salutation=@Salutation," : InsCMD.Parameters.AddWithValue("@Salutation", Trim(CboSalutation.Text))
                StrColumn += "sof=@sof," : InsCMD.Parameters.AddWithValue("@sof", UCase(Trim(TxtSo.Text)))
                StrColumn += "cof=@cof," : InsCMD.Parameters.AddWithValue("@cof", UCase(Trim(TxtCo.Text)))
                StrColumn += "doorno=@doorno," : InsCMD.Parameters.AddWithValue("@doorno", UCase(Trim(TxtDoorNo.Text)))
                StrColumn += "add1=@add1," : InsCMD.Parameters.AddWithValue("@add1", UCase(Trim(TxtAddress1.Text)))
                StrColumn += "add2=@add2," : InsCMD.Parameters.AddWithValue("@add2", UCase(Trim(TxtAddress2.Text)))
                StrColumn += "add3=@add3," : InsCMD.Parameters.AddWithValue("@add3", UCase(Trim(TxtAddress3.Text)))
                StrColumn += "area=@area," : InsCMD.Parameters.AddWithValue("@area", UCase(Trim(CboArea.Text)))
                StrColumn += "city=@city," : InsCMD.Parameters.AddWithValue("@city", UCase(Trim(CboCity.Text)))
                StrColumn += "State=@State," : InsCMD.Parameters.AddWithValue("@State", UCase(Trim(CboState.Text)))
                StrColumn += "District=@District," : InsCMD.Parameters.AddWithValue("@District", UCase(Trim(CboDistrict.Text)))
                StrColumn += "Taluca=@Taluca," : InsCMD.Parameters.AddWithValue("@Taluca", UCase(Trim(CboTaluca.Text)))
                StrColumn += "pincode=@pincode," : InsCMD.Parameters.AddWithValue("@pincode", UCase(Trim(TxtPincode.Text)))
                StrColumn += "phone=@phone," : InsCMD.Parameters.AddWithValue("@phone", UCase(Trim(TxtPhone.Text)))
                StrColumn += "cell=@cell," : InsCMD.Parameters.AddWithValue("@cell", UCase(Trim(TxtCellNo.Text)))
                StrColumn += "email=@email," : InsCMD.Parameters.AddWithValue("@email", Trim(TxtEmail.Text))
                ' Unlike the add branch, AadharNo and GSTNos are upper-cased when editing.
                StrColumn += "AadharNo=@AadharNo," : InsCMD.Parameters.AddWithValue("@AadharNo", UCase(Trim(TxtAdharNo.Text)))
                StrColumn += "GSTNos=@GSTNos," : InsCMD.Parameters.AddWithValue("@GSTNos", UCase(Trim(TxtGSTNo.Text)))
                StrColumn += "PanNo=@PanNo," : InsCMD.Parameters.AddWithValue("@PanNo", UCase(Trim(TxtPanNo.Text)))
                StrColumn += "category=@category," : InsCMD.Parameters.AddWithValue("@category", UCase(Trim(CboCategory.Text)))
                StrColumn += "religion=@religion," : InsCMD.Parameters.AddWithValue("@religion", UCase(Trim(CboReligion.Text)))
                ' The agent code and AreaCode use the same after-backtick split as the add branch.
                StrColumn += "baddebts='" & IIf(chkBadDebts.Checked = True, "Y", "N") & "',"
                StrColumn += "AgentCode=" & Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) & ","
                StrColumn += "AreaCode=@AreaCode," : InsCMD.Parameters.AddWithValue("@AreaCode", Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1)))
                If chkBadDebts.Checked = True Then
                    StrColumn += "baddebtsReason=@baddebtsReason," : InsCMD.Parameters.AddWithValue("@baddebtsReason", UCase(Trim(InputBox("Enter Your BadDebts Reaason", "R.Anand"))))
                Else
                    StrColumn += "baddebtsReason='',"
                End If
                ' Edits stamp the Edidated, editime and Edistaff fields, set edi to 'Y' and clear
                ' Transfered and BckUp. The updated and upstaff fields written at creation are
                ' left unchanged.
                StrColumn += "Edidated='" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn += "editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn += "edi='Y',"
                StrColumn += "Transfered='',BckUp='',"
                StrColumn += "de='N',"
                StrColumn += "Edistaff="
                StrColumn += Val(Trim(MainForm.lblusercode.Text)) & ","
                ' The member fields are rewritten only for compcode SRR59, matching the add
                ' branch.
                If UCase(Trim(compcode)) = "SRR59" Then
                    StrColumn += "MemberNo=@MemberNo," : InsCMD.Parameters.AddWithValue("@MemberNo", UCase(Trim(TxtMemberNo.Text)))
                    StrColumn += "MemberEmployeeNo=@MemberEmployeeNo," : InsCMD.Parameters.AddWithValue("@MemberEmployeeNo", UCase(Trim(TxtEmployeeNo.Text)))
                    StrColumn += "MemberClass=@MemberClass," : InsCMD.Parameters.AddWithValue("@MemberClass", UCase(Trim(CboClass.Text)))
                    StrColumn += "MemberOrganisation=@MemberOrganisation," : InsCMD.Parameters.AddWithValue("@MemberOrganisation", UCase(Trim(CboOrganisation.Text)))
                    StrColumn += "MemberDepositAmt=" & Format(Val(TxtDepositAmt.Text), "0.00") & ","
                    StrColumn += "MemberJDate='" & Format(DtpJDate.Value, "dd/MMM/yyyy") & "',"
                End If
                If chkSms.Checked = True Then
                    StrColumn += "sms='Y',"
                Else
                    StrColumn += "sms='N',"
                End If
                ' When credit is turned off only CreditAllow changes, and any CreditDays already
                ' stored is left in place. When credit is on, a fresh CreditDays answer is taken,
                ' with cancel giving 0.
                If ChkCredit.Checked = True Then
                    StrColumn += "Creditallow='Y',"
                    StrColumn += "CreditDays=" & Val(InputBox("CreditDays", "R.Anand")) & ","
                Else
                    StrColumn += "CreditAllow='N',"
                End If
                ' WholeSaleRate comes last and has no trailing comma, so the SET list ends cleanly
                ' whichever optional parts were added before it.
                StrColumn += "WholeSaleRate=" & Val(Trim(Mid(cbowholesalerate.Text, InStr(Trim(cbowholesalerate.Text), "`") + 1)))
                ' Errors from here on jump to L0, which shares the rollback-or-commit handling
                ' with the add path's pattern.
                On Error GoTo L0
                dr1 = SKDATA("select * from code", MainCon)
                If dr1.IsClosed = False Then dr1.Close()
                TRANS = MainCon.BeginTransaction
                InsCMD.Transaction = TRANS
                ' The customer being edited is identified by Ecuscode, which is inlined into the
                ' WHERE clause.
                InsCMD.CommandText = "update Customer set " & StrColumn & " where cuscode=" & Ecuscode
                InsCMD.ExecuteNonQuery()

                ' Oper_ShName is filled with the customer's own code only when it is blank, so an
                ' existing value is preserved.
                InsCMD.CommandText = "update Customer set Oper_ShName=" & Ecuscode & " where cuscode=" & Ecuscode & " and isnull(Oper_ShName,'')='' "
                InsCMD.ExecuteNonQuery()


                ' Existing family rows are not deleted. They are marked De='Y' and stamped with
                ' DeDated, DeTime and DeStaff, and the current list is then inserted as new de='N'
                ' rows. For example, 2 old rows and 3 filled list rows leave 2 rows marked De='Y'
                ' and 3 new rows with de='N'.
                InsCMD.CommandText = "update CustomerDetails set De='Y',Transfered='',BckUp='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(Trim(MainForm.lblusercode.Text)) & " where cuscode=" & Ecuscode
                InsCMD.ExecuteNonQuery()
                ' This is the same proposed-savings insert as in the add branch, keyed on
                ' Ecuscode.
                If ReturnSet = "SAVINGSPROPOSED" Then
                    StrColumn = "cusCode," : StrInsert = "" & Ecuscode & ","
                    StrColumn += "Amount," : StrInsert += Val(Trim(TxtAmount.Text)) & ","
                    StrColumn += "SchemeCode," : StrInsert += Val(Trim(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))) & ","
                    StrColumn += "DueDate," : StrInsert += "'" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn += "updated," : StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn += "upstaff," : StrInsert += Val(Trim(MainForm.lblusercode.Text)) & ","
                    StrColumn += "Node_ID," : StrInsert += "@Node_ID," : InsCMD.Parameters.AddWithValue("@Node_ID", Trim(Node_Id))
                    StrColumn += "Remarks," : StrInsert += "@Remarks," : InsCMD.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                    StrColumn += "uptime," : StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn += "edi," : StrInsert += "'N',"
                    StrColumn += "de," : StrInsert += "'N',"
                    StrColumn += "Branch" : StrInsert += "" & Val(DefaultBranch) & ""
                    InsCMD.CommandText = "insert into " & TRANDB & ".Dbo.SavProPosed(" & StrColumn & ") values (" & StrInsert & ")"
                    InsCMD.ExecuteNonQuery()
                End If
                ' The edit returns the code to a narrower set of caller modes than the add branch
                ' does.
                If ReturnSet = "NEWSAVINGS" Or ReturnSet = "NEWLOAN" Or ReturnSet = "NEWDEPOSIT" Or ReturnSet = "RENTCUSTOMER" Then
                    ReturnText = Ecuscode
                End If
                With ChildBirth
                    If .Items.Count > 0 Then
                        For J As Integer = 0 To .Items.Count - 1
                            If Trim(.Items(J).SubItems(1).Text) = "" And Trim(.Items(J).SubItems(2).Text) = "" And Trim(.Items(J).SubItems(3).Text) = "" And Trim(.Items(J).SubItems(4).Text) = "" And Trim(.Items(J).SubItems(5).Text) = "" And Trim(.Items(J).SubItems(6).Text) = "" Then
                            Else
                                PStrColumn = "Cuscode," : PStrInsert = "" & Ecuscode & "," : InsCMD.Parameters.Clear()
                                PStrColumn += "Person," : PStrInsert += "@Person," : InsCMD.Parameters.AddWithValue("@Person", UCase(Trim(.Items(J).SubItems(3).Text)))
                                PStrColumn += "Personname," : PStrInsert += "@Personname," : InsCMD.Parameters.AddWithValue("@Personname", UCase(Trim(.Items(J).SubItems(1).Text)))
                                PStrColumn += "BloodGroup," : PStrInsert += "@BloodGroup," : InsCMD.Parameters.AddWithValue("@BloodGroup", UCase(Trim(.Items(J).SubItems(4).Text)))
                                If Trim(.Items(J).SubItems(6).Text) <> "" And IsDate(Trim(.Items(J).SubItems(6).Text)) = True Then
                                    PStrColumn += "WeddingDate," : PStrInsert += "'" & Trim(.Items(J).SubItems(6).Text) & "',"
                                End If
                                If Trim(.Items(J).SubItems(2).Text) <> "" And IsDate(Trim(.Items(J).SubItems(2).Text)) = True Then
                                    PStrColumn += "DateOfBirth," : PStrInsert += "'" & Trim(.Items(J).SubItems(2).Text) & "',"
                                End If
                                PStrColumn += "Occupation," : PStrInsert += "@Occupation," : InsCMD.Parameters.AddWithValue("@Occupation", UCase(Trim(.Items(J).SubItems(5).Text)))
                                PStrColumn += "updated," : PStrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                PStrColumn += "upstaff," : PStrInsert += Val(Trim(MainForm.lblusercode.Text)) & ","
                                PStrColumn += "uptime," : PStrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                PStrColumn += "edi," : PStrInsert += "'N',"
                                ' Detail rows written during an edit take their branch from
                                ' EdiBranch, while on add they use DefaultBranch.
                                PStrColumn += "Branch," : PStrInsert += Val(EdiBranch) & ","
                                PStrColumn += "de" : PStrInsert += "'N'"
                                InsCMD.CommandText = "insert into CustomerDetails(" & PStrColumn & ") values (" & PStrInsert & ")"
                                InsCMD.ExecuteNonQuery()
                            End If
                        Next J
                    End If
                End With
L0:
1:
                ' If an error occurred, its text is shown and the transaction rolled back.
                ' Otherwise the transaction is committed and success is shown.
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description) : If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                Else
                    TRANS.Commit()
                    ' After a successful proposal, ReturnSet is cleared so that the mode does not
                    ' carry over to the next save, and MainForm.VISIBLES is called.
                    If ReturnSet = "SAVINGSPROPOSED" Then
                        MsgBox("Proposed Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Anand")
                        ReturnSet = "" : MainForm.VISIBLES()
                    Else
                        MsgBox("Edit Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Anand")
                    End If
                End If
                ' Unlike the add branch, the edit path ends by calling CmdAdd_Click with SKClick.
                ' Whatever that handler does therefore follows every edit, whether it succeeded or
                ' failed.
                CmdAdd.Focus() : CmdAdd_Click(CmdAdd, SKClick)
            End If
        End If
    End Sub

End Class
