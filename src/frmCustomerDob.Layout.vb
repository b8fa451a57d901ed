' frmCustomerDob's designer part, which the form lacked: a plain layout of the controls its code uses
' (entry fields left, dates and family members right, the celebration list below them).
Partial Class frmCustomerDob
    ''' <summary>
    ''' Holds SkTimer, which InitializeComponent creates inside this container, so disposing the
    ''' form also disposes the timer.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose and only after InitializeComponent
        ' has created it.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        fraCustomer = New GroupBox : GroupBox1 = New GroupBox : GBPersonal = New GroupBox : FrameSavProposed = New Panel : FrameMember = New Panel : Panel1 = New Panel : Panel2 = New Panel
        CmdAdd = New Button : CmdSave = New Button : CmdEdit = New Button : CmdDelete = New Button : CmdView = New Button : CmdExit = New Button : cmdMain = New Button : CmdShow = New Button
        TxtCellNo = New TextBox : TxtName = New TextBox : TxtSo = New TextBox : TxtCo = New TextBox : TxtDoorNo = New TextBox : TxtPanNo = New TextBox : TxtAddress1 = New TextBox
        TxtPincode = New TextBox : TxtPhone = New TextBox : TxtEmail = New TextBox : TxtAdharNo = New TextBox : TxtGSTNo = New TextBox : TxtChildName = New TextBox : TxtCustID = New TextBox
        TxtAmount = New TextBox : TxtRemarks = New TextBox : TxtMemberNo = New TextBox : TxtEmployeeNo = New TextBox : TxtDepositAmt = New TextBox : TxtNoOfDays = New TextBox
        CboSalutation = New ComboBox : TxtAddress2 = New ComboBox : TxtAddress3 = New ComboBox : CboArea = New ComboBox : CboCity = New ComboBox : CboTaluca = New ComboBox : CboDistrict = New ComboBox
        CboState = New ComboBox : CboCategory = New ComboBox : cbomember = New ComboBox : CboOccupation = New ComboBox : CboReligion = New ComboBox : cboAgent = New ComboBox : CboAreaMaster = New ComboBox
        cbowholesalerate = New ComboBox : CboBloodGroup = New ComboBox : CboScheme = New ComboBox : CboClass = New ComboBox : CboOrganisation = New ComboBox
        ChkDelete = New CheckBox : ChkShNameAsc = New CheckBox : chkSms = New CheckBox : chkBadDebts = New CheckBox : ChkCredit = New CheckBox
        DtpChildDob = New MaskedTextBox : DtpWeddingDate = New MaskedTextBox : DtpDueDate = New DateTimePicker : DtpJDate = New DateTimePicker : DtpFrDate = New DateTimePicker : DtpToDate = New DateTimePicker
        cusflx = New ListView : ChildBirth = New ListView : Msf = New C1.Win.C1FlexGrid.C1FlexGrid : SkTimer = New Timer(components)
        LblCellNo = New Label : LblName = New Label : Label15 = New Label : LblCo = New Label : LblDoorNo = New Label : Label6 = New Label : LblAddress = New Label : Label14 = New Label : Label22 = New Label
        LblArea = New Label : LblCity = New Label : Label9 = New Label : Label8 = New Label : Label34 = New Label : LblPincode = New Label : LblPhone = New Label : LblEmail = New Label : Label40 = New Label
        Label41 = New Label : LblCategory = New Label : LblChildBirthDate = New Label : LblWeddingDate = New Label : lblMember = New Label : LblChildName = New Label : LblOccupation = New Label
        LblReligion = New Label : Label7 = New Label : Label5 = New Label : Label4 = New Label : Label2 = New Label : Label3 = New Label : LblBloodGroup = New Label : Label10 = New Label : Label11 = New Label
        Label12 = New Label : Label13 = New Label : Label16 = New Label : Label17 = New Label : Label18 = New Label : Label19 = New Label : Label20 = New Label : Label21 = New Label : Label1 = New Label
        Label23 = New Label : Label24 = New Label : Label25 = New Label : Label26 = New Label
        CType(Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        fraCustomer.SuspendLayout() : SuspendLayout()
        Dim Place = Sub(C As Control, P As Control, PX As Integer, PY As Integer, W As Integer, H As Integer, T As String)
                        C.SetBounds(PX, PY, W, H) : C.Text = T : P.Controls.Add(C)
                    End Sub
        ' The buttons and the search options.
        Place(GroupBox1, fraCustomer, 6, 8, 560, 36, "")
        Dim X As Integer = 4
        For Each B As Button In {CmdAdd, CmdSave, CmdEdit, CmdDelete, CmdView, CmdExit}
            Place(B, GroupBox1, X, 9, 88, 25, "") : X += 92
        Next
        CmdAdd.Text = "&Add" : CmdSave.Text = "&Save" : CmdEdit.Text = "&Edit" : CmdDelete.Text = "&Delete" : CmdView.Text = "&View" : CmdExit.Text = "E&xit"
        Place(cmdMain, GroupBox1, 552, 9, 4, 4, "Main") : cmdMain.Visible = False
        CmdSave.Enabled = False : CmdEdit.Enabled = False : CmdDelete.Enabled = False
        Place(ChkDelete, fraCustomer, 576, 18, 100, 20, "With Deleted") : Place(ChkShNameAsc, fraCustomer, 680, 18, 115, 20, "Short Name Asc")
        Place(Label2, fraCustomer, 800, 20, 60, 18, "CUST ID") : Place(TxtCustID, fraCustomer, 862, 16, 120, 22, "")
        ' The customer's own fields: a label and its box a row.
        Dim Y As Integer = 52
        Dim Rows As Control() = {LblCellNo, TxtCellNo, LblName, TxtName, Label15, TxtSo, LblCo, TxtCo, LblDoorNo, TxtDoorNo, Label6, TxtPanNo, LblAddress, TxtAddress1, Label14,  _
            TxtAddress2, Label22, TxtAddress3, LblArea, CboArea, LblCity, CboCity, Label9, CboTaluca, Label8, CboDistrict, Label34, CboState, LblPincode,  _
            TxtPincode, LblPhone, TxtPhone, LblEmail, TxtEmail, Label40, TxtAdharNo, LblCategory, CboCategory}
        For I As Integer = 0 To Rows.Length - 1 Step 2
            Place(Rows(I), fraCustomer, 8, Y + 3, 118, 18, "") : Place(Rows(I + 1), fraCustomer, 130, Y, 330, 22, "") : Y += 28
        Next
        LblCellNo.Text = "CELL NO" : LblName.Text = "NAME" : Label15.Text = "S/O" : LblCo.Text = "C/O" : LblDoorNo.Text = "DOOR NO" : Label6.Text = "PAN NO" : LblAddress.Text = "ADDRESS"
        Label14.Text = "LAND MARK" : Label22.Text = "STREET" : LblArea.Text = "AREA" : LblCity.Text = "CITY" : Label9.Text = "TALUCA" : Label8.Text = "DISTRICT" : Label34.Text = "STATE"
        LblPincode.Text = "PINCODE" : LblPhone.Text = "PHONE" : LblEmail.Text = "EMAIL" : Label40.Text = "AADHAR NO" : LblCategory.Text = "CATEGORY"
        Place(CboSalutation, fraCustomer, 130, 80, 70, 22, "") : TxtName.SetBounds(204, 80, 256, 22)
        TxtAdharNo.Width = 140 : Place(Label41, fraCustomer, 276, 559, 40, 18, "GST") : Place(TxtGSTNo, fraCustomer, 320, 556, 140, 22, "")
        ' The dates, the family members and the other choices.
        Y = 52
        Rows = {LblChildBirthDate, DtpChildDob, LblWeddingDate, DtpWeddingDate, lblMember, cbomember, LblChildName, TxtChildName, LblOccupation, CboOccupation,  _
            LblReligion, CboReligion, Label7, cboAgent, Label5, CboAreaMaster, Label4, cbowholesalerate}
        For I As Integer = 0 To Rows.Length - 1 Step 2
            Place(Rows(I), fraCustomer, 476, Y + 3, 118, 18, "") : Place(Rows(I + 1), fraCustomer, 598, Y, 250, 22, "") : Y += 28
        Next
        LblChildBirthDate.Text = "DATE OF BIRTH" : LblWeddingDate.Text = "WEDDING DATE" : lblMember.Text = "FAMILY MEMBER" : LblChildName.Text = "MEMBER NAME" : LblOccupation.Text = "OCCUPATION"
        LblReligion.Text = "RELIGION" : Label7.Text = "INTRODUCER" : Label5.Text = "AREA CODE" : Label4.Text = "OTHERS"
        DtpChildDob.Width = 110 : DtpWeddingDate.Width = 110 : DtpChildDob.Mask = "00-00-0000" : DtpWeddingDate.Mask = "00-00-0000"
        Place(ChkCredit, fraCustomer, 856, 276, 110, 20, "Credit Allow") : Label4.Visible = False : cbowholesalerate.Visible = False : ChkCredit.Visible = False
        Place(chkSms, fraCustomer, 598, 304, 100, 20, "Send SMS") : Place(chkBadDebts, fraCustomer, 704, 304, 100, 20, "Bad Debts")
        Place(ChildBirth, fraCustomer, 476, 330, 510, 110, "") : ChildBirth.View = View.Details : ChildBirth.FullRowSelect = True : ChildBirth.HideSelection = False
        ' The celebration list: the date range, then the grid.
        Place(Panel1, fraCustomer, 476, 444, 510, 50, "")
        Place(Label1, Panel1, 0, 2, 400, 18, "CUSTOMER CELEBRATION  (Ctrl+P Print, F4 Excel)")
        Place(Label24, Panel1, 0, 27, 40, 18, "FROM") : Place(DtpFrDate, Panel1, 42, 24, 120, 22, "") : Place(Label25, Panel1, 170, 27, 26, 18, "TO") : Place(DtpToDate, Panel1, 198, 24, 120, 22, "")
        Place(CmdShow, Panel1, 326, 23, 80, 25, "S&how") : Place(Label26, Panel1, 412, 27, 40, 18, "DAYS") : Place(TxtNoOfDays, Panel1, 454, 24, 50, 22, "")
        Label26.Visible = False : TxtNoOfDays.Visible = False
        For Each D As DateTimePicker In {DtpFrDate, DtpToDate, DtpDueDate, DtpJDate}
            D.Format = DateTimePickerFormat.Custom : D.CustomFormat = "dd/MMM/yyyy"
        Next
        Place(Panel2, fraCustomer, 476, 496, 510, 108, "") : Place(Msf, Panel2, 0, 0, 510, 108, "") : Msf.Dock = DockStyle.Fill
        Msf.AllowEditing = False : Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        ' The panels the code shows over the form (Load places them), and the search list.
        Place(GBPersonal, fraCustomer, 275, 177, 332, 435, "Personal Details") : GBPersonal.Visible = False
        Place(Label3, GBPersonal, 110, 27, 150, 14, "Press Escape to Save") : Place(LblBloodGroup, GBPersonal, 8, 60, 90, 16, "BloodGroup") : Place(CboBloodGroup, GBPersonal, 111, 58, 202, 24, "")
        Place(FrameSavProposed, fraCustomer, 275, 79, 332, 94, "") : FrameSavProposed.Visible = False : FrameSavProposed.BorderStyle = BorderStyle.FixedSingle
        Place(Label10, FrameSavProposed, 0, 13, 56, 13, "SCHEME") : Place(CboScheme, FrameSavProposed, 58, 8, 271, 22, "") : Place(Label11, FrameSavProposed, 0, 41, 56, 13, "AMOUNT")
        Place(TxtAmount, FrameSavProposed, 58, 36, 87, 22, "") : Place(Label12, FrameSavProposed, 145, 41, 60, 13, "DUE DATE") : Place(DtpDueDate, FrameSavProposed, 205, 35, 124, 24, "")
        Place(Label13, FrameSavProposed, 0, 69, 58, 13, "REMARKS") : Place(TxtRemarks, FrameSavProposed, 58, 64, 271, 22, "")
        Place(FrameMember, fraCustomer, 275, 178, 332, 168, "") : FrameMember.Visible = False : FrameMember.BorderStyle = BorderStyle.FixedSingle
        Place(Label17, FrameMember, 2, 13, 64, 13, "Class") : Place(CboClass, FrameMember, 68, 8, 261, 22, "") : Place(Label19, FrameMember, 2, 45, 66, 13, "Organisation")
        Place(CboOrganisation, FrameMember, 68, 40, 261, 22, "") : Place(Label20, FrameMember, 2, 77, 64, 13, "Member No") : Place(TxtMemberNo, FrameMember, 68, 72, 261, 22, "")
        Place(Label21, FrameMember, 2, 109, 66, 13, "Employee No") : Place(TxtEmployeeNo, FrameMember, 68, 104, 261, 22, "") : Place(Label16, FrameMember, 2, 141, 64, 13, "Deposit Amt")
        Place(TxtDepositAmt, FrameMember, 68, 136, 87, 22, "") : Place(Label18, FrameMember, 156, 141, 52, 13, "Join Date") : Place(DtpJDate, FrameMember, 207, 135, 122, 24, "")
        Place(cusflx, fraCustomer, 35, 150, 900, 460, "") : cusflx.View = View.Details : cusflx.FullRowSelect = True : cusflx.HideSelection = False : cusflx.Visible = False
        Place(Label23, fraCustomer, 0, 0, 0, 0, "") : Label23.Visible = False
        ' Each control is named after its field, as the lists of areacitycate find them by name.
        For Each P In GetType(frmCustomerDob).GetProperties(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly)
            If GetType(Control).IsAssignableFrom(P.PropertyType) Then CType(P.GetValue(Me), Control).Name = P.Name
        Next
        cusflx.BringToFront() : GBPersonal.BringToFront() : FrameSavProposed.BringToFront() : FrameMember.BringToFront()
        SkTimer.Interval = 1000
        fraCustomer.SetBounds(4, 0, 996, 612) : Controls.Add(fraCustomer)
        AutoScaleMode = AutoScaleMode.None : ClientSize = New Size(1004, 616) : StartPosition = FormStartPosition.CenterScreen
        Name = "frmCustomerDob" : Text = "CUSTOMER DATE OF BIRTH & WEDDING DATE"
        CType(Msf, System.ComponentModel.ISupportInitialize).EndInit()
        fraCustomer.ResumeLayout(False) : ResumeLayout(False)
    End Sub
End Class
