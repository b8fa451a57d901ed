' Validates the customer form and writes it to SQL Server, either as a new Customer row or as an
' update of the row keyed by Ecuscode, depending on ad (1 adds, 2 edits). Both paths build SQL
' text by joining control values, with free text passed through EscapeQuotes. Every write runs on
' one SqlCommand bound to a transaction on MainCon, and each path ends at a label that commits
' when Err.Description is blank and rolls back otherwise. Adding also allocates the next customer
' code from the Code table. Both paths write the ChildBirth grid rows into CustomerDetails and,
' when conset.ReturnSet is SAVINGSPROPOSED, add a SavProPosed row; ReturnText passes the saved
' code back to the calling screens named in ReturnSet.
Imports CALRITEC.conset
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class FrmCustomerDetailsMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks run in order, and each failure shows a message, focuses the control at fault and
    ''' exits before anything is written.
    ''' </summary>
    Private Sub Save()
        ' A blank state is rejected before any database lookup is made.
        If Trim(CboState.Text) = "" Then
            MsgBox("Invalid State")
            CboState.Focus()
            Exit Sub
        End If

        ' One reader variable is reused for every lookup in the method.
        Dim DR As SqlDataReader


        ' Only for these four company codes, the cell number must be at least ten characters after
        ' trimming, and both area and city must match a Params row not flagged Active='N'; isnull
        ' makes a NULL Active count as active.
        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
            If Len(Trim(TxtCellNo.Text)) < 10 Then
                MsgBox("Invalid Cell No")
                TxtCellNo.Focus()
                Exit Sub
            End If

            ' Any matching row is enough, because the reader is only tested for a first row.
            DR = SKDATA("select * from Params where isnull(area,'')='" & EscapeQuotes(Trim(CboArea.Text)) & "' and isnull(Active,'')<>'N' ", MainCon)
            If DR.Read Then
            Else
                MsgBox("Please Create Area in Area Master")
                CboArea.Focus()
                Exit Sub
            End If

            ' Same test as for the area, against the city column; failing it stops the save at the
            ' city box.
            DR = SKDATA("select * from Params where isnull(city,'')='" & EscapeQuotes(Trim(CboCity.Text)) & "' and isnull(Active,'')<>'N' ", MainCon)
            If DR.Read Then
            Else
                MsgBox("Please Create City in City Master")
                CboCity.Focus()
                Exit Sub
            End If
        End If

        ' Every company must have the state present in Params. The reader is closed on both
        ' branches so later commands can run on MainCon.
        DR = SKDATA("Select * from Params where State='" & EscapeQuotes(Trim(CboState.Text)) & "'", MainCon)
        If DR.Read = False Then
            MsgBox("Invalid State")
            DR.Close()
            CboState.Focus()
            Exit Sub
        Else
            DR.Close()
        End If

        ' Reset before asking, so a declined confirmation leaves the caller with 0 rather than an
        ' earlier code.
        ReturnText = 0

        If ad = 1 Then
            ' Adding asks for confirmation without an access check.
            SkCon = MsgBox("Do You Want Add Record", vbYesNo + vbQuestion, "Lantalor Question?")
        End If
        If ad = 2 Then
            ' Editing also needs the SK6 right for the current user code; without it nothing is
            ' asked or written.
            If SKAccess("SK6", Val(UserCode)) = False Then
                MsgBox("Access Not Allow")
                Exit Sub
            End If
            SkCon = MsgBox("Do You Want Edit Record", vbYesNo + vbQuestion, "Lantalor Question?")
        End If

        ' 6 is the vbYes result of the MsgBox above; any other answer ends the method with nothing
        ' written.
        If SkCon = 6 Then

            Dim Scmd As SqlCommand
            ' On the add path, StrColumn and StrInsert are built in lockstep, each column name and
            ' each value ending in a comma. A column added to one list must be added to the other
            ' at the same position, or the INSERT pairs values with the wrong columns.
            If ad = 1 Then

                StrColumn = "cusname,"
                ' Most text is trimmed and upper-cased. Salutation, email, Aadhar, GST, Remarks1
                ' and the two Sof fields keep their case on insert.
                StrInsert = "'" & EscapeQuotes(UCase(Trim(TxtName.Text))) & "',"

                StrColumn += "Salutation,"
                StrInsert += "'" & EscapeQuotes(Trim(CboSalutation.Text)) & "',"

                StrColumn += "sof,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(TxtSo.Text))) & "',"

                StrColumn += "cof,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(TxtCo.Text))) & "',"


                StrColumn += "doorno,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(TxtDoorNo.Text))) & "',"

                StrColumn += "add1,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(TxtAddress1.Text))) & "',"

                StrColumn += "add2,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(TxtAddress2.Text))) & "',"

                StrColumn += "add3,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(TxtAddress3.Text))) & "',"

                StrColumn += "area,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(CboArea.Text))) & "',"

                StrColumn += "city,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(CboCity.Text))) & "',"

                StrColumn += "State,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(CboState.Text))) & "',"

                StrColumn += "District,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(CboDistrict.Text))) & "',"

                StrColumn += "Taluca,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(CboTaluca.Text))) & "',"

                StrColumn += "pincode,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(TxtPincode.Text))) & "',"

                StrColumn += "phone,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(TxtPhone.Text))) & "',"

                StrColumn += "cell,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(TxtCellNo.Text))) & "',"

                StrColumn += "WhatsappNo,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(TxtWhatsappNo.Text))) & "',"

                StrColumn += "email,"
                StrInsert += "'" & EscapeQuotes(Trim(TxtEmail.Text)) & "',"

                StrColumn += "AadharNo,"
                StrInsert += "'" & EscapeQuotes(Trim(TxtAdharNo.Text)) & "',"

                StrColumn += "GSTNos,"
                StrInsert += "'" & EscapeQuotes(Trim(TxtGSTNo.Text)) & "',"

                StrColumn += "category,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(CboCategory.Text))) & "',"

                StrColumn += "Religion,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(CboReligion.Text))) & "',"

                StrColumn += "AgentCode,"
                ' The agent combo text carries its code after a backtick. InStr finds the backtick
                ' and Mid takes what follows: for AGENT`12, InStr gives 6, Mid from 7 gives 12,
                ' and Val gives 12. With no backtick, InStr is 0, Mid starts at 1, and Val reads
                ' any leading digits of the whole text, or gives 0.
                StrInsert += "" & Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) & ","

                StrColumn += "AreaCode,"
                ' Same backtick split, but the area code is kept as quoted text instead of being
                ' passed through Val.
                StrInsert += "'" & EscapeQuotes(Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1))) & "',"

                StrColumn += "baddebts,"
                StrInsert += "'" & IIf(chkBadDebts.Checked = True, "Y", "N") & "',"

                StrColumn += "baddebtsReason,"
                ' The reason is asked for only when bad debts is ticked; cancelling the InputBox
                ' yields an empty reason.
                If chkBadDebts.Checked = True Then
                    StrInsert += "'" & EscapeQuotes(UCase(Trim(InputBox("Enter Your BadDebts Reaason", "S.Solsatro")))) & "',"
                Else
                    StrInsert += "'',"
                End If

                StrColumn += "CboSof,"
                StrInsert += "'" & EscapeQuotes(Trim(CboSof.Text)) & "',"

                StrColumn += "SalutationSof,"
                StrInsert += "'" & EscapeQuotes(Trim(CboSalutationSof.Text)) & "',"

                StrColumn += "AlreadyCust,"
                ' Check boxes become the literals Y or N and need no escaping.
                StrInsert += "'" & IIf(ChkAlreadyMember.Checked = True, "Y", "N") & "',"

                StrColumn += "CategoryS,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(CboCategoryS.Text))) & "',"

                StrColumn += "FollowUp,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(CboFollowUp.Text))) & "',"

                StrColumn += "StatusC,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(CboStatus.Text))) & "',"

                StrColumn += "RemainderDate,"
                ' An unchecked reminder picker stores SQL Null instead of the date it shows.
                If DtpRemainder.Checked = True Then
                    ' Dates are sent as text of day, abbreviated month name and four-digit year,
                    ' which the server converts when it stores the column.
                    StrInsert += "'" & Format(DtpRemainder.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrInsert += "Null,"
                End If

                StrColumn += "Remarks1,"
                StrInsert += "'" & EscapeQuotes(Trim(TxtRemarks1.Text)) & "',"

                StrColumn += "Staff,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(CboStaff.Text))) & "',"

                StrColumn += "CreatedTime,"
                ' CreatedTime takes the created-date picker value, including a 12-hour time with
                ' AM or PM.
                StrInsert += "'" & Format(DtpCreatedDate.Value, "dd/MMM/yyyy hh:mm tt") & "',"

                StrColumn += "updated,"
                StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"

                StrColumn += "upstaff,"
                ' upstaff is the numeric user code shown on the main form's label; Val turns
                ' non-numeric text into 0.
                StrInsert += "" & Val(Trim(MainForm.lblusercode.Text)) & ","

                StrColumn += "uptime,"
                ' uptime is built from unpadded parts, so five past nine and three seconds is
                ' written as 9:5:3.
                StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                ' New rows start with edi and de set to N; the edit path later sets edi to Y.
                StrColumn += "edi,"
                StrInsert += "'N',"

                StrColumn += "PanNo,"
                StrInsert += "'" & EscapeQuotes(UCase(Trim(TxtPanNo.Text))) & "',"

                StrColumn += "de,"
                StrInsert += "'N',"

                StrColumn += "sms,"
                If chkSms.Checked Then
                    StrInsert += "'Y',"
                Else
                    StrInsert += "'N',"
                End If

                StrColumn += "CreditAllow,"
                ' The CreditDays column and its value are both added inside this branch, which
                ' keeps the two lists aligned, so a customer without credit gets no CreditDays
                ' value at all. The day count comes from an InputBox, and Val turns blank or
                ' non-numeric input into 0.
                If ChkCredit.Checked = True Then
                    StrInsert += "'Y',"

                    StrColumn += "CreditDays,"
                    StrInsert += "" & Val(InputBox("Credit Days", "S.Solsatro")) & ","

                Else
                    StrInsert += "'N',"
                End If

                StrColumn += "Branch,"
                ' Branch is the numeric default branch from conset.
                StrInsert += "" & Val(conset.DefaultBranch) & ","

                ' The six member columns are written only for this one company code.
                If UCase(Trim(conset.compcode)) = "SRR59" Then
                    StrColumn += "MemberNo,"
                    StrInsert += "'" & EscapeQuotes(UCase(Trim(TxtMemberNo.Text))) & "',"

                    StrColumn += "MemberEmployeeNo,"
                    StrInsert += "'" & EscapeQuotes(UCase(Trim(TxtEmployeeNo.Text))) & "',"


                    StrColumn += "MemberClass,"
                    StrInsert += "'" & EscapeQuotes(UCase(Trim(CboClass.Text))) & "',"

                    StrColumn += "MemberOrganisation,"
                    StrInsert += "'" & EscapeQuotes(UCase(Trim(CboOrganisation.Text))) & "',"

                    StrColumn += "MemberDepositAmt,"
                    ' The deposit is unquoted and has two decimals; blank input formats as 0.00.
                    StrInsert += "" & Format(Val(TxtDepositAmt.Text), "0.00") & ","

                    StrColumn += "MemberJDate,"
                    StrInsert += "'" & Format(DtpJDate.Value, "dd/MMM/yyyy") & "',"
                End If

                StrColumn += "WholeSaleRate,"
                StrInsert += "" & Val(Trim(Mid(cbowholesalerate.Text, InStr(Trim(cbowholesalerate.Text), "`") + 1))) & ","

                ' Cuscode is the last column and has no trailing comma, because its value is
                ' appended only after the code is allocated below.
                StrColumn += "Cuscode"

                ' From here, any runtime error jumps to L2, which rolls back. With no error,
                ' execution falls through to L2 and commits.
                On Error GoTo L2
                ' One command object carries every write, so all of them share the transaction
                ' attached below.
                Scmd = New SqlCommand("Select * from code", MainCon)

                DR = SKDATA("select * from code", MainCon)

                ' The next code is the stored counter plus one, or 1 when the Code table has no
                ' row or a blank counter; a stored 41 gives 42.
                cuscode = 1
                If DR.Read Then
                    cuscode = If(DR("cuscode") & "" = "", 1, DR("cuscode") + 1)
                End If

                ' The reader on Code must be closed before commands run on MainCon, because a
                ' connection with an open reader cannot run another command unless multiple active
                ' result sets are enabled.
                If DR.IsClosed = False Then
                    DR.Close()
                End If

                ' The counter bump, the probe, the final counter set and all inserts belong to
                ' this transaction, so a later failure also undoes the allocation.
                TRANS = MainCon.BeginTransaction
                Scmd.Transaction = TRANS
                Scmd.CommandText = "Update Code set cuscode=cuscode+1"
                Scmd.ExecuteNonQuery()

                ' The probe moves upward until no Customer row in the main database has the code:
                ' with 42 and 43 taken, the loop stops at 44. The probe runs through TranCon
                ' rather than on the transaction's command.
                Do
                    DR = SKDATA("Select * from " & conset.MAINDB & ".Dbo.Customer with (nolock) where CusCode=" & cuscode, TranCon)
                    If DR.Read = False Then
                        Exit Do
                    End If
                    cuscode = cuscode + 1
                Loop

                ' The loop always exits with the reader positioned on no row, so it is closed here
                ' before the next command on MainCon.
                If DR.IsClosed = False Then
                    DR.Close()
                End If

                ' The counter is then set to the code actually used, which overrides the +1 above,
                ' so the next add starts one past it.
                Scmd.CommandText = "Update Code set cuscode=" & cuscode
                Scmd.ExecuteNonQuery()

                ' The allocated code fills both Cuscode and Oper_ShName. The comma is put before
                ' Oper_ShName and its value because the earlier lists already end with a comma.
                StrInsert += "" & cuscode & ""
                StrColumn += ",Oper_ShName"
                StrInsert += "," & cuscode & ""

                Scmd.CommandText = "insert into Customer(" & StrColumn & ") values (" & StrInsert & ")"
                Scmd.ExecuteNonQuery()

                ' For a proposed-savings caller, a SavProPosed row is written to the transaction
                ' database in the same transaction; its scheme code uses the same backtick split
                ' as the agent.
                If conset.ReturnSet = "SAVINGSPROPOSED" Then
                    StrColumn = "cusCode,"
                    StrInsert = "" & cuscode & ","

                    StrColumn = StrColumn + "Amount,"
                    StrInsert = StrInsert + "" & Val(Trim(TxtAmount.Text)) & ","

                    StrColumn = StrColumn + "SchemeCode,"
                    StrInsert = StrInsert + "" & Val(Trim(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))) & ","

                    StrColumn = StrColumn + "DueDate,"
                    StrInsert = StrInsert + "'" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "" & Val(Trim(MainForm.lblusercode.Text)) & ","

                    StrColumn = StrColumn + "Node_ID,"
                    StrInsert = StrInsert + "'" & EscapeQuotes(Trim(Node_Id)) & "',"

                    StrColumn = StrColumn + "Remarks,"
                    StrInsert = StrInsert + "'" & EscapeQuotes(Trim(TxtRemarks.Text)) & "',"

                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"

                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'N',"

                    StrColumn = StrColumn + "Branch"
                    StrInsert = StrInsert + "" & Val(conset.DefaultBranch) & ""

                    Scmd.CommandText = "insert into " & conset.TRANDB & ".Dbo.SavProPosed(" & StrColumn & ") values (" & StrInsert & ")"
                    Scmd.ExecuteNonQuery()
                End If


                ' Only these caller screens receive the new code through ReturnText.
                If conset.ReturnSet = "SAVINGSPROPOSED" Or conset.ReturnSet = "NEWSAVINGS" Or conset.ReturnSet = "NEWLOAN" Or conset.ReturnSet = "NEWDEPOSIT" Or conset.ReturnSet = "TRAVELSBOOK" Or conset.ReturnSet = "NEWFINANCE" Or conset.ReturnSet = "RENTCUSTOMER" Or conset.ReturnSet = "CUSTCARDMASTER" Or conset.ReturnSet = "SALES" Then
                    ReturnText = cuscode
                End If

                With ChildBirth
                    ' Each ChildBirth row becomes one CustomerDetails row keyed by the new code.
                    ' Rows are read by subitem index 1 to 8, so every row must have at least nine
                    ' subitems.
                    If .Items.Count > 0 Then
                        Dim First As Integer
                        For First = 0 To .Items.Count - 1
                            ' A row whose subitems 1 to 7 are all blank is skipped, even if a
                            ' blood group is entered in subitem 8.
                            If Trim(.Items(First).SubItems(1).Text) = "" And Trim(.Items(First).SubItems(2).Text) = "" And Trim(.Items(First).SubItems(3).Text) = "" And Trim(.Items(First).SubItems(4).Text) = "" And Trim(.Items(First).SubItems(5).Text) = "" And Trim(.Items(First).SubItems(6).Text) = "" And Trim(.Items(First).SubItems(7).Text) = "" Then Continue For

                            ' PStrColumn and PStrInsert are restarted for each row, so columns
                            ' left out of one row do not carry over to the next.
                            PStrColumn = "Cuscode,"
                            PStrInsert = "" & cuscode & ","

                            PStrColumn = PStrColumn + "Person,"
                            PStrInsert = PStrInsert + "'" & EscapeQuotes(UCase(Trim(.Items(First).SubItems(1).Text))) & "',"

                            PStrColumn = PStrColumn + "SalutationD,"
                            PStrInsert = PStrInsert + "'" & EscapeQuotes(UCase(Trim(.Items(First).SubItems(2).Text))) & "',"

                            PStrColumn = PStrColumn + "Personname,"
                            PStrInsert = PStrInsert + "'" & EscapeQuotes(UCase(Trim(.Items(First).SubItems(3).Text))) & "',"

                            ' Birth and wedding dates are written only when the text parses as a
                            ' date; otherwise the column is left out of this row's insert. The
                            ' text is sent as typed, not reformatted.
                            If Trim(.Items(First).SubItems(4).Text) <> "" And IsDate(Trim(.Items(First).SubItems(4).Text)) = True Then
                                PStrColumn = PStrColumn + "DateOfBirth,"
                                PStrInsert = PStrInsert + "'" & EscapeQuotes(Trim(.Items(First).SubItems(4).Text)) & "',"
                            End If

                            If Trim(.Items(First).SubItems(5).Text) <> "" And IsDate(Trim(.Items(First).SubItems(5).Text)) = True Then
                                PStrColumn = PStrColumn + "WeddingDate,"
                                PStrInsert = PStrInsert + "'" & EscapeQuotes(Trim(.Items(First).SubItems(5).Text)) & "',"
                            End If

                            PStrColumn = PStrColumn + "Occupation,"
                            PStrInsert = PStrInsert + "'" & EscapeQuotes(UCase(Trim(.Items(First).SubItems(6).Text))) & "',"

                            PStrColumn = PStrColumn + "Profile,"
                            PStrInsert = PStrInsert + "'" & EscapeQuotes(UCase(Trim(.Items(First).SubItems(7).Text))) & "',"

                            PStrColumn = PStrColumn + "BloodGroup,"
                            PStrInsert = PStrInsert + "'" & EscapeQuotes(UCase(Trim(.Items(First).SubItems(8).Text))) & "',"

                            PStrColumn = PStrColumn + "updated,"
                            PStrInsert = PStrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"

                            PStrColumn = PStrColumn + "upstaff,"
                            PStrInsert = PStrInsert + "" & Val(Trim(MainForm.lblusercode.Text)) & ","

                            PStrColumn = PStrColumn + "uptime,"
                            PStrInsert = PStrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                            PStrColumn = PStrColumn + "edi,"
                            PStrInsert = PStrInsert + "'N',"

                            PStrColumn = PStrColumn + "Branch,"
                            ' On add, detail rows take the default branch, like the customer row.
                            PStrInsert = PStrInsert + "" & Val(conset.DefaultBranch) & ","


                            PStrColumn = PStrColumn + "de"
                            PStrInsert = PStrInsert + "'N'"
                            ' Each detail row runs its own INSERT inside the transaction.
                            Scmd.CommandText = "insert into CustomerDetails(" & PStrColumn & ") values (" & PStrInsert & ")"
                            Scmd.ExecuteNonQuery()
                        Next
                    End If
                End With

' Reached by an error jump or by falling through; a blank Err.Description means every command ran.
' The rollback is guarded because an error before BeginTransaction leaves TRANS unset or pointing
' at a finished transaction, whose Connection is Nothing.
L2:
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                Else
                    TRANS.Commit()
                    MsgBox("Saved Customer code " & cuscode, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                End If


                ' Focus returns to the Add button whether the save committed or rolled back.
                CmdAdd.Focus()

            ElseIf ad = 2 Then
                ' On the edit path, one SET list of column=value pairs is built, each ending in a
                ' comma except the final WholeSaleRate pair, and applied to the row whose cuscode
                ' is Ecuscode. Unlike the add path, AadharNo and GSTNos are upper-cased here.
                StrColumn = "cusname='" & EscapeQuotes(UCase(Trim(TxtName.Text))) & "',"
                StrColumn = StrColumn + "Salutation='" & EscapeQuotes(Trim(CboSalutation.Text)) & "',"
                StrColumn = StrColumn + "sof='" & EscapeQuotes(UCase(Trim(TxtSo.Text))) & "',"
                StrColumn = StrColumn + "cof='" & EscapeQuotes(UCase(Trim(TxtCo.Text))) & "',"
                StrColumn = StrColumn + "doorno='" & EscapeQuotes(UCase(Trim(TxtDoorNo.Text))) & "',"
                StrColumn = StrColumn + "add1='" & EscapeQuotes(UCase(Trim(TxtAddress1.Text))) & "',"
                StrColumn = StrColumn + "add2='" & EscapeQuotes(UCase(Trim(TxtAddress2.Text))) & "',"
                StrColumn = StrColumn + "add3='" & EscapeQuotes(UCase(Trim(TxtAddress3.Text))) & "',"
                StrColumn = StrColumn + "area='" & EscapeQuotes(UCase(Trim(CboArea.Text))) & "',"
                StrColumn = StrColumn + "city='" & EscapeQuotes(UCase(Trim(CboCity.Text))) & "',"
                StrColumn = StrColumn + "State='" & EscapeQuotes(UCase(Trim(CboState.Text))) & "',"
                StrColumn = StrColumn + "District='" & EscapeQuotes(UCase(Trim(CboDistrict.Text))) & "',"
                StrColumn = StrColumn + "Taluca='" & EscapeQuotes(UCase(Trim(CboTaluca.Text))) & "',"

                StrColumn = StrColumn + "pincode='" & EscapeQuotes(UCase(Trim(TxtPincode.Text))) & "',"
                StrColumn = StrColumn + "phone='" & EscapeQuotes(UCase(Trim(TxtPhone.Text))) & "',"
                StrColumn = StrColumn + "cell='" & EscapeQuotes(UCase(Trim(TxtCellNo.Text))) & "',"

                StrColumn = StrColumn + "WhatsappNo='" & EscapeQuotes(UCase(Trim(TxtWhatsappNo.Text))) & "',"
                StrColumn = StrColumn + "email='" & EscapeQuotes(Trim(TxtEmail.Text)) & "',"
                StrColumn = StrColumn + "AadharNo='" & EscapeQuotes(UCase(Trim(TxtAdharNo.Text))) & "',"
                StrColumn = StrColumn + "GSTNos='" & EscapeQuotes(UCase(Trim(TxtGSTNo.Text))) & "',"

                StrColumn = StrColumn + "PanNo='" & EscapeQuotes(UCase(Trim(TxtPanNo.Text))) & "',"
                StrColumn = StrColumn + "category='" & EscapeQuotes(UCase(Trim(CboCategory.Text))) & "',"
                StrColumn = StrColumn + "religion='" & EscapeQuotes(UCase(Trim(CboReligion.Text))) & "',"

                StrColumn = StrColumn + "baddebts='" & IIf(chkBadDebts.Checked = True, "Y", "N") & "',"
                StrColumn = StrColumn + "AgentCode=" & Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) & ","
                StrColumn = StrColumn + "AreaCode='" & EscapeQuotes(Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1))) & "',"

                ' The reason is asked for again on every edit while bad debts stays ticked, and it
                ' replaces the stored one; unticking clears it.
                If chkBadDebts.Checked = True Then
                    StrColumn = StrColumn + "baddebtsReason='" & EscapeQuotes(UCase(Trim(InputBox("Enter Your BadDebts Reaason", "S.Solsatro")))) & "',"
                Else
                    StrColumn = StrColumn + "baddebtsReason='',"
                End If

                StrColumn = StrColumn + "CboSof='" & EscapeQuotes(Trim(CboSof.Text)) & "',"
                StrColumn = StrColumn + "SalutationSof='" & EscapeQuotes(Trim(CboSalutationSof.Text)) & "',"

                StrColumn = StrColumn + "AlreadyCust='" & IIf(ChkAlreadyMember.Checked = True, "Y", "N") & "',"
                StrColumn = StrColumn + "CategoryS='" & EscapeQuotes(UCase(Trim(CboCategoryS.Text))) & "',"
                StrColumn = StrColumn + "FollowUp='" & EscapeQuotes(UCase(Trim(CboFollowUp.Text))) & "',"
                StrColumn = StrColumn + "StatusC='" & EscapeQuotes(UCase(Trim(CboStatus.Text))) & "',"

                ' As on add, an unchecked reminder picker writes Null over any stored reminder
                ' date.
                StrColumn = StrColumn + "RemainderDate="
                If DtpRemainder.Checked = True Then
                    StrColumn = StrColumn + "'" & Format(DtpRemainder.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn + "Null,"
                End If


                StrColumn = StrColumn + "Remarks1='" & EscapeQuotes(Trim(TxtRemarks1.Text)) & "',"


                StrColumn = StrColumn + "Staff='" & EscapeQuotes(UCase(Trim(CboStaff.Text))) & "',"
                StrColumn = StrColumn + "CreatedTime='" & Format(DtpCreatedDate.Value, "dd/MMM/yyyy hh:mm tt") & "',"

                ' Edit stamps go to Edidated, editime and Edistaff, and the updated and upstaff
                ' values set on add are left untouched. edi becomes Y, and Transfered and BckUp
                ' are cleared.
                StrColumn = StrColumn + "Edidated='" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn + "edi='Y',"
                StrColumn = StrColumn + "Transfered='',BckUp='',"
                StrColumn = StrColumn + "de='N',"

                StrColumn = StrColumn + "Edistaff="
                StrColumn = StrColumn + "" & Val(Trim(MainForm.lblusercode.Text)) & ","

                If UCase(Trim(conset.compcode)) = "SRR59" Then
                    StrColumn = StrColumn + "MemberNo='" & EscapeQuotes(UCase(Trim(TxtMemberNo.Text))) & "',"
                    StrColumn = StrColumn + "MemberEmployeeNo='" & EscapeQuotes(UCase(Trim(TxtEmployeeNo.Text))) & "',"
                    StrColumn = StrColumn + "MemberClass='" & EscapeQuotes(UCase(Trim(CboClass.Text))) & "',"
                    StrColumn = StrColumn + "MemberOrganisation='" & EscapeQuotes(UCase(Trim(CboOrganisation.Text))) & "',"
                    StrColumn = StrColumn + "MemberDepositAmt=" & Format(Val(TxtDepositAmt.Text), "0.00") & ","
                    StrColumn = StrColumn + "MemberJDate='" & Format(DtpJDate.Value, "dd/MMM/yyyy") & "',"
                End If

                If chkSms.Checked Then
                    StrColumn = StrColumn + "sms='Y',"
                Else
                    StrColumn = StrColumn + "sms='N',"
                End If


                ' When credit is off, only CreditAllow is set, so any stored CreditDays stays as
                ' it was.
                If ChkCredit.Checked = True Then
                    StrColumn = StrColumn + "Creditallow='Y',"
                    StrColumn = StrColumn + "CreditDays=" & Val(InputBox("CreditDays", "S.Solsatro")) & ","

                Else
                    StrColumn = StrColumn + "CreditAllow='N',"
                End If

                ' The last pair has no trailing comma, because the WHERE clause follows it
                ' directly.
                StrColumn = StrColumn + "WholeSaleRate=" & Val(Trim(Mid(cbowholesalerate.Text, InStr(Trim(cbowholesalerate.Text), "`") + 1)))

                ' Errors from here jump to L0, the commit-or-rollback block of the edit path.
                On Error GoTo L0

                Scmd = New SqlCommand("Select * from code", MainCon)
                DR = SKDATA("select * from code", MainCon)
                If DR.IsClosed = False Then
                    DR.Close()
                End If

                ' The customer update, the Oper_ShName fill, the detail soft-delete, the optional
                ' SavProPosed insert and the detail re-inserts all commit or roll back together.
                TRANS = MainCon.BeginTransaction
                Scmd.Transaction = TRANS

                Scmd.CommandText = "update Customer set " & StrColumn & " where cuscode=" & Ecuscode


                Scmd.ExecuteNonQuery()

                ' Oper_ShName is filled with the customer code only when it is NULL or empty, so
                ' an existing value survives edits.
                Scmd.CommandText = "update Customer set Oper_ShName=" & Ecuscode & " where cuscode=" & Ecuscode & " and isnull(Oper_ShName,'')='' "
                Scmd.ExecuteNonQuery()

                ' Every existing detail row of this customer is marked De='Y' with date, time and
                ' user, and the grid rows are then inserted fresh below. After an edit, the rows
                ' with de='N' match the current grid.
                Scmd.CommandText = "update CustomerDetails set De='Y',Transfered='',BckUp='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(Trim(MainForm.lblusercode.Text)) & " where cuscode=" & Ecuscode
                Scmd.ExecuteNonQuery()

                ' Same SavProPosed insert as on add, keyed by Ecuscode, so each edit from a
                ' proposed-savings caller adds another row.
                If conset.ReturnSet = "SAVINGSPROPOSED" Then
                    StrColumn = "cusCode,"
                    StrInsert = "" & Ecuscode & ","

                    StrColumn = StrColumn + "Amount,"
                    StrInsert = StrInsert + "" & Val(Trim(TxtAmount.Text)) & ","

                    StrColumn = StrColumn + "SchemeCode,"
                    StrInsert = StrInsert + "" & Val(Trim(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))) & ","

                    StrColumn = StrColumn + "DueDate,"
                    StrInsert = StrInsert + "'" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "" & Val(Trim(MainForm.lblusercode.Text)) & ","

                    StrColumn = StrColumn + "Node_ID,"
                    StrInsert = StrInsert + "'" & EscapeQuotes(Trim(Node_Id)) & "',"

                    StrColumn = StrColumn + "Remarks,"
                    StrInsert = StrInsert + "'" & EscapeQuotes(Trim(TxtRemarks.Text)) & "',"

                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"

                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'N',"

                    StrColumn = StrColumn + "Branch"
                    StrInsert = StrInsert + "" & Val(conset.DefaultBranch) & ""

                    Scmd.CommandText = "insert into " & conset.TRANDB & ".Dbo.SavProPosed(" & StrColumn & ") values (" & StrInsert & ")"
                    Scmd.ExecuteNonQuery()

                End If


                ' Fewer caller screens get the code back on edit than on add.
                If conset.ReturnSet = "NEWSAVINGS" Or conset.ReturnSet = "NEWLOAN" Or conset.ReturnSet = "NEWDEPOSIT" Or conset.ReturnSet = "RENTCUSTOMER" Then
                    ReturnText = Ecuscode
                End If

                With ChildBirth
                    If .Items.Count > 0 Then
                        Dim First As Integer
                        For First = 0 To .Items.Count - 1
                            ' On edit, the skip test looks only at subitems 1 to 6, so a row with
                            ' only a profile in subitem 7 is not inserted here, while on add it
                            ' is.
                            If Trim(.Items(First).SubItems(1).Text) = "" And Trim(.Items(First).SubItems(2).Text) = "" And Trim(.Items(First).SubItems(3).Text) = "" And Trim(.Items(First).SubItems(4).Text) = "" And Trim(.Items(First).SubItems(5).Text) = "" And Trim(.Items(First).SubItems(6).Text) = "" Then Continue For
                            PStrColumn = "Cuscode,"
                            PStrInsert = "" & Ecuscode & ","

                            PStrColumn = PStrColumn + "Person,"
                            PStrInsert = PStrInsert + "'" & EscapeQuotes(UCase(Trim(.Items(First).SubItems(1).Text))) & "',"

                            PStrColumn = PStrColumn + "SalutationD,"
                            PStrInsert = PStrInsert + "'" & EscapeQuotes(UCase(Trim(.Items(First).SubItems(2).Text))) & "',"

                            PStrColumn = PStrColumn + "Personname,"
                            PStrInsert = PStrInsert + "'" & EscapeQuotes(UCase(Trim(.Items(First).SubItems(3).Text))) & "',"

                            If Trim(.Items(First).SubItems(4).Text) <> "" And IsDate(Trim(.Items(First).SubItems(4).Text)) = True Then
                                PStrColumn = PStrColumn + "DateOfBirth,"
                                PStrInsert = PStrInsert + "'" & EscapeQuotes(Trim(.Items(First).SubItems(4).Text)) & "',"
                            End If

                            If Trim(.Items(First).SubItems(5).Text) <> "" And IsDate(Trim(.Items(First).SubItems(5).Text)) = True Then
                                PStrColumn = PStrColumn + "WeddingDate,"
                                PStrInsert = PStrInsert + "'" & EscapeQuotes(Trim(.Items(First).SubItems(5).Text)) & "',"
                            End If

                            PStrColumn = PStrColumn + "Occupation,"
                            PStrInsert = PStrInsert + "'" & EscapeQuotes(UCase(Trim(.Items(First).SubItems(6).Text))) & "',"

                            PStrColumn = PStrColumn + "Profile,"
                            PStrInsert = PStrInsert + "'" & EscapeQuotes(UCase(Trim(.Items(First).SubItems(7).Text))) & "',"

                            PStrColumn = PStrColumn + "BloodGroup,"
                            PStrInsert = PStrInsert + "'" & EscapeQuotes(UCase(Trim(.Items(First).SubItems(8).Text))) & "',"

                            PStrColumn = PStrColumn + "updated,"
                            PStrInsert = PStrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"

                            PStrColumn = PStrColumn + "upstaff,"
                            PStrInsert = PStrInsert + "" & Val(Trim(MainForm.lblusercode.Text)) & ","

                            PStrColumn = PStrColumn + "uptime,"
                            PStrInsert = PStrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                            PStrColumn = PStrColumn + "edi,"
                            PStrInsert = PStrInsert + "'N',"

                            PStrColumn = PStrColumn + "Branch,"
                            ' Re-inserted rows take EdiBranch instead of the default branch.
                            PStrInsert = PStrInsert + "" & Val(EdiBranch) & ","

                            PStrColumn = PStrColumn + "de"
                            PStrInsert = PStrInsert + "'N'"

                            Scmd.CommandText = "insert into CustomerDetails(" & PStrColumn & ") values (" & PStrInsert & ")"
                            Scmd.ExecuteNonQuery()
                        Next
                    End If
                End With
' L0 and the numeric label 1 mark the same point; as on add, a blank Err.Description commits and
' anything else rolls back.
L0:
1:
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                Else
                    TRANS.Commit()
                    ' After committing, a proposed-savings save clears ReturnSet and calls
                    ' MainForm.VISIBLES.
                    If conset.ReturnSet = "SAVINGSPROPOSED" Then
                        MsgBox("Proposed Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                        conset.ReturnSet = ""
                        MainForm.VISIBLES()
                    Else
                        MsgBox("Edit Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                    End If
                End If

                ' After an edit, whether it committed or not, the Add button's click handler runs
                ' with SKClick as its event argument.
                CmdAdd.Focus()
                CmdAdd_Click(CmdAdd, SKClick)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the text stays inside a SQL string literal: IT'S becomes IT''S.
    ''' Save passes free text through it, while numbers are built with Val or Format and flags are
    ''' fixed literals.
    ''' </summary>
    Private Function EscapeQuotes(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function

End Class
