' Handles the link between a party and a sub-product, the sub-product browse grid, and the
' keyboard flow through the item form's option controls. A party is picked in CmbParty as text of
' the form name`code, and both CmbParty_KeyDown and saveVendor take the party code as the number
' after the backtick. saveVendor writes a VendorProduct row for that code and the sub-product in
' TxtSubcode inside one transaction, retiring any active row first. Entmode is shared state:
' saveVendor sets it to 1 or 2, and Escape on CboUnit reads it to pick the next control. Enter on
' the option check boxes calls the next box's KeyDown handler directly with the same event
' arguments, so one key press runs the rest of the chain through to CboIssueBill_KeyDown.
Imports System.Data.SqlClient
Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' BackColorSk is called with 0 when a control loses focus and with 1 when it gains focus;
    ''' every Enter handler below follows that pattern.
    ''' </summary>
    Private Sub CboIssueBill_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIssueBill.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboIssueBill_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIssueBill.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Exit only minimizes the form instead of closing it, so the form and its fields stay in
    ''' memory; MainForm's picture is shown again and ViewSet is called afterwards.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub


    ''' <summary>
    ''' An edit is stored as a soft delete plus an insert: the active row is marked active='N',
    ''' de='Y' with user, date and time, then a fresh row with Active 'Y' is inserted. Both run in
    ''' one transaction, so a failed insert also undoes the retirement of the old row.
    ''' </summary>
    Private Sub saveVendor()
        Dim CRS As SqlDataReader
        Dim Tran As SqlTransaction
        Dim SaveNow As DateTime = Now
        ' The party code is the number after the backtick: for "ABC TRADERS`125", InStr gives 12,
        ' Mid from 13 yields "125" and Val gives 125. Text without a backtick gives InStr 0, so
        ' Mid returns the whole text and Val of a name yields 0.
        CRS = SKDATA("select * from VendorProduct where isnull(active,'')<>'N' and cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and subcode=" & Val(TxtSubcode.Text), HeadMainCon)
        ' Entmode 1 means plain insert; 2 means an active row already exists for this party and
        ' sub-product and must be retired first.
        Entmode = 1
        If CRS.Read Then
            Entmode = 2
        End If
        On Error GoTo 0
        Dim StrCon As New SqlConnection(HeadMainStr)
        Dim StrSql As SqlCommand
        StrCon.Open()
        StrSql = New SqlCommand("Select * from sysobjects", StrCon)
        CRS = StrSql.ExecuteReader
        ' The reader must be closed before the connection runs the transaction's commands, since a
        ' connection cannot execute another command while a reader on it is still open.
        If CRS.IsClosed = False Then CRS.Close()
        Tran = StrCon.BeginTransaction
        ' The same command object is reused for the update and the insert by changing CommandText,
        ' so both run inside this transaction.
        StrSql.Transaction = Tran
        If Entmode = 2 Then
            ' Resume Next lets a failed update continue so Err.Number can be tested; any error
            ' rolls back and returns before anything is inserted.
            On Error Resume Next
            ' Time is built from unpadded parts, so 9:05:07 is stored as "9:5:7"; the date is
            ' stored as day/abbreviated month/year text.
            StrSql.CommandText = "Update VendorProduct set active='N',de='Y',destaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",dedated='" & SaveNow.ToString("dd/MMM/yyyy") & "',detime='" & SaveNow.Hour & ":" & SaveNow.Minute & ":" & SaveNow.Second & "' where isnull(active,'')<>'N' and cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and SubCode=" & Val(TxtSubcode.Text) : StrSql.ExecuteNonQuery()
            If Err.Number = 0 Then
            Else
                Tran.Rollback()
                MsgBox("Vendor Edit Failure")
                Exit Sub
            End If
        End If
        ' Column names and values are appended in matching order, eight of each, with no trailing
        ' comma on the last; a new field needs an entry at the same position in both strings.
        StrColumn = "CusCode,"
        StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
        StrColumn = StrColumn & "Procode,"
        StrInsert = StrInsert & Val(TxtProcode.Text) & ","
        StrColumn = StrColumn & "SubCode,"
        StrInsert = StrInsert & Val(TxtSubcode.Text) & ","
        StrColumn = StrColumn & "Active,"
        StrInsert = StrInsert & "'Y',"
        StrColumn = StrColumn & "updated,"
        StrInsert = StrInsert & "'" & SaveNow.ToString("dd/MMM/yyyy") & "',"
        StrColumn = StrColumn & "uptime,"
        StrInsert = StrInsert & "'" & SaveNow.Hour & ":" & SaveNow.Minute & ":" & SaveNow.Second & "',"
        StrColumn = StrColumn & "upstaff,"
        StrInsert = StrInsert & "" & Val(Trim(MainForm.lblusercode.Text)) & ","
        StrColumn = StrColumn & "de"
        StrInsert = StrInsert & "'N'"
        ' An insert failure jumps to label 1 with Err.Description set. On success, the two On
        ' Error statements that follow clear Err, so label 1 sees an empty description and
        ' commits.
        On Error GoTo 1
        StrSql.CommandText = "insert into VendorProduct(" & StrColumn & ") values (" & StrInsert & ")" : StrSql.ExecuteNonQuery()
        On Error GoTo ErrHand
        On Error GoTo 0
1:      If Trim(Err.Description) <> "" Then
            ' On failure the error is shown, the update and the insert are both rolled back, and
            ' focus returns to Save for another attempt.
            MsgBox(Err.Description) : Tran.Rollback() : CmdSave.Focus() : Exit Sub
        Else
            Tran.Commit()
            CmdSave.Enabled = False
            CmdAdd_Click(CmdAdd, E1)
            Exit Sub
        End If
ErrHand:
        Err.Raise(30000, "General Savings Form", Err.Description)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Every sub-product is loaded into a fresh DataSet. HSNCODE is the product's ShName, Brand is
    ''' the TagType type, and Tax % is the tax of the product's category. Each of these comes from a
    ''' correlated Top 1 subquery.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim TDP As SqlDataAdapter
        Dim StrCon As SqlConnection
        Dim TDS As DataSet

        FrameView.Visible = True
        StrCon = New SqlConnection
        StrCon.ConnectionString = HeadMainStr
        TDS = New DataSet
        StrCon.Open()
        TDP = New SqlDataAdapter("Select rno,Active,SubCode,SubProName,(Select Top 1 ShName from Product where Procode=S.ProCode) HSNCODE,SubShName,defaultWeight,Pieces,ProCode,FIFOGP,Stone,SaleBillNo,SaleReturnBillNo,PurchaseBillNo,PurchaseReturnBillNo,ReceiptBillNo,IssueBillNo,SaleBillGenerate,SaleReturnBillGenerate,PurchaseBillGenerate,PurchaseReturnBillGenerate,ReceiptBillGenerate,IssueBillGenerate,Category,Metal,SubName,ProjectCode,PCounter,Rate,TagType,Unit,Sales,SalesReturn,Purchase,PurchaseReturn,RateEdit,UnitEdit,CustomerIncentive,EANCode,BulkRate,NoDaysReOrder,DivisionCode,Taged,PDepartmentCode,(Select Top 1 Type from TagType where TagTypeCode=S.TagType) Brand,TagType BrandCode,(Select Top 1 Tax from Category where Categorycode=(Select Top 1 Category from Product where Procode=S.ProCode)) [Tax %],SOrder,UomCode,SubProNameT from Subproduct s order by procode,SubProName", StrCon)
        ' The table name includes Node_Id, and the DataSource line below must use the same name.
        TDP.Fill(TDS, "SKsubproduct" & Node_Id)
        StrCon.Close()
        With Msf
            .DataSource = Nothing
            .Visible = True
            FrameView.Top = 75 : FrameView.Height = 600 : FrameView.Width = 1050 : FrameView.Left = 0
            .Height = 475
            .DataSource = TDS.Tables("SKsubproduct" & Node_Id)
            ' Counting the select list from 0 (rno) to 49 (SubProNameT), indexes 1–4 are Active,
            ' SubCode, SubProName and HSNCODE, 30 is Unit and is left untouched, and 46–47 are Tax
            ' % and SOrder. All other indexes are hidden, so adding or reordering select columns
            ' changes which ones show.
            .Cols(0).Visible = False : .Cols(1).Width = 30 : .Cols(2).Width = 75 : .Cols(3).Width = 375 : .Cols(4).Width = 125 : .Cols(5).Visible = False : .Cols(6).Visible = False
            .Cols(7).Visible = False : .Cols(8).Visible = False : .Cols(9).Visible = False : .Cols(10).Visible = False : .Cols(11).Visible = False
            .Cols(12).Visible = False : .Cols(13).Visible = False : .Cols(14).Visible = False : .Cols(15).Visible = False : .Cols(16).Visible = False
            .Cols(17).Visible = False : .Cols(18).Visible = False : .Cols(19).Visible = False : .Cols(20).Visible = False : .Cols(21).Visible = False
            .Cols(22).Visible = False : .Cols(23).Visible = False : .Cols(24).Visible = False : .Cols(25).Visible = False : .Cols(26).Visible = False
            .Cols(27).Visible = False : .Cols(28).Visible = False : .Cols(29).Visible = False : .Cols(31).Visible = False : .Cols(32).Visible = False
            .Cols(33).Visible = False : .Cols(34).Visible = False : .Cols(35).Visible = False : .Cols(36).Visible = False : .Cols(37).Visible = False
            .Cols(38).Visible = False : .Cols(39).Visible = False : .Cols(40).Visible = False : .Cols(41).Visible = False : .Cols(42).Visible = False
            .Cols(43).Visible = False : .Cols(44).Visible = False : .Cols(45).Visible = False : .Cols(46).Width = 90 : .Cols(47).Width = 100
            .Cols(48).Visible = False : .Cols(49).Visible = False
            .Refresh()
        End With
        cmdRun.Width = 75 : cmdRun.Height = 35 : cmdRun.Top = 32 : cmdRun.Left = 874 : cmdRun.Refresh()
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If Trim(CmbParty.Text) <> "" Then
                    ' Rejects any non-empty text whose part after the backtick is not a nonzero
                    ' number.
                    If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                        MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
                    End If

                    ' The connection is closed first if open, which also ends any reader left open
                    ' on MainForm.RSS by an earlier lookup. ExecuteNonQuery runs the select once
                    ' and discards it, then ExecuteReader runs it again for reading.
                    MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), HeadMainCon)
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' A code with no Customer row stops here without moving focus.
                    If MainForm.RSS.Read = False Then MsgBox("Invalid Vendor") : Exit Sub
                    CboTaged.Focus()
                    ' Sending {F4} opens the dropdown of the newly focused CboTaged.
                    SendKeys.Send("{F4}")
                Else : CboTaged.Focus() : SendKeys.Send("{F4}") : End If


            Case Keys.F1
                With CmbParty
                    .Items.Clear()
                    ' Parties come from AcHeadMaster rows not marked de='Y', with names taken from
                    ' the customer table in the MAINDB database. Items are built as name`code, the
                    ' format the Enter branch and saveVendor parse, and a row with a blank name
                    ' adds an empty item.
                    MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    R = 0
                    While MainForm.RSS.Read
                        .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "") & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode") & "")))
                        R = R + 1
                    End While
                    ' R counts the rows read; if there are any, the first item is shown and
                    ' focused, otherwise a message is shown.
                    If R > 0 Then .Text = .Items(0) : .Focus() Else MsgBox("Party Name Empty")
                End With
        End Select
    End Sub

    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        ' Enter passes on to TxtShName_KeyDown; F1 reloads active tag types through FillComboBox1,
        ' with the query aliased to Name and Code.
        If e.KeyCode = Keys.Enter Then TxtShName_KeyDown(TxtShName, e)
        If e.KeyCode = Keys.F1 Then
            CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Type", HeadMainCon, "", 1)
        End If

    End Sub

    Private Sub CboUnit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboUnit.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboUnit.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPieces.SelectionStart = 0
            TxtPieces.SelectionLength = Len(TxtPieces.Text)
            ' All of TxtPieces' text is selected before its handler runs, so typing replaces the
            ' value.
            TxtPieces_KeyDown(TxtPieces, e)
        End If
        If e.KeyCode = Keys.F1 Then
            ' UNION merges master units with units already stored on active sub-products, so units
            ' missing from UOMMaster still appear, and it also removes duplicates.
            CboUnit = FillComboBoxNormal(CboUnit, "Select distinct UOM Name from UOMMaster where isnull(Active,'')<>'N' union Select distinct Unit from SubProduct where isnull(Active,'')<>'N' Order by Name", HeadMainCon, "")
            SendKeys.Send("{F4}")
        End If
        ' Escape requires an option in CboTaged. Then Entmode 1 runs ChkUnit_KeyDown with E1, and
        ' any other value moves focus to CboActive.
        If e.KeyCode = Keys.Escape Then
            If Trim(CboTaged.Text) = "" Then
                MsgBox("Invalid Option")
                CboTaged.Focus() : Exit Sub
            End If
            If Entmode = 1 Then ChkUnit_KeyDown(ChkUnit, E1) Else CboActive.Focus()
        End If
    End Sub

    Private Sub ChkSales_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSales.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter here runs the SalesReturn, BulkRate, Incentive, Purchase, PurchaseReturn, Rate and
    ''' Unit handlers in turn with the same event, ending in ChkUnit_KeyDown.
    ''' </summary>
    Private Sub ChkSales_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSales.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkSalesReturn_KeyDown(ChkSalesReturn, e)
        End If
    End Sub

    Private Sub ChkSalesReturn_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSalesReturn.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkSalesReturn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSalesReturn.KeyDown
        If e.KeyCode = Keys.Enter Then
            chkBulkRate_KeyDown(chkBulkRate, e)
        End If
    End Sub

    Private Sub ChkPurchase_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPurchase.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkPurchase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkPurchase.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkPurchaseReturn_KeyDown(ChkPurchaseReturn, e)
        End If
    End Sub

    Private Sub ChkPurchaseReturn_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPurchaseReturn.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkPurchaseReturn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkPurchaseReturn.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkRate_KeyDown(ChkRate, e)
        End If
    End Sub


    Private Sub ChkIncentive_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkIncentive.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Entering the chain here skips Sales, SalesReturn and BulkRate but still ends in
    ''' ChkUnit_KeyDown.
    ''' </summary>
    Private Sub ChkIncentive_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkIncentive.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkPurchase_KeyDown(ChkPurchase, e)
        End If
    End Sub

    Private Sub ChkRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkUnit_KeyDown(ChkUnit, e)
        End If
    End Sub

    Private Sub ChkUnit_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkUnit.EnabledChanged

    End Sub

    ''' <summary>
    ''' Every Enter chain ends here: stone is forced to NO and all six bill types to GENERAL,
    ''' overwriting any earlier choice, before Enter is handed to CboIssueBill_KeyDown.
    ''' </summary>
    Private Sub ChkUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkUnit.KeyDown
        If e.KeyCode = Keys.Enter Then
            cbostone.Text = "NO"
            CboSalesBill.Text = "GENERAL"
            CboPurchaseBill.Text = "GENERAL"
            CboSalesReturnBill.Text = "GENERAL"
            CboPurchaseReturnBill.Text = "GENERAL"
            CboReceiptBill.Text = "GENERAL"
            CboIssueBill.Text = "GENERAL"
            CboIssueBill_KeyDown(CboIssueBill, e)
        End If

    End Sub

    Private Sub CboTaged_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaged.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' An empty option is refused. For company code SRR03 (trimmed and upper-cased) the unit step
    ''' is skipped, pieces is set to 1 with its text selected, and focus moves there. Otherwise
    ''' focus moves to CboUnit with its dropdown opened.
    ''' </summary>
    Private Sub CboTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaged.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboTaged.Text) = "" Then
                MsgBox("Invalid Option")
                CboTaged.Focus() : Exit Sub
            End If
            If Trim(UCase(compcode)) = "SRR03" Then

                TxtPieces.Text = 1
                TxtPieces.SelectionStart = 0
                TxtPieces.SelectionLength = Len(TxtPieces.Text)
                TxtPieces.Focus()
            Else
                CboUnit.Focus() : SendKeys.Send("{F4}") : Exit Sub
            End If

        End If

    End Sub

    Private Sub chkBulkRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBulkRate.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter continues the chain at ChkIncentive, which leads on through the purchase and rate
    ''' boxes to ChkUnit_KeyDown.
    ''' </summary>
    Private Sub chkBulkRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkBulkRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkIncentive_KeyDown(ChkIncentive, e)
        End If
    End Sub

End Class
