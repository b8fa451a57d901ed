' Saves the sub-product entered on this form, first resolving the product (HSN) code and unit code
' and creating either one through HSNsave or UomSave when no row matches. It then inserts a new
' SubProduct row (Entmode 1) or updates the existing one (Entmode 2). SQL text is built by
' concatenation in the shared StrColumn and StrInsert fields, with single quotes doubled inside
' string values. Writes go to a head-office connection opened from HeadMainStr and, when
' HeadOffice is False, are repeated on a second connection opened from MainStr. Each connection
' has its own transaction. One error label per branch either rolls both transactions back or
' commits both.
Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Entmode 1 and 2 lead to a write; with any other value the checks still run, but neither
    ''' branch executes, even if skcon already holds vbYes from an earlier prompt.
    ''' </summary>
    Private Sub save()
        Dim CONHEADMAIN As SqlClient.SqlConnection
        Dim con As SqlClient.SqlConnection
        Dim j, UOMCODE As Integer
        Dim TRAN As SqlClient.SqlTransaction
        Dim cmd As SqlClient.SqlCommand
        Dim MCMD As SqlClient.SqlCommand
        Dim RdMain, RdNew, rdtmp1 As SqlClient.SqlDataReader
        Dim mtmp As SqlClient.SqlTransaction
        ' UOMCODE stays 0 when CboUnit is blank, and that 0 is what gets written to the UOMCODE
        ' column.
        UOMCODE = 0

        ' The reset means a code left from an earlier record cannot survive when the typed product
        ' name matches no Product row.
        TxtProcode.Text = 0
        RdNew = conset.SKDATA("Select * from Product where ProName='" & Replace(Trim(CboProduct.Text), "'", "''") & "'", HeadMainCon)
        ' Appending "" before Val turns a DBNull ProCode into 0, so a product row with a null code
        ' also falls into the create branch below.
        If RdNew.Read Then TxtProcode.Text = Val(RdNew("ProCode") & "")

        If Val(TxtProcode.Text) = 0 Then
            ' State is a ConnectionState enum whose Closed value is 0, so any other state converts
            ' to True and the connection is closed before being reopened with HeadMainStr.
            If HeadMainCon.State Then HeadMainCon.Close()
            HeadMainCon.ConnectionString = HeadMainStr
            HeadMainCon.Open()

            Dim id11 As Integer
            Dim CatNEW As String
            Dim id12 As String

            ' The uppercased, trimmed product name serves as the HSN code/ID passed to HSNsave.
            id12 = UCase(Trim(CboProduct.Text))

            If Trim(id12) = "" Then
                MsgBox("Invalid HSNCODE / ID")
                Exit Sub
            End If

            If Trim(id12) <> "" Then

                ' Reloads CboProjectHSN with projects whose Active is not 'N', ordered by
                ' ProjectCode, and ticks only the first entry before HSNsave runs.
                CboProjectHSN = FillListView(CboProjectHSN, 560, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", HeadMainCon, "ALL")
                If CboProjectHSN.Items.Count > 0 Then
                    CboProjectHSN.Items(0).Checked = True
                End If

                ' Combo entries take the form "label`VALUE", and the text after the first backtick
                ' is the category. For example, "Gold Items`gold" gives GOLD. With no backtick,
                ' InStr returns 0, so Mid starts at 1 and the whole text is used.
                CatNEW = UCase(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)))
                ' HSNsave returns the new product code, and a return of 0 is treated as failure.
                id11 = HSNsave(Trim(id12), CatNEW, 1, 0)

                If Val(id11) = 0 Then
                    MsgBox("HSNCODE Create Error Kindly ReTry")
                    Exit Sub
                Else
                    TxtProcode.Text = id11

                End If
            End If
        End If


        ' A unit with no UomMaster row is created through UomSave. Any result that is not positive
        ' stops the save.
        If Trim(CboUnit.Text) <> "" Then
            RdNew = conset.SKDATA("Select * from UomMaster where Uom='" & Replace(Trim(CboUnit.Text), "'", "''") & "'", HeadMainCon)
            If RdNew.Read = True Then
                UOMCODE = Val(RdNew("UomCode") & "")
                RdNew.Close()
            Else
                RdNew.Close()
                UOMCODE = UomSave(Trim(CboUnit.Text))
                If UOMCODE > 0 Then
                Else
                    MsgBox("UOM Error")
                    Exit Sub
                End If

            End If
        End If
        ' This check runs after any product or unit created above, so those new rows remain even
        ' when the check stops the save.
        If Trim(TxtShName.Text) = "" Or Trim(TxtSubProName.Text) = "" Or Trim(CboCategory.Text) = "" Then
            MsgBox("Invalid Input")
            Exit Sub
        End If
        ' Requires the product code to be active and recorded under the selected category. For
        ' example, a product stored as SILVER while CboCategory ends in `GOLD gives the mismatch
        ' message.
        RdMain = conset.SKDATA("select * from Product where Procode=" & Val(TxtProcode.Text) & " and isnull(Active,'')<>'N' and Category='" & Replace(UCase(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1))), "'", "''") & "' ", HeadMainCon)
        If RdMain.Read = True Then
        Else
            MsgBox("Mismatch HSN DETAILS TO CATEGORY")
            Exit Sub
        End If
        ' skcon holds the Yes/No answer, and nothing is written unless it is vbYes.
        If Entmode = 1 Then skcon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        If Entmode = 2 Then skcon = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        If skcon = vbYes Then
            If Entmode = 1 Then
                ' Column names and values are built in step, in the same order, each ending with a
                ' comma. The one exception is subcode, which is appended last without a comma, so
                ' any new column must be added before it in both strings.
                StrColumn = "SubProName,"
                StrInsert = "'" & Replace(UCase(Trim(TxtSubProName.Text)), "'", "''") & "',"
                StrColumn += "Procode,"
                StrInsert = StrInsert & "" & Val(TxtProcode.Text) & ","
                StrColumn += "SubProNameT,"
                StrInsert = StrInsert & "N'" & Replace(Trim(TxtTamilName.Text), "'", "''") & "',"
                StrColumn += "Rate,"
                ' For company code SRR06, the TxtPieces value goes into Rate and pieces is fixed
                ' at 1. For any other company, Rate is 0 and pieces takes the textbox. For
                ' example, with TxtPieces "5", SRR06 gives Rate 5 and pieces 1, while other
                ' companies give Rate 0 and pieces 5.
                If UCase(Trim(compcode)) = "SRR06" Then
                    StrInsert = StrInsert & "" & Val(TxtPieces.Text) & ","
                    StrColumn += "pieces,"
                    StrInsert = StrInsert & "1,"
                Else
                    StrInsert = StrInsert & "0,"
                    StrColumn += "pieces,"
                    StrInsert = StrInsert & "" & Val(TxtPieces.Text) & ","
                End If
                StrColumn += "SOrder,"
                StrInsert = StrInsert & "" & Val(TxtAscending.Text) & ","
                StrColumn += "UOMCODE,"
                StrInsert = StrInsert & "" & Val(UOMCODE) & ","
                StrColumn += "subshname,"
                ' On insert, subshname is cut to 10 characters and Unit to 20. The edit branch
                ' cuts Unit to 10.
                StrInsert = StrInsert & "'" & Replace(UCase(Mid(Trim(TxtShName.Text), 1, 10)), "'", "''") & "',"
                StrColumn += "Unit,"
                StrInsert = StrInsert & "'" & Replace(Mid(Trim(CboUnit.Text), 1, 20), "'", "''") & "',"
                StrColumn += "NoDaysReOrder,"
                StrInsert = StrInsert & "" & Val(TxtReOrdDays.Text) & ","
                StrColumn += "DivisionCode,"
                ' Division, department, counter and tag-type combos hold "text`code". Val of the
                ' part after the backtick gives the numeric code, or 0 when that part is not
                ' numeric.
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ","
                StrColumn += "PDepartmentCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ","
                StrColumn += "Category,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1))), "'", "''") & "',"
                StrColumn += "PCounter,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CmbProductCounter.Text, InStr(Trim(CmbProductCounter.Text), "`") + 1))) & ","
                StrColumn += "TagType,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ","
                StrColumn += "metal,"
                ' On insert, metal is always 'O'. The edit branch reads metal from CboMetal
                ' instead.
                StrInsert = StrInsert & "'O',"

                ' Each checkbox is stored as 'Y' when ticked and 'N' otherwise.
                StrColumn += "Sales,"
                If ChkSales.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn += "SalesReturn,"
                If ChkSalesReturn.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn += "Purchase,"
                If ChkPurchase.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn += "PurchaseReturn,"
                If ChkPurchaseReturn.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn += "RateEdit,"
                If ChkRate.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn += "UnitEdit,"
                If ChkUnit.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn += "CustomerIncentive,"
                If ChkIncentive.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If

                StrColumn += "BulkRate,"
                If chkBulkRate.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn += "Active,"
                ' A blank Active combo defaults to 'Y'. Otherwise only its first letter,
                ' uppercased, is stored. The edit branch has no default, so a blank combo writes
                ' ''.
                If Trim(CboActive.Text) = "" Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'" & Replace(UCase(Mid(Trim(CboActive.Text), 1, 1)), "'", "''") & "',"
                End If


                StrColumn += "Taged,"
                StrInsert = StrInsert & "'" & Replace(UCase(Mid(Trim(CboTaged.Text), 1, 1)), "'", "''") & "',"
                StrColumn += "defaultweight,"
                StrInsert = StrInsert & "" & Val(TxtDefaultWeight.Text) & ","
                StrColumn += "fifogp,"
                StrInsert = StrInsert & "" & Val(TxtFIFOGP.Text) & ","
                StrColumn += "stone,"
                StrInsert = StrInsert & "'" & Replace(UCase(Mid(Trim(cbostone.Text), 1, 1)), "'", "''") & "',"
                StrColumn += "SaleBillGenerate,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboSalesBill.Text)), "'", "''") & "',"
                StrColumn += "purchaseBillGenerate,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboPurchaseBill.Text)), "'", "''") & "',"
                StrColumn += "SaleReturnBillGenerate,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboSalesReturnBill.Text)), "'", "''") & "',"
                StrColumn += "purchaseReturnBillGenerate,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboPurchaseReturnBill.Text)), "'", "''") & "',"
                StrColumn += "ReceiptBillGenerate,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboReceiptBill.Text)), "'", "''") & "',"
                StrColumn += "IssueBillGenerate,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboIssueBill.Text)), "'", "''") & "',"

                ' From here on, any runtime error jumps to label 2, where the open transactions
                ' are rolled back. The duplicate-name Exit Sub below is a normal return.
                On Error GoTo 2
                ' Rejects a sub-product name that already exists in SubProduct.
                RdNew = conset.SKDATA("Select * from SubProduct where SubProName='" & Replace(Trim(TxtSubProName.Text), "'", "''") & "'", HeadMainCon)
                If RdNew.Read = True Then
                    If RdNew.IsClosed = False Then RdNew.Close()
                    MsgBox("This SubProduct Name Already Exist")
                    Exit Sub
                Else
                    If RdNew.IsClosed = False Then RdNew.Close()
                End If
                ' New subcodes start at Code.SubCode + 1, or at 1 when Code has no row, and then
                ' step up past any subcode already used. For example, with Code.SubCode 120 and
                ' subcodes 121 and 122 taken, j ends at 123.
                j = 1
                RdNew = conset.SKDATA("Select * from Code ", HeadMainCon)
                If RdNew.Read Then
                    j = Val(Trim(RdNew("SubCode") & "")) + 1
                    If RdNew.IsClosed = False Then RdNew.Close()
                End If
LOOP1:
                RdNew = conset.SKDATA("Select * from SubProduct where subcode=" & j & "", HeadMainCon)
                If RdNew.Read = True Then
                    j = j + 1
                    If RdNew.IsClosed = False Then RdNew.Close()
                    GoTo loop1
                End If
                If RdNew.IsClosed = False Then RdNew.Close()
                ' When no EAN code is given, the subcode is used both in the textbox and in the
                ' row; a given EAN code is cut to 20 characters.
                If Trim(TxtEanCode.Text) <> "" Then
                    StrColumn += "EanCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(Trim(TxtEanCode.Text), 1, 20)), "'", "''") & "',"
                Else
                    TxtEanCode.Text = Val(j)
                    StrColumn += "EanCode,"
                    StrInsert = StrInsert & "'" & Val(j) & "',"
                End If
                StrColumn += "subcode"
                StrInsert = StrInsert & "" & Val(j) & ""



                ' A separate connection keeps the transaction apart from HeadMainCon. MCMD is
                ' first run with a throwaway query and reused below, and its reader must be closed
                ' before the transaction starts, because a SqlClient connection allows only one
                ' open reader by default.
                CONHEADMAIN = New SqlClient.SqlConnection(HeadMainStr)
                CONHEADMAIN.Open()
                MCMD = New SqlClient.SqlCommand("Select * from sysobjects", CONHEADMAIN)
                RdNew = MCMD.ExecuteReader()
                If RdNew.IsClosed = False Then RdNew.Close()



                ' Away from head office, a second connection from MainStr receives the same
                ' insert, so the row exists in both databases.
                If HeadOffice = False Then
                    con = New SqlClient.SqlConnection(MainStr)
                    con.Open()
                    cmd = New SqlClient.SqlCommand("Select * from sysobjects", con)
                    rdtmp1 = cmd.ExecuteReader()
                    If rdtmp1.IsClosed = False Then rdtmp1.Close()
                End If

                ' Each command is enlisted in its own connection's transaction, which SqlClient
                ' requires before a command can run on a connection with a pending transaction.
                TRAN = CONHEADMAIN.BeginTransaction
                MCMD.Transaction = TRAN
                If HeadOffice = False Then
                    mtmp = con.BeginTransaction
                    cmd.Transaction = mtmp
                End If

                MCMD.CommandText = "insert into SubProduct(" & StrColumn & ") values (" & StrInsert & ")"
                MCMD.ExecuteNonQuery()
                If HeadOffice = False Then
                    cmd.CommandText = "insert into SUBProduct(" & StrColumn & ") values (" & StrInsert & ")"
                    cmd.ExecuteNonQuery()
                End If
                ' The Code update has no WHERE clause, so it sets subcode on every Code row. It
                ' runs only on the head-office connection.
                MCMD.CommandText = "Update Code set subcode=" & Val(j) & ""
                MCMD.ExecuteNonQuery()


2:
                ' Label 2 is reached both by falling through after success and by the error jump,
                ' and a non-empty Err.Description tells the two apart. An error raised before
                ' BeginTransaction leaves TRAN or mtmp as Nothing, which is why both are checked
                ' before rollback.
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    If TRAN IsNot Nothing Then TRAN.Rollback()
                    If HeadOffice = False Then
                        If mtmp IsNot Nothing Then mtmp.Rollback()
                    End If
                Else
                    ' The head-office transaction commits first, then the one on the MainStr
                    ' connection.
                    TRAN.Commit()
                    If HeadOffice = False Then
                        mtmp.Commit()
                    End If

                    TxtSubcode.Text = Val(j)
                    MsgBox("SubCode = " & Val(j), MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")

                    ' Calling the Add button's handler with SKClick prepares the form for the next
                    ' entry.
                    CmdAdd_Click(CmdAdd, SKClick)
                End If
                ' Both connections are closed whether the save committed or rolled back.
                If CONHEADMAIN IsNot Nothing Then CONHEADMAIN.Close()
                If con IsNot Nothing Then con.Close()

            ElseIf Entmode = 2 Then
                ' In the edit branch, StrColumn holds the whole UPDATE statement. Its WHERE clause
                ' is appended only after the transactions are open.
                StrColumn = "update SubProduct set SubProName="
                StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtSubProName.Text)), "'", "''") & "',"
                StrColumn += "Procode="
                StrColumn = StrColumn & "" & Val(TxtProcode.Text) & ","
                StrColumn = StrColumn & "SubProNameT=N'" & Replace(Trim(TxtTamilName.Text), "'", "''") & "',"
                StrColumn += "Rate="
                If UCase(Trim(compcode)) = "SRR06" Then
                    StrColumn = StrColumn & "" & Val(TxtPieces.Text) & ","
                    StrColumn += "pieces=1,"
                Else
                    StrColumn = StrColumn & "0,"
                    StrColumn += "pieces=" & Val(TxtPieces.Text) & ","
                End If
                StrColumn = StrColumn & "SOrder=" & Val(TxtAscending.Text) & ","
                StrColumn = StrColumn & "UOMCODE=" & Val(UOMCODE) & ","
                StrColumn += "subshname="
                StrColumn = StrColumn & "'" & Replace(UCase(Mid(Trim(TxtShName.Text), 1, 10)), "'", "''") & "',"
                StrColumn += "Unit="
                StrColumn = StrColumn & "'" & Replace(Mid(Trim(CboUnit.Text), 1, 10), "'", "''") & "',"
                ' Every edit resets Transfered to ''.
                StrColumn += "Transfered="
                StrColumn += "'',"
                StrColumn += "EANCode="
                ' On edit, EANCode is taken from the textbox as it stands, with no subcode
                ' fallback, so a blank box stores ''.
                StrColumn = StrColumn & "'" & Replace(Trim(Mid(Trim(TxtEanCode.Text), 1, 20)), "'", "''") & "',"
                StrColumn += "NoDaysReOrder="
                StrColumn = StrColumn & "" & Val(TxtReOrdDays.Text) & ","
                StrColumn += "TagType="
                StrColumn = StrColumn & "" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ","
                StrColumn += "Category="
                StrColumn = StrColumn & "'" & Replace(UCase(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1))), "'", "''") & "',"
                StrColumn += "PCounter="
                StrColumn = StrColumn & "" & Val(Trim(Mid(CmbProductCounter.Text, InStr(Trim(CmbProductCounter.Text), "`") + 1))) & ","
                StrColumn += "metal="
                StrColumn = StrColumn & "'" & Replace(UCase(Trim(Mid(CboMetal.Text, InStr(Trim(CboMetal.Text), "`") + 1))), "'", "''") & "',"
                StrColumn += "Sales="
                If ChkSales.Checked = True Then
                    StrColumn = StrColumn & "'Y',"
                Else
                    StrColumn = StrColumn & "'N',"
                End If
                StrColumn += "SalesReturn="
                If ChkSalesReturn.Checked = True Then
                    StrColumn = StrColumn & "'Y',"
                Else
                    StrColumn = StrColumn & "'N',"
                End If
                StrColumn += "Purchase="
                If ChkPurchase.Checked = True Then
                    StrColumn = StrColumn & "'Y',"
                Else
                    StrColumn = StrColumn & "'N',"
                End If
                StrColumn += "PurchaseReturn="
                If ChkPurchaseReturn.Checked = True Then
                    StrColumn = StrColumn & "'Y',"
                Else
                    StrColumn = StrColumn & "'N',"
                End If
                StrColumn += "RateEdit="
                If ChkRate.Checked = True Then
                    StrColumn = StrColumn & "'Y',"
                Else
                    StrColumn = StrColumn & "'N',"
                End If
                StrColumn += "UnitEdit="
                If ChkUnit.Checked = True Then
                    StrColumn = StrColumn & "'Y',"
                Else
                    StrColumn = StrColumn & "'N',"
                End If
                StrColumn += "CustomerIncentive="
                If ChkIncentive.Checked = True Then
                    StrColumn = StrColumn & "'Y',"
                Else
                    StrColumn = StrColumn & "'N',"
                End If

                StrColumn += "BulkRate="
                If chkBulkRate.Checked = True Then
                    StrColumn = StrColumn & "'Y',"
                Else
                    StrColumn = StrColumn & "'N',"
                End If

                StrColumn += "Active="
                StrColumn = StrColumn & "'" & Replace(UCase(Mid(Trim(CboActive.Text), 1, 1)), "'", "''") & "',"

                StrColumn += "Taged="
                StrColumn = StrColumn & "'" & Replace(UCase(Mid(Trim(CboTaged.Text), 1, 1)), "'", "''") & "',"
                StrColumn += "defaultweight="
                StrColumn = StrColumn & "" & Val(TxtDefaultWeight.Text) & ","
                StrColumn += "fifogp="
                StrColumn = StrColumn & "" & Val(TxtFIFOGP.Text) & ","
                StrColumn += "stone="
                StrColumn = StrColumn & "'" & Replace(UCase(Mid(Trim(cbostone.Text), 1, 1)), "'", "''") & "',"
                StrColumn += "SaleBillGenerate="
                StrColumn = StrColumn & "'" & Replace(UCase(Trim(CboSalesBill.Text)), "'", "''") & "',"
                StrColumn += "purchaseBillGenerate="
                StrColumn = StrColumn & "'" & Replace(UCase(Trim(CboPurchaseBill.Text)), "'", "''") & "',"
                StrColumn += "SaleReturnBillGenerate="
                StrColumn = StrColumn & "'" & Replace(UCase(Trim(CboSalesReturnBill.Text)), "'", "''") & "',"
                StrColumn += "purchaseReturnBillGenerate="
                StrColumn = StrColumn & "'" & Replace(UCase(Trim(CboPurchaseReturnBill.Text)), "'", "''") & "',"
                StrColumn += "ReceiptBillGenerate="
                StrColumn = StrColumn & "'" & Replace(UCase(Trim(CboReceiptBill.Text)), "'", "''") & "',"
                StrColumn += "IssueBillGenerate="
                StrColumn = StrColumn & "'" & Replace(UCase(Trim(CboIssueBill.Text)), "'", "''") & "'"
                ' From here on, any runtime error jumps to label 1, which rolls back in the same
                ' way as label 2.
                On Error GoTo 1
                CONHEADMAIN = New SqlClient.SqlConnection(HeadMainStr)
                CONHEADMAIN.Open()
                MCMD = New SqlClient.SqlCommand("Select * from sysobjects", CONHEADMAIN)
                RdNew = MCMD.ExecuteReader()
                If RdNew.IsClosed = False Then RdNew.Close()

                If HeadOffice = False Then
                    con = New SqlClient.SqlConnection(MainStr)
                    con.Open()
                    cmd = New SqlClient.SqlCommand("Select * from sysobjects", con)
                    rdtmp1 = cmd.ExecuteReader()
                    If rdtmp1.IsClosed = False Then rdtmp1.Close()
                End If

                TRAN = CONHEADMAIN.BeginTransaction
                MCMD.Transaction = TRAN
                If HeadOffice = False Then
                    mtmp = con.BeginTransaction
                    cmd.Transaction = mtmp
                End If
                ' The target row is chosen by lblSubcode, not TxtSubcode. Val returns 0 when the
                ' label is blank.
                StrColumn = StrColumn & " where subcode=" & Val(lblSubcode.Text)
                MCMD.CommandText = StrColumn
                MCMD.ExecuteNonQuery()
                If HeadOffice = False Then

                    cmd.CommandText = StrColumn
                    cmd.ExecuteNonQuery()
                End If


                ' RateMaster rows for this subcode take the possibly changed Procode, in both
                ' databases, within the same transactions as the SubProduct update.
                MCMD.CommandText = "UpDate RateMaster Set Procode=" & Val(TxtProcode.Text) & " where subcode=" & Val(lblSubcode.Text)
                MCMD.ExecuteNonQuery()
                If HeadOffice = False Then
                    cmd.CommandText = "UpDate RateMaster Set Procode=" & Val(TxtProcode.Text) & " where subcode=" & Val(lblSubcode.Text)
                    cmd.ExecuteNonQuery()
                End If
1:
                ' As at label 2, an empty Err.Description marks success. Rollbacks are skipped for
                ' any transaction that was never begun.
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    If TRAN IsNot Nothing Then TRAN.Rollback()
                    If HeadOffice = False Then
                        If mtmp IsNot Nothing Then mtmp.Rollback()
                    End If
                Else
                    TRAN.Commit()
                    If HeadOffice = False Then
                        mtmp.Commit()

                    End If

                    MsgBox("Edit Sucessfully", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")

                End If
                If CONHEADMAIN IsNot Nothing Then CONHEADMAIN.Close()
                If con IsNot Nothing Then con.Close()
                ' Focus returns to the Add button after an edit, whatever its outcome.
                CmdAdd.Focus()
            End If

        End If


    End Sub
End Class
