''' <summary>The customer forms: the customer master, birth and wedding dates, loyalty cards and remarks.</summary>
Public Class CustomerTests
    ' The customer master from the menu, started afresh (Add).
    Private Shared Function Master(Optional ByVal Item As String = "MnuCustomerDetailsMaster") As FrmCustomerDetailsMaster
        OpenFromMenu(Item)
        Dim F = Forms.FrmCustomerDetailsMaster
        ' Turning SkTimer off keeps its Tick handler from running between the test's steps. Add
        ' then puts the form into the new-entry state that every master test here starts from.
        F.SkTimer.Enabled = False : F.CmdAdd.PerformClick()
        Return F
    End Function

    ' A customer row (and its own PERSON row) as an earlier entry left it.
    Private Shared Sub AddCustomer(ByVal Code As Integer, ByVal Name As String, ByVal Cell As String, Optional ByVal De As String = "N")
        ' Both tables are cleared for the code first. That way a rerun starts from exactly one
        ' Customer row and one CustomerDetails row for it, instead of piling up rows from earlier
        ' runs.
        Exec("MAIN", "delete from Customer where CusCode=" & Code, "delete from CustomerDetails where CusCode=" & Code)
        ' The area is inserted only when it is absent, so repeated calls add no further Params
        ' rows. The customer row below names this area and city, and the master form's area check
        ' looks them up in Params.
        Exec("MAIN", "if not exists(select * from Params where Area='ANNA NAGAR') insert into Params(Area,City,Pincode,District,Active) values('ANNA NAGAR','CHENNAI','600040','CHENNAI','Y')")
        ' The short name is "C" plus the code, so 9101 gives C9101, which the search and
        ' open-by-id tests type. De defaults to N; a caller passes Y to create a soft-deleted
        ' customer that the searches must hide.
        Exec("MAIN", "insert into Customer(CusCode,CusName,Sof,Cell,Area,City,State,Oper_ShName,CboSof,Staff,CreatedTime,Branch,De) values(" & Code & ",'" & Name & "','RAJU','" & Cell & "','ANNA NAGAR','CHENNAI','TAMIL NADU','C" & Code & "','S/o','ADMIN','2020-01-02 10:30:00',1,'" & De & "')")
        ' Each customer gets one family row with Person='PERSON', holding the birth and wedding
        ' dates. The open tests read these back in each form's own date format.
        Exec("MAIN", "insert into CustomerDetails(CusCode,Person,PersonName,DateOfBirth,WeddingDate,De) values(" & Code & ",'PERSON','" & Name & "','1980-05-17','2005-02-03','N')")
    End Sub

    ' The code of a list item "Name`Code" (customer codes come as decimals: 9151.00000).
    Private Shared Function CodeOf(ByVal Item As String) As Double
        ' InStr gives the 1-based position of the backtick, and Mid takes everything after it. Val
        ' then reads the leading number, so "AGENT SELVAM`9151.00000" yields 9151. With no
        ' backtick, InStr returns 0 and Mid starts at 1, so Val reads the whole item and returns 0
        ' unless it begins with digits.
        Return Val(Mid(Item, InStr(Item, "`") + 1))
    End Function

    ' Picks the list row of the customer and presses Enter on it, as the search list is used.
    Private Shared Sub PickFromList(ByVal List As ListView, ByVal Code As Integer)
        ' First throws when no row's SubItems(6) holds the code, so a missing customer fails the
        ' test at this point. Val makes a decimal rendering such as 9111.00000 equal to the
        ' integer code.
        List.Items.Cast(Of ListViewItem).First(Function(I) Val(I.SubItems(6).Text) = Code).Selected = True
        ' The load is triggered by Enter on the list, not a click, which is how every pick in
        ' these tests opens the chosen customer.
        SendKey(List, Keys.Enter)
    End Sub

    <Fact>
    Public Sub MasterAddsCustomerWithFamily()
        Ui.Run(Sub()
                   Dim F = Master()
                   F.TxtCellNo.Text = "9800000001" : F.CboSalutation.Text = "Mr" : F.TxtName.Text = "ARUN PRAKASH" : F.TxtSo.Text = "MANI"
                   ' Enter on chkSms moves into the family section. The assertions that follow
                   ' show it is prefilled with PERSON and the name typed above.
                   SendKey(F.chkSms, Keys.Enter)
                   Assert.Equal("PERSON", F.cbomember.Text) : Assert.Equal("ARUN PRAKASH", F.TxtChildName.Text)
                   ' Each picker is marked Checked before its Value is set. The Enter on the
                   ' wedding picker then adds the PERSON row to ChildBirth.
                   F.DtpChildDob.Checked = True : F.DtpChildDob.Value = #3/14/1985# : F.DtpWeddingDate.Checked = True : F.DtpWeddingDate.Value = #6/1/2010#
                   SendKey(F.DtpWeddingDate, Keys.Enter)
                   ' Choosing SPOUSE and pressing Enter starts a second family entry, which the
                   ' Enter on the birth picker below adds to the list.
                   F.cbomember.Text = "SPOUSE" : SendKey(F.cbomember, Keys.Enter) : F.TxtChildName.Text = "KALA" : F.DtpChildDob.Checked = True : F.DtpChildDob.Value = #7/20/1988#
                   SendKey(F.DtpChildDob, Keys.Enter)
                   ' Two rows, PERSON and SPOUSE, are expected here; they become the two
                   ' CustomerDetails rows checked after the save.
                   Assert.Equal(2, F.ChildBirth.Items.Count)
                   SendKey(F.DtpCreatedDate, Keys.Enter) : F.CmdSave.PerformClick()
                   ' The code is read back by name because the form allocates it. The save
                   ' message, the short name and the Code counter must all agree with it.
                   Dim Code = Val(Scalar("MAIN", "select cuscode from Customer where cusname='ARUN PRAKASH'"))
                   Assert.Contains("Saved Customer code " & Code, Messages)
                   ' On add, the short name column holds the new code as text, so the short name
                   ' of an added customer equals its number.
                   Assert.Equal(CStr(Code), Scalar("MAIN", "select Oper_ShName from Customer where cuscode=" & Code))
                   ' The query has no filter, so the Code table is expected to hold a single row
                   ' whose value is the newest customer code.
                   Assert.Equal(Code, Val(Scalar("MAIN", "select cuscode from Code")))
                   Assert.Equal("KALA", Scalar("MAIN", "select PersonName from CustomerDetails where Person='SPOUSE' and cuscode=" & Code))
                   ' The time part is dropped before comparing, so only the day stored for the
                   ' PERSON row matters.
                   Assert.Equal(#3/14/1985#, CDate(Scalar("MAIN", "select DateOfBirth from CustomerDetails where Person='PERSON' and cuscode=" & Code)).Date)
                   ' Both family rows carry Branch=1, showing that saved family rows are stamped
                   ' with the current branch.
                   Assert.Equal(2, Scalar("MAIN", "select count(*) from CustomerDetails where Branch=1 and cuscode=" & Code))
               End Sub)
    End Sub

    <Fact>
    Public Sub MasterSearchesByNameShortNameAndCell()
        Ui.Run(Sub()
                   ' 9102 is created with De='Y', so the name search must hide it until ChkDelete
                   ' is ticked.
                   AddCustomer(9101, "SEEKER ONE", "9822200001") : AddCustomer(9102, "SEEKER TWO", "9822200002", "Y")
                   Dim F = Master(), Names = Function() F.cusflx.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(1).Text).ToList
                   ' Only the Text is set and no key is sent: changing the text alone fills and
                   ' shows cusflx.
                   F.TxtName.Text = "SEEKER"
                   Assert.True(F.cusflx.Visible) : Assert.Equal({"SEEKER ONE"}, Names())
                   F.ChkDelete.Checked = True : F.TxtName.Text = "SEEKE"
                   Assert.Equal({"SEEKER ONE", "SEEKER TWO"}, Names())
                   ' Short names are searched too. C9102 finds nothing once deleted rows are
                   ' hidden again, while C9101 finds its customer.
                   F.ChkDelete.Checked = False : F.TxtName.Text = "C9102" : Assert.Empty(Names())
                   F.TxtName.Text = "C9101" : Assert.Equal({"SEEKER ONE"}, Names())
                   ' The deleted customer's full cell number gives an empty list. The nine-digit
                   ' partial number matches both cells but lists only the live customer, so the
                   ' cell search also hides De='Y' rows.
                   F.TxtCellNo.Text = "9822200002" : Assert.Empty(Names())
                   F.TxtCellNo.Text = "982220000" : Assert.Equal({"SEEKER ONE"}, Names())
               End Sub)
    End Sub

    <Fact>
    Public Sub MasterOpensCustomerFromListIntoEdit()
        Ui.Run(Sub()
                   AddCustomer(9111, "OPENER LIST", "9811100011")
                   Dim F = Master()
                   F.TxtName.Text = "OPENER LIST" : PickFromList(F.cusflx, 9111)
                   ' After a pick, the list is hidden and the fields are filled. TxtCustID shows
                   ' the short name C9111 here, unlike the open-by-id path, which rewrites it to
                   ' the bare code.
                   Assert.False(F.cusflx.Visible) : Assert.Equal("9811100011", F.TxtCellNo.Text) : Assert.Equal("C9111", F.TxtCustID.Text) : Assert.Equal("S/o", F.CboSof.Text)
                   ' Column 1 of the family list holds the relation, and column 4 holds the birth
                   ' date as day/abbreviated month/year.
                   Assert.Equal("PERSON", F.ChildBirth.Items(0).SubItems(1).Text) : Assert.Equal("17/May/1980", F.ChildBirth.Items(0).SubItems(4).Text)
                   ' A loaded customer can be deleted, while Edit stays disabled.
                   Assert.True(F.CmdDelete.Enabled) : Assert.False(F.CmdEdit.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub MasterOpensCustomerByIdAndEditKeepsItsFamily()
        Ui.Run(Sub()
                   AddCustomer(9121, "OPENER ID", "9811100021")
                   Dim F = Master()
                   ' Enter on the short name loads the customer and rewrites the box to the
                   ' numeric code, 9121.
                   F.TxtCustID.Text = "C9121" : SendKey(F.TxtCustID, Keys.Enter)
                   Assert.Equal("OPENER ID", F.TxtName.Text) : Assert.Equal("9121", F.TxtCustID.Text) : Assert.Equal("S/o", F.CboSof.Text)
                   Assert.Equal(1, F.ChildBirth.Items.Count)
                   ' The test enables Save itself before clicking, so the edit path runs with only
                   ' the phone changed.
                   F.TxtPhone.Text = "0442345678" : F.CmdSave.Enabled = True : F.CmdSave.PerformClick()
                   Assert.Contains("Edit Sucess", Messages)
                   Assert.Equal("0442345678", Scalar("MAIN", "select Phone from Customer where CusCode=9121"))
                   ' The edit keeps the CreatedTime written by AddCustomer and sets Edi to Y.
                   Assert.Equal(#1/2/2020 10:30:00 AM#, CDate(Scalar("MAIN", "select CreatedTime from Customer where CusCode=9121")))
                   Assert.Equal("Y", Scalar("MAIN", "select Edi from Customer where CusCode=9121"))
                   ' The live family row still holds the birth date AddCustomer wrote, so saving
                   ' an edit keeps the family rows.
                   Assert.Equal(#5/17/1980#, CDate(Scalar("MAIN", "select DateOfBirth from CustomerDetails where isnull(de,'')<>'Y' and CusCode=9121")))
               End Sub)
    End Sub

    <Fact>
    Public Sub MasterDuplicateNameAsksOrRefuses()
        Ui.Run(Sub()
                   AddCustomer(9131, "TWIN NAME", "9811100031")
                   Dim F = Master()
                   ' Answers queues the reply for the next question box. Here it answers No to the
                   ' duplicate-name prompt, so the name is not accepted.
                   F.TxtName.Text = "TWIN NAME" : Answers.Enqueue(DialogResult.No) : SendKey(F.TxtName, Keys.Enter)
                   Assert.Contains("Party_Name Already Exists Are You Accept", Messages)
                   Try
                       ' With the shared flag off, a duplicate name is refused outright instead of
                       ' prompting. Messages is cleared first so the exact single message can be
                       ' asserted.
                       DublicateCusNameAllow = False : Messages.Clear()
                       SendKey(F.TxtName, Keys.Enter) : Assert.Equal({"Party_Name Already Exists"}, Messages)
                       ' A name that does not exist produces no message at all.
                       Messages.Clear() : F.TxtName.Text = "SINGLE NAME" : SendKey(F.TxtName, Keys.Enter) : Assert.Empty(Messages)
                   Finally
                       ' DublicateCusNameAllow is shared by later tests, so it is restored in
                       ' Finally even when an assertion fails.
                       DublicateCusNameAllow = True
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub MasterDeletesCustomerSoftly()
        Ui.Run(Sub()
                   AddCustomer(9141, "LEAVER", "9811100041")
                   Dim F = Master()
                   F.TxtName.Text = "LEAVER" : PickFromList(F.cusflx, 9141)
                   ' Delete is soft: the row stays, as the count of 1 shows, with De set to Y, and
                   ' the Delete button is disabled afterwards.
                   F.CmdDelete.PerformClick()
                   Assert.Contains("Delete Sucess", Messages) : Assert.False(F.CmdDelete.Enabled)
                   Assert.Equal("Y", Scalar("MAIN", "select de from Customer where CusCode=9141"))
                   Assert.Equal(1, Scalar("MAIN", "select count(*) from Customer where CusCode=9141"))
               End Sub)
    End Sub

    <Fact>
    Public Sub MasterPickListsAndAreaCityMasters()
        Ui.Run(Sub()
                   Dim F = Master()
                   ' F3 on the area box opens the shared frmarea as the area master. F3 on the
                   ' city box below reuses the same form, retitled CITY MASTER.
                   SendKey(F.CboArea, Keys.F3)
                   Assert.Equal("AREA MASTER", Forms.frmarea.Text)
                   Forms.frmarea.TxtName.Text = "KK NAGAR" : Forms.frmarea.CmdSave.PerformClick()
                   SendKey(F.CboCity, Keys.F3)
                   Assert.Equal("CITY MASTER", Forms.frmarea.Text)
                   Forms.frmarea.TxtName.Text = "MADURAI" : Forms.frmarea.CmdSave.PerformClick() : Forms.frmarea.Close()
                   ' Each save in frmarea adds one Params row carrying the area or the city.
                   Assert.Equal(1, Scalar("MAIN", "select count(*) from Params where Area='KK NAGAR'")) : Assert.Equal(1, Scalar("MAIN", "select count(*) from Params where City='MADURAI'"))
                   ' F1 reloads a drop-down from the database, so the entries just saved appear in
                   ' it.
                   SendKey(F.CboArea, Keys.F1) : Assert.Contains("KK NAGAR", F.CboArea.Items.Cast(Of String))
                   SendKey(F.CboCity, Keys.F1) : Assert.Contains("MADURAI", F.CboCity.Items.Cast(Of String))
                   ' An area that is not in Params is refused with a message rather than accepted.
                   F.CboArea.Text = "NO SUCH AREA" : SendKey(F.CboArea, Keys.Enter) : Assert.Contains("Please Create Area in Area Master", Messages)
                   ' Pincode and district are filled in directly, so the Enters below can show
                   ' that choosing an area copies its pincode and choosing a city copies its
                   ' district.
                   Exec("MAIN", "update Params set Pincode='625020', District='MADURAI DT' where Area='KK NAGAR' or City='MADURAI'")
                   F.CboArea.Text = "KK NAGAR" : SendKey(F.CboArea, Keys.Enter) : Assert.Equal("625020", F.TxtPincode.Text)
                   F.CboCity.Text = "MADURAI" : SendKey(F.CboCity, Keys.Enter) : Assert.Equal("MADURAI DT", F.CboDistrict.Text)
                   ' THENI and BODI are written here only through this customer row, and MADURAI
                   ' DT only through Params. The district assertions therefore show that the
                   ' district list draws on both tables.
                   AddCustomer(9151, "AGENT SELVAM", "9811100051") : Exec("MAIN", "update Customer set Category='AGENT', District='THENI', Taluca='BODI' where CusCode=9151")
                   Exec("MAIN", "insert into AreaMaster(AreaCode,AreaName,Active) values(7,'WEST ZONE','Y')")
                   ' Agent items are "Name`Code". The Category='AGENT' customer is expected under
                   ' its own name, with 9151 after the backtick.
                   SendKey(F.cboAgent, Keys.F1) : Assert.Contains(F.cboAgent.Items.Cast(Of String), Function(I) I.StartsWith("AGENT SELVAM") And CodeOf(I) = 9151)
                   ' The AreaMaster row inserted above appears with its AreaCode, 7, after the
                   ' backtick.
                   SendKey(F.CboAreaMaster, Keys.F1) : Assert.Contains(F.CboAreaMaster.Items.Cast(Of String), Function(I) I.EndsWith("`7"))
                   SendKey(F.CboDistrict, Keys.F1) : Assert.Contains("THENI", F.CboDistrict.Items.Cast(Of String)) : Assert.Contains("MADURAI DT", F.CboDistrict.Items.Cast(Of String))
                   SendKey(F.CboTaluca, Keys.F1) : Assert.Contains("BODI", F.CboTaluca.Items.Cast(Of String))
                   SendKey(F.CboStaff, Keys.F1) : Assert.Contains("ADMIN", F.CboStaff.Items.Cast(Of String))
                   SendKey(F.CboState, Keys.F1) : Assert.Contains("TAMIL NADU", F.CboState.Items.Cast(Of String))
               End Sub)
    End Sub

    <Fact>
    Public Sub MasterSavingsProposalOnAddAndEdit()
        Ui.Run(Sub()
                   ' The scheme is created active with NewSavAllow='Y', so it can appear in the
                   ' scheme list of the proposal frame.
                   Exec("MAIN", "insert into Scheme(SchemeCode,SchemeName,Active,NewSavAllow) values(5,'GOLD PLAN','Y','Y')")
                   AddCustomer(9161, "SAVER OLD", "9811100061")
                   ' The same master form is opened through MnuSavingsProposed, which makes the
                   ' savings-proposal frame appear after the name entry.
                   Dim F = Master("MnuSavingsProposed")
                   F.TxtCellNo.Text = "9811100062" : F.TxtName.Text = "SAVER NEW"
                   SendKey(F.chkSms, Keys.Enter) : Assert.True(F.FrameSavProposed.Visible)
                   ' The scheme item is chosen by the code after its backtick, not by its display
                   ' name.
                   SendKey(F.CboScheme, Keys.F1) : F.CboScheme.Text = F.CboScheme.Items.Cast(Of String).First(Function(I) I.EndsWith("`5"))
                   SendKey(F.CboScheme, Keys.Enter) : F.TxtAmount.Text = "5000" : F.DtpDueDate.Value = Today.AddDays(30) : F.TxtRemarks.Text = "MONTHLY"
                   F.CmdSave.Enabled = True : F.CmdSave.PerformClick()
                   Dim Code = Val(Scalar("MAIN", "select cuscode from Customer where cusname='SAVER NEW'"))
                   ' After an add from the proposal menu, ReturnText holds the new customer code
                   ' as text.
                   Assert.Equal(CStr(Code), ReturnText)
                   ' The proposal is written to SavProPosed in the TRAN database, keyed by scheme
                   ' and customer.
                   Assert.Equal(5000, CDbl(Scalar("TRAN", "select Amount from SavProPosed where SchemeCode=5 and CusCode=" & Code)))
                   F.TxtName.Text = "SAVER OLD" : PickFromList(F.cusflx, 9161)
                   ' For an existing customer, only the proposal is saved. The message is Proposed
                   ' Sucess, and ReturnSet is empty afterwards.
                   F.TxtAmount.Text = "700" : F.DtpDueDate.Value = Today.AddDays(10) : F.CmdSave.Enabled = True : F.CmdSave.PerformClick()
                   Assert.Contains("Proposed Sucess", Messages) : Assert.Equal("", ReturnSet)
                   Assert.Equal(700, CDbl(Scalar("TRAN", "select Amount from SavProPosed where CusCode=9161")))
               End Sub)
    End Sub

    <Fact>
    Public Sub MasterHandsNewCodeBackToCaller()
        Ui.Run(Sub()
                   Dim F = Master()
                   Try
                       ' ReturnSet names the calling screen. With CUSTCARDMASTER, the save hands
                       ' the new code back through ReturnText. It is shared, so Finally clears it.
                       ReturnSet = "CUSTCARDMASTER"
                       F.TxtCellNo.Text = "9811100071" : F.TxtName.Text = "CALLED CUSTOMER" : F.CmdSave.Enabled = True : F.CmdSave.PerformClick()
                       Assert.Equal(CStr(Val(Scalar("MAIN", "select cuscode from Customer where cusname='CALLED CUSTOMER'"))), ReturnText)
                   Finally
                       ReturnSet = ""
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub MasterRefusesMissingNameBadStateCancelPastDueAndNoRight()
        Ui.Run(Sub()
                   AddCustomer(9181, "GUARDED", "9811100081")
                   ' Before is the Customer row count, and every refusal below must leave it
                   ' unchanged.
                   Dim F = Master(), Before = Scalar("MAIN", "select count(*) from Customer")
                   ' A save with no name is refused first.
                   F.CmdSave.Enabled = True : F.CmdSave.PerformClick() : Assert.Contains("Please Fill Name", Messages)
                   ' A state that is not in the known list is refused, even with a name filled in.
                   F.TxtName.Text = "NOT SAVED" : F.CboState.Text = "NOWHERE" : F.CmdSave.PerformClick() : Assert.Contains("Invalid State", Messages)
                   ' A valid state reaches the confirmation question, and answering No cancels the
                   ' save.
                   F.CboState.Text = "TAMIL NADU" : Answers.Enqueue(DialogResult.No) : F.CmdSave.PerformClick()
                   Assert.Equal(Before, Scalar("MAIN", "select count(*) from Customer"))
                   Try
                       ' Under SAVINGSPROPOSED, a due date before today is refused. The expected
                       ' text keeps its trailing space because Contains on Messages compares whole
                       ' strings.
                       ReturnSet = "SAVINGSPROPOSED" : F.DtpDueDate.Value = Today.AddDays(-1) : F.CmdSave.PerformClick()
                       Assert.Contains("Not Accept Previous Date ", Messages)
                   Finally
                       ReturnSet = ""
                   End Try
                   Assert.Equal(Before, Scalar("MAIN", "select count(*) from Customer"))
                   F.TxtName.Text = "GUARDED" : PickFromList(F.cusflx, 9181)
                   Try
                       ' With SK6 set to N for operator 1, the edit save is refused with Access
                       ' Not Allow. Finally restores Y so later edits in other tests are not
                       ' blocked.
                       Exec("MAIN", "update Operator set SK6='N' where Oper_Code=1")
                       F.TxtPhone.Text = "111" : F.CmdSave.PerformClick() : Assert.Contains("Access Not Allow", Messages)
                   Finally
                       Exec("MAIN", "update Operator set SK6='Y' where Oper_Code=1")
                   End Try
                   ' Phone is still NULL, as AddCustomer never sets it, so the refused edit wrote
                   ' nothing.
                   Assert.Equal(DBNull.Value, Scalar("MAIN", "select Phone from Customer where CusCode=9181"))
               End Sub)
    End Sub

    ' The birth and wedding dates form from the menu, started afresh (Add).
    Private Shared Function Dob() As frmCustomerDob
        OpenFromMenu("MnuCustomerDob")
        Dim F = Forms.frmCustomerDob
        ' Like the master helper, the timer is stopped and Add starts a new entry.
        F.SkTimer.Enabled = False : F.CmdAdd.PerformClick()
        Return F
    End Function

    <Fact>
    Public Sub DobAddsCustomerWithBirthAndWeddingDates()
        Ui.Run(Sub()
                   Dim F = Dob()
                   ' After Add, the wholesale-rate combo is expected to hold six items.
                   Assert.Equal(6, F.cbowholesalerate.Items.Count)
                   ' Each field is confirmed with Enter so that the form's per-field checks run in
                   ' keyboard order.
                   F.TxtCellNo.Text = "9833300001" : SendKey(F.TxtCellNo, Keys.Enter) : F.CboSalutation.Text = "Mrs" : F.TxtName.Text = "DEEPA" : SendKey(F.TxtName, Keys.Enter)
                   F.TxtSo.Text = "D'SOUZA" : SendKey(F.CboArea, Keys.Enter)
                   ' Dates are typed as day-month-year text. Enter on the wedding date adds the
                   ' PERSON row, captioned with the salutation as MRS.DEEPA.
                   F.DtpChildDob.Text = "12-08-1990" : SendKey(F.DtpChildDob, Keys.Enter) : F.DtpWeddingDate.Text = "01-02-2015" : SendKey(F.DtpWeddingDate, Keys.Enter)
                   Assert.Equal("MRS.DEEPA", F.ChildBirth.Items(0).SubItems(1).Text) : Assert.True(F.CmdSave.Enabled)
                   ' 31-02-2010 is not a real date, yet Enter on the wedding box still adds the
                   ' SON row. The joined text KIRAN||SON shows that SubItems(2) is blank.
                   F.cbomember.Text = "SON" : F.TxtChildName.Text = "KIRAN" : F.DtpChildDob.Text = "31-02-2010" : SendKey(F.DtpWeddingDate, Keys.Enter)
                   Assert.Equal("KIRAN||SON", F.ChildBirth.Items(1).SubItems(1).Text & "|" & F.ChildBirth.Items(1).SubItems(2).Text & "|" & F.ChildBirth.Items(1).SubItems(3).Text)
                   F.CmdSave.PerformClick()
                   Dim Code = Val(Scalar("MAIN", "select cuscode from Customer where cusname='DEEPA'"))
                   ' The apostrophe in D'SOUZA is stored as typed in sof.
                   Assert.Contains("Saved Customer code " & Code, Messages) : Assert.Equal("D'SOUZA", Scalar("MAIN", "select sof from Customer where cuscode=" & Code))
                   ' The PERSON row keeps the typed birth date and is stamped with Branch=1.
                   Assert.Equal(#8/12/1990#, CDate(Scalar("MAIN", "select DateOfBirth from CustomerDetails where Person='PERSON' and Branch=1 and cuscode=" & Code)))
                   Assert.Equal(#2/1/2015#, CDate(Scalar("MAIN", "select WeddingDate from CustomerDetails where Person='PERSON' and cuscode=" & Code)))
                   ' The child row is stored under its relation, SON, with the typed name.
                   Assert.Equal("KIRAN", Scalar("MAIN", "select PersonName from CustomerDetails where Person='SON' and cuscode=" & Code))
               End Sub)
    End Sub

    <Fact>
    Public Sub DobSearchesAndOpensCustomerWithDates()
        Ui.Run(Sub()
                   AddCustomer(9201, "DOBFIND ONE", "9833300011")
                   Dim F = Dob()
                   ' Typing part of the name fills cusflx with matching live customers.
                   F.TxtName.Text = "DOBFIND" : Assert.Equal({"DOBFIND ONE"}, F.cusflx.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(1).Text))
                   ' Typing the full cell leaves no row selected. Enter on the list in that state
                   ' is sent before the real pick, which must still load the customer.
                   F.TxtCellNo.Text = "9833300011" : Assert.Equal(0, F.cusflx.SelectedItems.Count) : SendKey(F.cusflx, Keys.Enter)
                   PickFromList(F.cusflx, 9201)
                   ' This form shows dates as day-month-year text with dashes, unlike the master's
                   ' list column.
                   Assert.Equal("DOBFIND ONE", F.TxtName.Text) : Assert.Equal("17-05-1980", F.DtpChildDob.Text) : Assert.Equal("03-02-2005", F.DtpWeddingDate.Text)
                   ' As on the master form, a loaded customer can be deleted.
                   Assert.True(F.CmdDelete.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub DobOpensByIdAndEditsDates()
        Ui.Run(Sub()
                   AddCustomer(9211, "DOBEDIT", "9833300021")
                   ' A second live family row is added so the edit can be shown to keep both rows.
                   Exec("MAIN", "insert into CustomerDetails(CusCode,Person,PersonName,DateOfBirth,De) values(9211,'SON','KIRAN','2010-09-09','N')")
                   Dim F = Dob()
                   F.TxtCustID.Text = "C9211" : SendKey(F.TxtCustID, Keys.Enter)
                   ' Opening by short name rewrites the box to the numeric code.
                   Assert.Equal("DOBEDIT", F.TxtName.Text) : Assert.Equal("9211", F.TxtCustID.Text)
                   ' Enter on the area fills ChildBirth from the stored family, and the SON row
                   ' comes first.
                   SendKey(F.CboArea, Keys.Enter) : Assert.Equal("KIRAN", F.ChildBirth.Items(0).SubItems(1).Text)
                   F.DtpChildDob.Text = "17-05-1980" : F.DtpWeddingDate.Text = "04-03-2006" : SendKey(F.DtpWeddingDate, Keys.Enter)
                   ' The apostrophe in O'NEIL ROAD is saved as typed, and the name stays
                   ' unchanged.
                   F.TxtAddress1.Text = "O'NEIL ROAD" : F.CmdSave.PerformClick() : Assert.Contains("Edit Sucess", Messages)
                   Assert.Equal("O'NEIL ROAD|DOBEDIT", Scalar("MAIN", "select add1+'|'+cusname from Customer where CusCode=9211"))
                   Assert.Equal(#3/4/2006#, CDate(Scalar("MAIN", "select WeddingDate from CustomerDetails where isnull(de,'')<>'Y' and Person='PERSON' and CusCode=9211")))
                   ' Two live family rows remain after the edit: the changed PERSON row and the
                   ' untouched SON row.
                   Assert.Equal(2, Scalar("MAIN", "select count(*) from CustomerDetails where isnull(de,'')<>'Y' and CusCode=9211"))
               End Sub)
    End Sub

    <Fact>
    Public Sub DobDuplicateNameAndDelete()
        Ui.Run(Sub()
                   AddCustomer(9221, "DOBTWIN", "9833300031")
                   Dim F = Dob()
                   ' No to the duplicate prompt refuses the name, but the list still shows the
                   ' existing customer.
                   F.TxtName.Text = "DOBTWIN" : Answers.Enqueue(DialogResult.No) : SendKey(F.TxtName, Keys.Enter)
                   Assert.Contains("Party_Name Already Exists Are You Accept", Messages)
                   ' The listed twin is picked and deleted; as on the master, the delete only sets
                   ' de to Y.
                   PickFromList(F.cusflx, 9221) : F.CmdDelete.PerformClick()
                   Assert.Contains("Delete Sucess", Messages) : Assert.Equal("Y", Scalar("MAIN", "select de from Customer where CusCode=9221"))
               End Sub)
    End Sub

    <Fact>
    Public Sub DobRefusesBadCellDateAndUnknownAreaWithoutWriting()
        Ui.Run(Sub()
                   ' Counter is the value in the Code table, and none of the refusals below may
                   ' advance it.
                   Dim F = Dob(), Counter = Scalar("MAIN", "select CusCode from Code")
                   ' A five-digit cell number is refused.
                   F.TxtCellNo.Text = "98333" : SendKey(F.TxtCellNo, Keys.Enter) : Assert.Contains("Invalid CellNo", Messages)
                   ' A day that does not exist in its month is refused when entered in the
                   ' birth-date box.
                   F.DtpChildDob.Text = "31-02-1990" : SendKey(F.DtpChildDob, Keys.Enter) : Assert.Contains("Invalid Date", Messages)
                   ' With both dates blank, Enter on the wedding date asks for further details
                   ' instead of adding a row.
                   F.DtpChildDob.Text = "" : F.DtpWeddingDate.Text = "" : SendKey(F.DtpWeddingDate, Keys.Enter) : Assert.Contains("Please fill Further Details", Messages)
                   ' Delete on the family list is sent after adding a row that is not selected,
                   ' and the list must still hold exactly one row.
                   F.ChildBirth.Items.Add("1").SubItems.Add("X") : SendKey(F.ChildBirth, Keys.Delete) : Assert.Equal(1, F.ChildBirth.Items.Count)
                   ' An area that is not in Params, with an apostrophe in it, must be refused
                   ' before any code is allocated or any row is written.
                   F.TxtName.Text = "NOAREA" : F.CboArea.Text = "NO'WHERE" : F.CmdSave.Enabled = True : F.CmdSave.PerformClick()
                   Assert.Equal(Counter, Scalar("MAIN", "select CusCode from Code")) : Assert.Equal(0, Scalar("MAIN", "select count(*) from Customer where CusName='NOAREA'"))
                   Assert.Contains("Please Create Area in Area Master", Messages) : F.CboArea.Text = ""
               End Sub)
    End Sub

    <Fact>
    Public Sub DobListsPrintsAndExportsCelebrations()
        Ui.Run(Sub()
                   ' Each string is the tail of a CustomerDetails values list: code, name, birth
                   ' date and wedding date. Val reads the leading code, such as 9231, because it
                   ' stops at the first comma.
                   For Each Row In {"9231,'CELEB ALPHA','1985-10-15',NULL", "9232,'CELEB EARLY','1990-10-05',NULL", "9233,'CELEB GAMMA','1970-11-18',NULL", "9234,'CELEB LATE','1975-11-25',NULL", "9235,'CELEB DELTA',NULL,'2001-11-01'"}
                       ' The customer's own name is CELEB plus the code, so the names shown in the
                       ' report come from the family rows.
                       AddCustomer(Val(Row), "CELEB" & Val(Row), "98444" & Val(Row))
                       Exec("MAIN", "insert into CustomerDetails(CusCode,PersonName,DateOfBirth,WeddingDate,Person,De) values(" & Row & ",'SPOUSE','N')")
                   Next
                   ' A soft-deleted family row whose birthday falls inside the window must not be
                   ' listed.
                   Exec("MAIN", "insert into CustomerDetails(CusCode,PersonName,DateOfBirth,Person,De) values(9231,'CELEB GONE','1980-10-20','SON','Y')")
                   ' Two rows either side of the year end are used by the window below that
                   ' crosses into the next year.
                   Exec("MAIN", "insert into CustomerDetails(CusCode,PersonName,DateOfBirth,Person,De) values(9232,'CELEB XMAS','1991-12-25','SON','N'),(9233,'CELEB JAN','1992-01-05','SON','N')")
                   Dim F = Dob()
                   ' The births fall in earlier years yet are listed, so the window matches day
                   ' and month only. EARLY and LATE sit just outside it and are left out.
                   F.DtpFrDate.Value = #10/10/2026# : F.DtpToDate.Value = #11/20/2026# : F.CmdShow.PerformClick()
                   ' Col reads one grid column from top to bottom, and & "" turns empty cells into
                   ' empty strings.
                   Dim Col = Function(C As Integer) Enumerable.Range(0, F.Msf.Rows.Count).Select(Function(R) F.Msf(R, C) & "").ToList
                   ' Row 0 is the header. The birth and wedding sections each start with a caption
                   ' row, and their serial numbers restart at 1.
                   Assert.Equal({"Sno", "BIRTH DATE", "1", "2", "WEDDING DATE", "1"}, Col(0))
                   Assert.Equal({"Name", "BIRTH DATE", "CELEB GAMMA", "CELEB ALPHA", "WEDDING DATE", "CELEB DELTA"}, Col(1))
                   ' Column 5 of the first birth row shows the full birth date, including its
                   ' original year.
                   Assert.Equal("18/Nov/1970", F.Msf(2, 5))
                   F.DtpFrDate.Value = #12/20/2026# : F.DtpToDate.Value = #1/10/2027# : F.CmdShow.PerformClick()
                   ' Both year-end rows are listed, so a window crossing into the next year is
                   ' handled.
                   Assert.Contains("CELEB XMAS", Col(1)) : Assert.Contains("CELEB JAN", Col(1))
                   ' The first window is shown again, so the print and export below contain CELEB
                   ' ALPHA.
                   F.DtpFrDate.Value = #10/10/2026# : F.DtpToDate.Value = #11/20/2026# : F.CmdShow.PerformClick()
                   ' Since is taken one second early so that a print job stamped in the same
                   ' second is still counted.
                   Dim Since = Now.AddSeconds(-1)
                   ' Inputs is cleared before Ctrl+P, and Printed is then given the start time, a
                   ' document title and text expected in the printout.
                   Inputs.Clear() : SendKey(F.Msf, Keys.Control Or Keys.P)
                   Printed(Since, "Untitled", "CELEB ALPHA")
                   Dim Xls = IO.Path.Combine(IO.Path.GetTempPath, "celebration-test.xls")
                   ' The old file is deleted first so the read below sees only this export. F4
                   ' takes the target path from the Inputs queue.
                   IO.File.Delete(Xls) : Inputs.Enqueue(Xls) : SendKey(F.Msf, Keys.F4)
                   Assert.Contains("CELEB ALPHA", IO.File.ReadAllText(Xls))
                   ' The export opens the file in a window titled after it, which the test closes.
                   Dim Excel = Application.OpenForms.Cast(Of Form).First(Function(W) W.Text = "celebration-test.xls - Excel")
                   Excel.Close()
               End Sub)
    End Sub

    ' The cards form from the menu with a new issue started.
    Private Shared Function Card() As FrmCustomerCard
        OpenFromMenu("MnuCustomerCard")
        Dim F = Forms.FrmCustomerCard
        ' The card form follows the same pattern: the timer is stopped and Add starts a new issue.
        F.SkTimer.Enabled = False : F.CmdAdd.PerformClick()
        Return F
    End Function

    Private Shared Sub Pick(ByVal Cbo As ComboBox, ByVal Code As Integer)
        ' The combo text is set to the item whose code after the backtick equals Code, and First
        ' throws when none has it. The Enter that follows runs the form's own check of the chosen
        ' party.
        Cbo.Text = Cbo.Items.Cast(Of String).First(Function(I) CodeOf(I) = Code)
        SendKey(Cbo, Keys.Enter)
    End Sub

    <Fact>
    Public Sub CardIssuesCardWithReferralBatchAndShowsReferrers()
        Ui.Run(Sub()
                   For Each Code In {9301, 9302, 9303, 9304}
                       AddCustomer(Code, "CARDHOLDER " & Code, "98555" & Code)
                   Next
                   ' Points data: 9301 received 100; 9302 received 50 and issued 50; 9303's row is
                   ' marked A; 9304 received 10. Only 9301 is asserted to be listed, with 9302 and
                   ' 9303 asserted absent.
                   Exec("TRAN", "insert into CustomerPoints(CusCode,CustAgent,RecIss,Amount) values(9301,'C','R',100),(9302,'C','R',50),(9302,'C','I',50),(9303,'A','R',80),(9304,'C','R',10)")
                   ' Listed holds the numeric codes read from the party items.
                   Dim F = Card(), Listed = F.CmbParty.Items.Cast(Of String).Select(AddressOf CodeOf).ToList
                   Assert.Contains(9301.0, Listed) : Assert.DoesNotContain(9302.0, Listed) : Assert.DoesNotContain(9303.0, Listed)
                   Pick(F.CmbParty, 9301)
                   ' Choosing a party shows its name in LstName's first column header and unlocks
                   ' the card-number box.
                   Assert.Equal("CARDHOLDER 9301", F.LstName.Columns(0).Text) : Assert.True(F.TxtCardNo.Enabled)
                   ' First is true only when no cards exist yet, which is the only case where the
                   ' exact first card number is asserted.
                   Dim First = CStr(Scalar("MAIN", "select count(*) from CustCard")) = "0"
                   ' Quantity 2 with Enter saves the party's own card plus two unassigned cards
                   ' whose IntCardNo is that card, as the count below confirms.
                   F.TxtIssueQty.Text = "2" : SendKey(F.TxtIssueQty, Keys.Enter)
                   Assert.Contains("Saved ", Messages)
                   Dim Own = CStr(Scalar("MAIN", "select CardNo from CustCard where CusCode=9301"))
                   Assert.StartsWith("1001", Own) : If First Then Assert.Equal("1001000000001", Own)
                   ' Batch is the highest card number linked to the party's own card.
                   Dim Batch = CStr(Scalar("MAIN", "select max(CardNo) from CustCard where IntCardNo='" & Own & "'"))
                   Assert.Equal(2, Scalar("MAIN", "select count(*) from CustCard where isnull(CusCode,0)=0 and IntCardNo='" & Own & "'"))
                   ' Typing a card already issued to another party is refused, and the message
                   ' names the holder.
                   Pick(F.CmbParty, 9304) : F.TxtCardNo.Text = Own : SendKey(F.TxtCardNo, Keys.Enter)
                   Assert.Contains(Messages, Function(M) M.StartsWith("This CardNo Already Issued To CARDHOLDER 9301 On "))
                   ' Typing an unassigned batch card fills the first-level fields with the card it
                   ' points to and that card's holder.
                   F.TxtCardNo.Text = Batch : SendKey(F.TxtCardNo, Keys.Enter)
                   Assert.Equal(Own, F.Txt1stLevel.Text) : Assert.Equal("CARDHOLDER 9301", F.Txt1stName.Text)
                   ' Enter on the quantity then assigns the batch card to 9304.
                   SendKey(F.TxtIssueQty, Keys.Enter)
                   Assert.Equal(9304, Scalar("MAIN", "select CusCode from CustCard where CardNo='" & Batch & "'"))
                   Pick(F.CmbParty, 9304)
                   ' Picking 9304 again shows its card locked, together with its first-level
                   ' referrer.
                   Assert.Equal(Batch, F.TxtCardNo.Text) : Assert.False(F.TxtCardNo.Enabled) : Assert.Equal("CARDHOLDER 9301", F.Txt1stName.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub CardBranchChoiceAndRefusedEntries()
        Ui.Run(Sub()
                   ' Branch 2 is replaced in one batch, so exactly one row with that code exists
                   ' as a second active branch.
                   Exec("MAIN", "delete from Branch where BranchCode=2 insert into Branch(BranchCode,Branch,Active) values(2,'AAA SECOND','Y')")
                   Try
                       Dim F = Card(), Cards = Scalar("MAIN", "select count(*) from CustCard")
                       ' The trimmed text before the backtick is the branch name. At open only
                       ' MAIN BRANCH is listed, and F1 reloads the list to include the new branch.
                       Assert.Equal({"MAIN BRANCH"}, F.CboBranch.Items.Cast(Of String).Select(Function(I) Trim(Split(I, "`")(0))))
                       SendKey(F.CboBranch, Keys.F1)
                       Assert.Equal({"MAIN BRANCH", "AAA SECOND"}, F.CboBranch.Items.Cast(Of String).Select(Function(I) Trim(Split(I, "`")(0))))
                       ' A party name that is not in the list is refused.
                       F.CmbParty.Text = "NOBODY" : SendKey(F.CmbParty, Keys.Enter) : Assert.Contains("Party Name Invalid", Messages)
                       ' Answering No to the issue confirmation writes no card.
                       F.TxtIssueQty.Text = "1" : Answers.Enqueue(DialogResult.No) : SendKey(F.TxtIssueQty, Keys.Enter)
                       Assert.Equal(Cards, Scalar("MAIN", "select count(*) from CustCard"))
                   Finally
                       Exec("MAIN", "delete from Branch where BranchCode=2") ' the other forms list the branches
                   End Try
               End Sub)
    End Sub

    ' The remarks form from the menu, cleared for a new entry.
    Private Shared Function Remarks() As FrmCustomerSuggestionT
        OpenFromMenu("MnuCustomerSuggestionT")
        Dim F = Forms.FrmCustomerSuggestionT
        ' This form is reset with Clear instead of Add.
        F.SkTimer.Enabled = False : F.CmdClear.PerformClick()
        Return F
    End Function

    <Fact>
    Public Sub RemarksSavedForCustomerOrWalkInAndListed()
        Ui.Run(Sub()
                   ' LastEntryDate is set inside the bill-date range used below, where the test
                   ' expects 9401 to be offered.
                   AddCustomer(9401, "REMARKER", "9866600001") : Exec("MAIN", "update Customer set LastEntryDate='2026-06-10' where CusCode=9401")
                   Dim F = Remarks()
                   ' The transaction date defaults to today, and Enter on the branch accepts the
                   ' default branch.
                   Assert.Equal(Today, F.DtpTranDate.Value.Date) : SendKey(F.CboBranch, Keys.Enter)
                   ' With ChkBillDate ticked, Enter on the end of the range reloads CmbParty for
                   ' that range, which must include 9401.
                   F.ChkBillDate.Checked = True : F.DtpFrBillDate.Value = #6/9/2026# : F.DtpToBillDate.Value = #6/11/2026# : SendKey(F.DtpToBillDate, Keys.Enter)
                   Assert.Contains(F.CmbParty.Items.Cast(Of String), Function(I) CodeOf(I) = 9401)
                   ' Picking the party fills its cell number and shows its name in LstName's
                   ' column header.
                   Pick(F.CmbParty, 9401) : Assert.Equal("9866600001", F.TxtCell.Text) : Assert.Equal("REMARKER", F.LstName.Columns(0).Text)
                   ' Enter on the remarks saves the entry with the bill number and bill date
                   ' typed.
                   F.DtpTranDate.Value = #6/12/2026# : F.TxtBillNo.Text = "B77" : F.DtpBillDate.Value = #6/10/2026# : F.TxtRemarks.Text = "WANTS LIGHTER CHAIN" : SendKey(F.TxtRemarks, Keys.Enter)
                   Dim Code = Scalar("TRAN", "select EntryCode from CustomerSuggestion where Remarks='WANTS LIGHTER CHAIN'")
                   ' The message reports the allocated EntryCode, and the party box is cleared for
                   ' the next entry.
                   Assert.Contains("EntryCode = " & Code, Messages) : Assert.Equal("", F.CmbParty.Text)
                   Assert.Equal(9401, Scalar("TRAN", "select CusCode from CustomerSuggestion where EntryCode=" & Code))
                   Assert.Equal(#6/10/2026#, CDate(Scalar("TRAN", "select BillDate from CustomerSuggestion where EntryCode=" & Code)))
                   ' A name that is not in the list is saved as a walk-in with CusCode 0. A blank
                   ' bill number leaves BillDate null.
                   F.CmbParty.Text = "WALK IN GUEST" : F.TxtBillNo.Text = "" : F.DtpTranDate.Value = #6/12/2026# : F.TxtRemarks.Text = "ASKED FOR SILVER" : SendKey(F.TxtRemarks, Keys.Enter)
                   Assert.Equal(0, Scalar("TRAN", "select CusCode from CustomerSuggestion where CusName='WALK IN GUEST' and BillDate is null"))
                   F.DtpFrDate.Value = #6/12/2026# : F.DtpToDate.Value = #6/12/2026# : SendKey(F.DtpToDate, Keys.Enter)
                   ' Row 0 is the header, followed by one row per entry. Cells are read here by
                   ' column name.
                   Assert.Equal(3, F.Msf.Rows.Count) : Assert.Equal("REMARKER", F.Msf(1, "CusName")) : Assert.Equal("WALK IN GUEST", F.Msf(2, "CusName"))
                   ' Column 0 is hidden, and column 5 is set to a width of 275.
                   Assert.False(F.Msf.Cols(0).Visible) : Assert.Equal(275, F.Msf.Cols(5).Width)
               End Sub)
    End Sub

    <Fact>
    Public Sub RemarksCancelPrintAndExport()
        Ui.Run(Sub()
                   ' Two entries are inserted directly with fixed codes on the same day, so the
                   ' test can cancel one and check it by its code.
                   Exec("TRAN", "insert into CustomerSuggestion(EntryCode,Branch,CusCode,CusName,Cell,EntryDate,Remarks,Active,De) values(901,1,0,'CANCEL ME','','2026-07-01','TOO COSTLY','Y','N'),(902,1,0,'KEEP ME','','2026-07-01','NICE','Y','N')")
                   Dim F = Remarks()
                   F.DtpFrDate.Value = #7/1/2026# : F.DtpToDate.Value = #7/1/2026# : F.CmdView.PerformClick()
                   Assert.Equal(3, F.Msf.Rows.Count)
                   ' Delete asks for a reason through Inputs, and DUP is refused as a reason.
                   F.Msf.Row = 1 : Inputs.Enqueue("DUP") : SendKey(F.Msf, Keys.Delete) : Assert.Contains("Invalid Reason", Messages)
                   ' An accepted reason removes the row from the grid. The record stays, marked
                   ' De='Y' with the reason saved.
                   Inputs.Enqueue("ENTERED TWICE") : SendKey(F.Msf, Keys.Delete)
                   Assert.Equal(2, F.Msf.Rows.Count) : Assert.Equal("KEEP ME", F.Msf(1, "CusName"))
                   Assert.Equal("ENTERED TWICE", Scalar("TRAN", "select DelReason from CustomerSuggestion where De='Y' and EntryCode=901"))
                   Dim Since = Now.AddSeconds(-1)
                   ' Ctrl+P prints the refreshed grid, which must contain the kept entry.
                   Inputs.Clear() : SendKey(F.Msf, Keys.Control Or Keys.P) : Printed(Since, "Untitled", "KEEP ME")
                   Dim Xls = IO.Path.Combine(IO.Path.GetTempPath, "remarks-test.xls")
                   IO.File.Delete(Xls) : Inputs.Enqueue(Xls) : SendKey(F.Msf, Keys.F4)
                   ' The export reflects the refreshed grid, so the cancelled entry is absent from
                   ' the file.
                   Assert.Contains("KEEP ME", IO.File.ReadAllText(Xls)) : Assert.DoesNotContain("CANCEL ME", IO.File.ReadAllText(Xls))
                   Application.OpenForms.Cast(Of Form).First(Function(W) W.Text = "remarks-test.xls - Excel").Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub RemarksRefuseBadBranchShortCellAndBlankRemarks()
        Ui.Run(Sub()
                   ' Before is the entry count, which the refusals below must leave unchanged.
                   Dim F = Remarks(), Before = Scalar("TRAN", "select count(*) from CustomerSuggestion")
                   ' An empty branch is refused.
                   F.CboBranch.Text = "" : SendKey(F.CboBranch, Keys.Enter) : Assert.Contains("Branch Name Invalid", Messages)
                   ' F1 refills the branch box and selects branch code 1, read from after the
                   ' backtick the same way CodeOf does.
                   SendKey(F.CboBranch, Keys.F1) : Assert.Equal(1.0, Val(Mid(F.CboBranch.Text, InStr(F.CboBranch.Text, "`") + 1)))
                   ' A five-digit cell number is refused.
                   F.CmbParty.Text = "SOMEONE" : F.TxtCell.Text = "98666" : SendKey(F.TxtCell, Keys.Enter) : Assert.Contains("Invalid Cell No", Messages)
                   ' A remark made only of a space is refused.
                   F.TxtRemarks.Text = " " : SendKey(F.TxtRemarks, Keys.Enter) : Assert.Contains("Invalid Remarks", Messages)
                   ' Answering No to the save question leaves the table unchanged.
                   F.TxtRemarks.Text = "NOT WANTED" : Answers.Enqueue(DialogResult.No) : SendKey(F.TxtRemarks, Keys.Enter)
                   Assert.Equal(Before, Scalar("TRAN", "select count(*) from CustomerSuggestion"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ExitMinimisesEachForm()
        Ui.Run(Sub()
                   For Each F As Form In {Master(), Dob(), Card(), Remarks()}
                       ' CmdExit is found by name anywhere in each form's control tree, because
                       ' the four forms are handled only as Form.
                       F.Controls.Find("CmdExit", True).Cast(Of Button).First.PerformClick()
                       ' Exit minimises the form instead of closing it, so it stays visible.
                       Assert.Equal(FormWindowState.Minimized, F.WindowState) : Assert.True(F.Visible)
                   Next
               End Sub)
    End Sub
End Class

