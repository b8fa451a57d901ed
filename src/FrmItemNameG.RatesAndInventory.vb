' Saves rate-master rows and posts an opening-stock inventory row for the item form, and handles
' keys for the product-counter combo. Save2 writes a new active RateMaster row for the current sub
' code. It copies wholesale markup columns onto that sub code's rows, taking them from RateMaster,
' else from SubRateMaster, else showing a warning. Inventory first advances the RefNo counter in
' BControl. It then inserts one InventoryTrans row for the difference between TxtOpStk and
' TxtStock, all inside a single transaction on TranCon. Both build SQL text from control values
' and reuse the shared MainForm command and reader objects. Combo entries use a "text`code"
' layout, which Inventory splits at the backtick.
Imports System.Data.SqlClient

Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    Friend WithEvents CmbProductCounter As System.Windows.Forms.ComboBox
    Friend WithEvents lblSubcode As System.Windows.Forms.Label
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents TxtStock As System.Windows.Forms.TextBox
    Friend WithEvents DtpBillDate As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Declared as a ComboBox; Save2 and Inventory read only its Text as the EAN code.
    ''' </summary>
    Friend WithEvents TxtEanCode As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Column list and value list for the InventoryTrans insert; Inventory resets them at the start
    ''' of each run and builds them in lockstep.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Counts the database rows loaded by the F1 handler of CmbProductCounter.
    ''' </summary>
    Dim R As Integer


    ''' <summary>
    ''' Picks the markup source in order: this sub code's RateMaster rows, then the product's
    ''' SubRateMaster rows, then none. Each source qualifies only if it has a non-zero wholesale-1
    ''' percent or amount.
    ''' </summary>
    Private Sub Save2()
        Dim RK As SqlDataReader

        ' The reader serves only as an existence test; its row values are not read.
        RK = SKDATA("Select * from RateMaster where Subcode=" & Val(lblSubcode.Text) & " and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc", conset.HeadMainCon)

        If RK.Read Then

            ' Retires earlier rows with the same EAN code, sub code, MRP and sale rate, so only
            ' the row inserted next stays active for that price pair. Val turns blank or
            ' non-numeric text into 0.
            SKCREATE("Update RateMaster set active='N' where eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' and subcode=" & Val(lblSubcode.Text) & " and MRP=" & Val(TxtMRPR.Text) & " and SalRate=" & Val(TxtSalRateR.Text), conset.HeadMainCon)
            ' Replace doubles single quotes so the EAN code can sit inside a SQL string literal.
            SKCREATE("Update SubProduct set Transfered='',eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' where subcode=" & Val(lblSubcode.Text), conset.HeadMainCon)
            ' The new row carries only identity and price columns plus Active 'Y'; the markup
            ' columns are filled by the next statement.
            SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) " & _
                    "values(" & Val(TxtProcode.Text) & "," & Val(lblSubcode.Text) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & _
                    "" & Val(TxtMRPR.Text) & "," & Val(TxtSalRateR.Text) & ",'Y')", conset.HeadMainCon)

            ' B is the single newest qualifying row (highest Rno) for the sub code. Its markups
            ' are copied onto every row of the sub code whose Active is not 'N', including the row
            ' just inserted. Through isnull, a null Active counts as active.
            SKCREATE("Update RateMaster Set PerAmt=B.PerAmt,MrpAmt=B.MrpAmt, MrpPer=B.MrpPer, SalRateAmt=B.SalRateAmt, " & _
            "SalRatePer=B.SalRatePer, WholeSale1Amt=B.WholeSale1Amt, WholeSale1Per=B.WholeSale1Per, " & _
            "WholeSale2amt=B.WholeSale2amt, WholeSale2Per=B.WholeSale2Per, WholeSale3Amt=B.WholeSale3Amt, " & _
            "WholeSale3Per=B.WholeSale3Per, WholeSale4Amt=B.WholeSale4Amt, WholeSale4Per=B.WholeSale4Per, " & _
            "WholeSale5Amt=B.WholeSale5Amt, WholeSale5Per=B.WholeSale5Per " & _
            "from RateMaster A,(Select Top 1 * from RateMaster where Subcode=" & Val(lblSubcode.Text) & " and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc) B where A.Subcode=B.Subcode and isnull(a.active,'')<>'N' and a.subcode=" & Val(lblSubcode.Text), conset.HeadMainCon)


        Else

            ' Fallback source: product-level rates in SubRateMaster, tested with the same
            ' wholesale-1 condition.
            RK = SKDATA("Select * from SubRateMaster where Procode =" & Val(TxtProcode.Text) & " and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc", conset.HeadMainCon)

            If RK.Read Then
                ' Same deactivate, SubProduct update and insert sequence as the first branch.
                SKCREATE("Update RateMaster set active='N' where eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' and subcode=" & Val(lblSubcode.Text) & " and MRP=" & Val(TxtMRPR.Text) & " and SalRate=" & Val(TxtSalRateR.Text), conset.HeadMainCon)
                SKCREATE("Update SubProduct set Transfered='',eancode='" & Replace(TxtEanCode.Text, "'", "''") & "' where subcode=" & Val(lblSubcode.Text), conset.HeadMainCon)
                SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) " & _
                    "values(" & Val(TxtProcode.Text) & "," & Val(lblSubcode.Text) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & _
                    "" & Val(TxtMRPR.Text) & "," & Val(TxtSalRateR.Text) & ",'Y')", conset.HeadMainCon)

            ' Here the product code comes from SubProduct by sub code, not from TxtProcode. The
            ' join has no key condition, so B's single row applies to all active rows of the sub
            ' code.
            SKCREATE("Update RateMaster Set PerAmt=B.PerAmt,MrpAmt=B.MrpAmt, MrpPer=B.MrpPer, SalRateAmt=B.SalRateAmt, " & _
            "SalRatePer=B.SalRatePer, WholeSale1Amt=B.WholeSale1Amt, WholeSale1Per=B.WholeSale1Per, " & _
            "WholeSale2amt=B.WholeSale2amt, WholeSale2Per=B.WholeSale2Per, WholeSale3Amt=B.WholeSale3Amt, " & _
            "WholeSale3Per=B.WholeSale3Per, WholeSale4Amt=B.WholeSale4Amt, WholeSale4Per=B.WholeSale4Per, " & _
            "WholeSale5Amt=B.WholeSale5Amt, WholeSale5Per=B.WholeSale5Per " & _
            "from RateMaster A,(Select Top 1 * from SubRateMaster where Procode =(select top 1 procode from SubProduct where Subcode=" & Val(lblSubcode.Text) & ") and (isnull(WholeSale1Per,0)<>0 or isnull(WholeSale1Amt,0)<>0) Order By Rno desc) B where isnull(a.active,'')<>'N'  and a.subcode=" & Val(lblSubcode.Text), conset.HeadMainCon)

            Else
                ' With no markup source the row is still inserted, just without markups. The
                ' product is looked up only to name it in the message; an unknown code shows empty
                ' brackets.
                SKCREATE("Insert into RateMaster (Procode,SubCode,EanCode,MRP,SalRate,Active) " & _
                   "values(" & Val(TxtProcode.Text) & "," & Val(lblSubcode.Text) & ",'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'," & _
                   "" & Val(TxtMRPR.Text) & "," & Val(TxtSalRateR.Text) & ",'Y')", conset.HeadMainCon)
                RK = SKDATA("Select * from Product where Procode =" & Val(TxtProcode.Text) & " ", conset.HeadMainCon)

                MsgBox("SubDivision[" & If(RK.Read, RK("ProName") & "", "") & "] RateMaster Not Fix")
            End If


        End If


    End Sub
    Private Sub Inventory()
        ' The part after the first backtick is the counter code used in BillNo; for example,
        ' "Main`C1" yields "C1".
        If InStr(Trim(CboCashCounter.Text), "`") <= 0 Then
            MsgBox("Invalid CashCounter")
            Exit Sub
        End If
        If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then
            MsgBox("Invalid CashCounter")
            Exit Sub
        End If


        ' The branch code after the backtick passes through Val, so non-numeric text posts branch
        ' 0.
        If InStr(Trim(CboBranch.Text), "`") <= 0 Then
            MsgBox("Invalid Branch")
            Exit Sub
        End If
        If Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) = "" Then
            MsgBox("Invalid Branch")
            Exit Sub
        End If

        ' Errors jump to L1, where the user may retry from L10. A retry reruns everything below,
        ' including the BControl read and a fresh transaction.
        On Error GoTo L1
L10:
        ' SN stays 0 until the transaction exists, so L1 rolls back only a started transaction.
        ' Because it is declared after L10, it is reset on each retry.
        Dim SN As Integer = 0
        If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()

        ' The "where 1=2" query returns no rows; it only opens TranCon so BeginTransaction can run
        ' on it.
        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from InventoryTrans where 1=2", TranCon)
        If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()
        MainForm.StrSqlT.Connection.Open()
        MainForm.StrSqlT.ExecuteNonQuery()
        Dim StockTran As SqlTransaction
        StockTran = TranCon.BeginTransaction

        SN = 1
        ' chlnno stays 1, so every posting uses 1 in BillNo and RecIssNo.
        Dim chlnno As Long = 1
        ' Remains 1 when BControl has no row or a null RefNo; otherwise it is RefNo plus one, for
        ' example RefNo 41 gives 42.
        Dim ALLBillNo As Double = 1
        Dim YearControl As String = ""
        MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", HeadMainCon)
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()

        MainForm.RSS = MainForm.StrSql.ExecuteReader

        If MainForm.RSS.Read = True Then
            If Not MainForm.RSS("RefNo") Is DBNull.Value Then ALLBillNo = ((MainForm.RSS("RefNo"))) + 1
            ' Empty when the column is null or blank; it is embedded in BillNo and stored in its
            ' own column.
            YearControl = IIf((MainForm.RSS("YearControl") & "") = "", "", MainForm.RSS("YearControl"))
        End If
        If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()


        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from DPurchase", TranCon)
        MainForm.StrSqlT.Transaction = StockTran
        ' The counter update runs inside StockTran, so a rollback also undoes the RefNo bump. The
        ' new text replaces the DPurchase text before execution.
        MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & (ALLBillNo)
        MainForm.StrSqlT.ExecuteNonQuery()

        ' Each entry ends in a comma except the final "de" pair, so any added column needs
        ' matching lines in both lists.
        StrColumn = "CusCode,"
        StrInsert = "0,"

        StrColumn = StrColumn & "Procode,"
        StrInsert = StrInsert & Val(TxtProcode.Text) & ","

        StrColumn = StrColumn & "TranDate,"
        ' Dates go in as dd/MMM/yyyy text. TranDate and InvDate are always written; BillDate only
        ' when the picker's checkbox is checked.
        StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

        If DtpBillDate.Checked = True Then
            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
        End If
        StrColumn = StrColumn & "InvDate,"
        StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

        StrColumn = StrColumn & "BillNo,"
        ' Counter "X`C1", YearControl "Y" and branch "B`3" give "PUC11-Y3": prefix, counter code,
        ' chlnno, dash, YearControl, branch number.
        StrInsert = StrInsert & "'PU" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(chlnno) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

        StrColumn = StrColumn & "InvoiceNo,"
        StrInsert = StrInsert & "'OPSTK',"

        StrColumn = StrColumn & "SubCode,"
        StrInsert = StrInsert & Val(lblSubcode.Text) & ","


        StrColumn = StrColumn & "Pieces,"
        ' Stores the size of the difference with one decimal; opening 8 and stock 10 give -2,
        ' written as "2.0".
        If Val(Val(TxtOpStk.Text) - Val(TxtStock.Text)) < 0 Then
            StrInsert = StrInsert & Format(Val(Val(TxtOpStk.Text) - Val(TxtStock.Text)) * (-1), "0.0") & ","
        Else
            StrInsert = StrInsert & Format(Val(Val(TxtOpStk.Text) - Val(TxtStock.Text)), "0.0") & ","
        End If


        StrColumn = StrColumn & "Active,"
        StrInsert = StrInsert & "'Y',"

        StrColumn = StrColumn & "EanCode,"
        StrInsert = StrInsert & "'" & Replace(Trim(TxtEanCode.Text), "'", "''") & "',"

        StrColumn = StrColumn & "MRP,"
        ' Rates are written with two decimals; the percentage columns below are fixed at 0.
        StrInsert = StrInsert & Format(Val(TxtMRPR.Text), "0.00") & ","

        StrColumn = StrColumn & "SalRate,"
        StrInsert = StrInsert & Format(Val(TxtSalRateR.Text), "0.00") & ","

        StrColumn = StrColumn & "PurRate,"
        StrInsert = StrInsert & Format(Val(TxtPurRateR.Text), "0.00") & ","

        StrColumn = StrColumn & "WholeSale1,"
        StrInsert = StrInsert & Format(Val(TxtWholeSaleRate1R.Text), "0.00") & ","

        StrColumn = StrColumn & "WholeSale2,"
        StrInsert = StrInsert & Format(Val(TxtWholeSaleRate2R.Text), "0.00") & ","

        StrColumn = StrColumn & "WholeSale3,"
        StrInsert = StrInsert & Format(Val(TxtWholeSaleRate3R.Text), "0.00") & ","

        StrColumn = StrColumn & "WholeSale4,"
        StrInsert = StrInsert & Format(Val(TxtWholeSaleRate4R.Text), "0.00") & ","

        StrColumn = StrColumn & "WholeSale5,"
        StrInsert = StrInsert & Format(Val(TxtWholeSaleRate5R.Text), "0.00") & ","


        StrColumn = StrColumn & "MRPPer,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "SalRatePer,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "WholeSale1Per,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "WholeSale2Per,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "WholeSale3Per,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "WholeSale4Per,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "WholeSale5Per,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "IntLineSet,"
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "RefNo,"
        StrInsert = StrInsert & ALLBillNo & ","

        StrColumn = StrColumn & "RecIssNo,"
        StrInsert = StrInsert & chlnno & ","

        StrColumn = StrColumn & "YearControl,"
        StrInsert = StrInsert & "'" & YearControl & "',"

        StrColumn = StrColumn & "RecIss,"
        ' The sign sets the direction. Opening 8 with stock 10 gives 'R'; 10 with 10 gives 'I', so
        ' a zero difference still posts an 'I' row of 0.0 pieces.
        If Val(Val(TxtOpStk.Text) - Val(TxtStock.Text)) < 0 Then
            StrInsert = StrInsert & "'R',"
        Else
            StrInsert = StrInsert & "'I',"
        End If

        StrColumn = StrColumn & "Remarks,"
        StrInsert = StrInsert & "'OPENING',"


        StrColumn = StrColumn & "updated,"
        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

        StrColumn = StrColumn & "uptime,"
        ' Time parts are joined without padding, for example 9:5:7.
        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

        StrColumn = StrColumn & "upstaff,"
        StrInsert = StrInsert & "" & Val(Trim(MainForm.lblusercode.Text)) & ","

        StrColumn = StrColumn & "Node_Id,"
        StrInsert = StrInsert & "'" & Node_Id & "',"

        StrColumn = StrColumn & "BType,"
        StrInsert = StrInsert & "'PU',"

        StrColumn = StrColumn & "Branch,"
        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

        StrColumn = StrColumn & "de"
        StrInsert = StrInsert & "'N'"
        ' The statement runs on StrSqlT inside StockTran, together with the RefNo update.
        MainForm.StrSqlT.CommandText = "insert into InventoryTrans(" & StrColumn & ") values (" & StrInsert & ")"
        MainForm.StrSqlT.ExecuteNonQuery()
' Reached on error and also by falling through after the insert; an empty Err.Description is
' treated as success and commits.
L1:
        If Trim(Err.Description) <> "" Then
            ' Yes rolls back and restarts at L10; No rolls back and leaves. Clearing
            ' Err.Description keeps a later pass through L1 from seeing the old message.
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                If SN = 1 Then StockTran.Rollback()
                Err.Description = ""
                Resume L10
            Else
                If SN = 1 Then StockTran.Rollback()
                Err.Description = ""
            End If
        Else
            StockTran.Commit()
            MsgBox("Inventory Success")
        End If
    End Sub
    Private Sub CmbProductCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProductCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter forwards the same key arguments to CboTagType_KeyDown, as if the key had been pressed
    ''' there.
    ''' </summary>
    Private Sub CmbProductCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbProductCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTagType_KeyDown(CboTagType, e)
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbProductCounter
                .Items.Clear()
                ' F1 rebuilds the list each time: "ALL`0" first, then each active PCounter row as
                ' "name`code" ordered by name, with null fields as empty text.
                .Items.Add("ALL" & "`" & 0)
                MainForm.StrSql = New SqlClient.SqlCommand("select Counter ProName,counterCode ProCode from PCounter  where isnull(Active,'')<>'N' order by Counter", HeadMainCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read = True
                    .Items.Add(If((MainForm.RSS("ProName") & "") = "", "", Trim(MainForm.RSS("ProName"))) & "`" & IIf((MainForm.RSS("ProCode") & "") = "", "", MainForm.RSS("ProCode")))
                    R = R + 1
                End While
                ' R counts only database rows, yet the selected text is Items(0), the "ALL`0"
                ' entry; with no rows the text is unchanged.
                If R > 0 Then .Text = .Items(0)
            End With
            ' F4 sent to the focused combo opens its dropdown.
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F3 Then
            CmbProductCounter.Focus()
            ' ReturnSet3 is set before FrmPCounter opens. VfrmPCounter stops Show from being
            ' called again once set, and the form's add routine is triggered by calling
            ' CmdAdd_Click directly.
            ReturnSet3 = "TEXTILEITEM"
            MainForm.Picture1.Visible = False
            MainForm.VISIBLES()
            If VfrmPCounter = False Then FrmPCounter.Show()
            VfrmPCounter = True
            FrmPCounter.WindowState = FormWindowState.Normal
            FrmPCounter.CmdAdd_Click(FrmPCounter.CmdAdd, SKClick)
        End If
    End Sub
    ''' <summary>
    ''' Same BackColorSk call as CmbProductCounter_Enter, made when the product combo gains focus.
    ''' </summary>
    Private Sub CboProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
