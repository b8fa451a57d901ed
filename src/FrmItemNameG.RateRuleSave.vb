' Saves a new rate row for the item on this form and reprices every rate row that shares its
' subcode. save1 first checks the form's fields. It then reads the active SubRateMaster row for
' the product code, which picks percentage or fixed-amount markups. Those markups are copied into
' the rate boxes, and any that would price below the purchase rate is rejected. One transaction
' then inserts a RateMaster row and recalculates MRP, sale and wholesale rates for every active
' RateMaster row of that subcode that has a nonzero purchase rate. When CboTaged starts with Y,
' MRP comes from the sub-rate markup instead of the typed MRP box.
Imports System.Data.SqlClient
Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stops at the first failing check with a message and focus on the field at fault, so nothing
    ''' is written unless every check passes.
    ''' </summary>
    Private Sub save1()
        If Trim(TxtEanCode.Text) = "" Then
            MsgBox("Ean Code is Empty")
            TxtEanCode.Focus()
            Exit Sub
        End If
        ' Val turns blank or non-numeric text into 0, so an empty purchase rate is rejected here
        ' as well as a typed zero.
        If Val(TxtPurRateR.Text) = 0 Then
            MsgBox("Invalid Purchase Rate")
            TxtPurRateR.Focus()
            Exit Sub
        End If
        ' A typed MRP is required only when CboTaged does not start with Y, because in the Y case
        ' MRP is overwritten from SubRateMaster below.
        If UCase(Mid(Trim(CboTaged.Text), 1, 1)) <> "Y" Then
            If Val(TxtMRPR.Text) = 0 Then
                MsgBox("Invalid MRP")
                TxtMRPR.Focus()
                Exit Sub
            End If
        End If
        ' Holds PERCENTAGE or AMOUNT once the sub-rate row is read, and later selects which insert
        ' and update statements run.
        Dim Perornet As String
        Dim Sar1 As SqlDataReader
        ' Only the first row returned is used, and rows marked active N are skipped, so a product
        ' with no active sub-rate row cannot be saved.
        Sar1 = SKDATA("select * from SubRateMaster where isnull(active,'')<>'N' and ProCode=" & Val(TxtProcode.Text), HeadMainCon)
        ' Entmode is set before the lookup result is checked, so it stays 1 even when a later
        ' check exits.
        Entmode = 1
        If Sar1.Read = True Then
            ' Appending an empty string turns a database null into empty text, so Val reads a
            ' missing column as 0 and a null PerAmt falls to the AMOUNT branch.
            If UCase(Trim(Sar1.Item("PerAmt") & "")) = "P" Then
                Perornet = "PERCENTAGE"
                If UCase(Mid(Trim(CboTaged.Text), 1, 1)) = "Y" Then
                    ' In the Y case the MRP box is replaced by the sub-rate MRP percentage, so the
                    ' box holds a percent, not a price, from here on.
                    TxtMRPR.Text = Val(Sar1.Item("MRPPER") & "")
                    ' This test is true only when the percentage is negative: purchase 200 with
                    ' MRP percent -10 gives 200 + (-20) = 180, and 200 > 180 rejects the save.
                    If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(Val(TxtPurRateR.Text) * Val(Val(TxtMRPR.Text) / 100))) Then
                        MsgBox("MRP Decrease PurRate")
                        Exit Sub
                    End If
                Else
                    ' Without a Y tag the typed MRP is an absolute price and must be at least the
                    ' purchase rate; an equal value passes.
                    If Val(TxtPurRateR.Text) > Val(TxtMRPR.Text) Then
                        MsgBox("MRP Decrease PurRate")
                        Exit Sub
                    End If
                End If
                ' The sale and five wholesale boxes are overwritten with markup percentages from
                ' the sub-rate row, and they keep these values even if a later check exits.
                TxtSalRateR.Text = Val(Sar1.Item("SALRATEPER") & "")
                TxtWholeSaleRate1R.Text = Val(Sar1.Item("WHOLESALE1PER") & "")
                TxtWholeSaleRate2R.Text = Val(Sar1.Item("WHOLESALE2PER") & "")
                TxtWholeSaleRate3R.Text = Val(Sar1.Item("WHOLESALE3PER") & "")
                TxtWholeSaleRate4R.Text = Val(Sar1.Item("WHOLESALE4PER") & "")
                TxtWholeSaleRate5R.Text = Val(Sar1.Item("WHOLESALE5PER") & "")
                ' As with MRP, each of these six checks fails only for a negative markup, for
                ' example purchase 100 with sale percent -5 giving 95.
                If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(Val(TxtPurRateR.Text) * Val(Val(TxtSalRateR.Text) / 100))) Then
                    MsgBox("SALRATE Decrease PurRate")
                    Exit Sub
                End If
                If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(Val(TxtPurRateR.Text) * Val(Val(TxtWholeSaleRate1R.Text) / 100))) Then
                    MsgBox("CASH RATE Decrease PurRate")
                    Exit Sub
                End If
                If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(Val(TxtPurRateR.Text) * Val(Val(TxtWholeSaleRate2R.Text) / 100))) Then
                    MsgBox("CREDIT RATE Decrease PurRate")
                    Exit Sub
                End If
                If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(Val(TxtPurRateR.Text) * Val(Val(TxtWholeSaleRate3R.Text) / 100))) Then
                    MsgBox("FUNCTION RATE Decrease PurRate")
                    Exit Sub
                End If
                If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(Val(TxtPurRateR.Text) * Val(Val(TxtWholeSaleRate4R.Text) / 100))) Then
                    MsgBox("STAFF RATE Decrease PurRate")
                    Exit Sub
                End If
                If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(Val(TxtPurRateR.Text) * Val(Val(TxtWholeSaleRate5R.Text) / 100))) Then
                    MsgBox("COMMISSION RATE Decrease PurRate")
                    Exit Sub
                End If
            Else
                Perornet = "AMOUNT"
                If UCase(Mid(Trim(CboTaged.Text), 1, 1)) = "Y" Then
                    ' In the AMOUNT branch the Y case puts a fixed MRP markup into the MRP box,
                    ' which is added to the purchase rate rather than compared with it.
                    TxtMRPR.Text = Val(Sar1.Item("MRPAMT") & "")
                    ' True only for a negative amount: purchase 80 with MRP amount -5 gives 75 and
                    ' rejects the save.
                    If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(TxtMRPR.Text)) Then
                        MsgBox("MRP Decrease PurRate")
                        Exit Sub
                    End If
                Else
                    If Val(TxtPurRateR.Text) > Val(TxtMRPR.Text) Then
                        MsgBox("MRP Decrease PurRate")
                        Exit Sub
                    End If
                End If
                ' Fixed markups from the sub-rate row replace the rate boxes, one amount per rate
                ' level.
                TxtSalRateR.Text = Val(Sar1.Item("SALRATEAMT") & "")
                TxtWholeSaleRate1R.Text = Val(Sar1.Item("WHOLESALE1AMT") & "")
                TxtWholeSaleRate2R.Text = Val(Sar1.Item("WHOLESALE2AMT") & "")
                TxtWholeSaleRate3R.Text = Val(Sar1.Item("WHOLESALE3AMT") & "")
                TxtWholeSaleRate4R.Text = Val(Sar1.Item("WHOLESALE4AMT") & "")
                TxtWholeSaleRate5R.Text = Val(Sar1.Item("WHOLESALE5AMT") & "")
                ' Each check here fails only when the fixed markup is negative, for example
                ' purchase 40 plus -2 giving 38.
                If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(TxtSalRateR.Text)) Then
                    MsgBox("SALRATE Decrease PurRate")
                    Exit Sub
                End If
                If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(TxtWholeSaleRate1R.Text)) Then
                    MsgBox("CASH RATE Decrease PurRate")
                    Exit Sub
                End If
                If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(TxtWholeSaleRate2R.Text)) Then
                    MsgBox("CREDIT RATE Decrease PurRate")
                    Exit Sub
                End If
                If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(TxtWholeSaleRate3R.Text)) Then
                    MsgBox("FUNCTION RATE Decrease PurRate")
                    Exit Sub
                End If
                If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(TxtWholeSaleRate4R.Text)) Then
                    MsgBox("STAFF RATE Decrease PurRate")
                    Exit Sub
                End If
                If Val(TxtPurRateR.Text) > Val(Val(TxtPurRateR.Text) + Val(TxtWholeSaleRate5R.Text)) Then
                    MsgBox("COMMISSION RATE Decrease PurRate")
                    Exit Sub
                End If
            End If
        Else
            ' Without an active sub-rate row there is no markup to apply, so the save stops before
            ' any connection is opened.
            MsgBox("SUB DIVISION RATE MASTER INVALID")
            Exit Sub
        End If
        ' The error handler covers only the database work from here on; the validation and the
        ' SubRateMaster read above run outside it.
        On Error GoTo ErrHand
        Dim con As SqlConnection
        con = New SqlConnection(HeadMainStr)
        Dim cmd As New SqlCommand
        Dim tran As SqlTransaction
        ' One captured time stamps both the insert and the update, so both carry the same date and
        ' time.
        Dim SaveNow As DateTime = Now
        con.Open()
        Dim Sar As SqlDataReader
        ' This reader is closed before the transaction starts, because a connection with an open
        ' reader will not accept further commands.
        cmd = New SqlCommand("Select * from sysobjects", con)
        Sar = cmd.ExecuteReader
        If Sar.IsClosed = False Then Sar.Close()
        tran = con.BeginTransaction
        cmd.Transaction = tran
        ' User name and EAN code go in as parameters; every numeric value is concatenated into the
        ' SQL text through Val, so it lands as a number literal.
        cmd.Parameters.AddWithValue("@UserName", Trim(MainForm.LBLUSERNAME.Text))
        cmd.Parameters.AddWithValue("@EanCode", Trim(TxtEanCode.Text))
        If Trim(Perornet) = "PERCENTAGE" Then
            If UCase(Mid(Trim(CboTaged.Text), 1, 1)) <> "Y" Then
                ' Percentage row without Y tag: markups go into the Per columns, every Amt column
                ' and MrpPer are 0, and PerAmt is P. The date is written as dd/MMM/yyyy and the
                ' time as unpadded H:M:S, for example 9:5:7.
                cmd.CommandText = "Insert into RateMaster (PerAmt,MrpAmt,MrpPer,SalRateAmt,SalRatePer,WholeSale1Amt,WholeSale1Per,WholeSale2amt,WholeSale2Per,WholeSale3Amt,WholeSale3Per,WholeSale4Amt,WholeSale4Per,WholeSale5Amt,WholeSale5Per,UpStaff,Updated,Uptime,ProCode,Active,PurRate,SubCode,EanCode) Values(" & "'P'" & "," & 0 & "," & 0 & "," & 0 & "," & Val(TxtSalRateR.Text) & "," & 0 & "," & Val(TxtWholeSaleRate1R.Text) & ",0," & Val(TxtWholeSaleRate2R.Text) & ",0," & Val(TxtWholeSaleRate3R.Text) & ",0," & Val(TxtWholeSaleRate4R.Text) & ",0," & Val(TxtWholeSaleRate5R.Text) & ",@UserName,'" & SaveNow.ToString("dd/MMM/yyyy") & "','" & SaveNow.Hour & ":" & SaveNow.Minute & ":" & SaveNow.Second & "'," & Val(TxtProcode.Text) & "," & "'Y'," & Val(TxtPurRateR.Text) & "," & Val(TxtSubcode.Text) & ",@EanCode) "
                cmd.ExecuteNonQuery()
            Else
                ' Same as the insert above, except that the MRP box, which now holds the sub-rate
                ' MRP percent, is stored in MrpPer.
                cmd.CommandText = "Insert into RateMaster (PerAmt,MrpAmt,MrpPer,SalRateAmt,SalRatePer,WholeSale1Amt,WholeSale1Per,WholeSale2amt,WholeSale2Per,WholeSale3Amt,WholeSale3Per,WholeSale4Amt,WholeSale4Per,WholeSale5Amt,WholeSale5Per,UpStaff,Updated,Uptime,ProCode,Active,PurRate,SubCode,EanCode) Values(" & "'P'" & "," & 0 & "," & Val(TxtMRPR.Text) & "," & 0 & "," & Val(TxtSalRateR.Text) & "," & 0 & "," & Val(TxtWholeSaleRate1R.Text) & ",0," & Val(TxtWholeSaleRate2R.Text) & ",0," & Val(TxtWholeSaleRate3R.Text) & ",0," & Val(TxtWholeSaleRate4R.Text) & ",0," & Val(TxtWholeSaleRate5R.Text) & ",@UserName,'" & SaveNow.ToString("dd/MMM/yyyy") & "','" & SaveNow.Hour & ":" & SaveNow.Minute & ":" & SaveNow.Second & "'," & Val(TxtProcode.Text) & "," & "'Y'," & Val(TxtPurRateR.Text) & "," & Val(TxtSubcode.Text) & ",@EanCode) "
                cmd.ExecuteNonQuery()
            End If
        Else
            If UCase(Mid(Trim(CboTaged.Text), 1, 1)) <> "Y" Then
                ' Amount row without Y tag: markups go into the Amt columns, every Per column is
                ' 0, MrpAmt is 0, and PerAmt is A.
                cmd.CommandText = "Insert into RateMaster (PerAmt,MrpAmt,MrpPer,SalRateAmt,SalRatePer,WholeSale1Amt,WholeSale1Per,WholeSale2amt,WholeSale2Per,WholeSale3Amt,WholeSale3Per,WholeSale4Amt,WholeSale4Per,WholeSale5Amt,WholeSale5Per,UpStaff,Updated,Uptime,ProCode,Active,PurRate,SubCode,EanCode) Values(" & "'A'" & "," & 0 & "," & 0 & "," & Val(TxtSalRateR.Text) & "," & 0 & "," & Val(TxtWholeSaleRate1R.Text) & ",0," & Val(TxtWholeSaleRate2R.Text) & ",0," & Val(TxtWholeSaleRate3R.Text) & ",0," & Val(TxtWholeSaleRate4R.Text) & ",0," & Val(TxtWholeSaleRate5R.Text) & "," & 0 & ",@UserName,'" & SaveNow.ToString("dd/MMM/yyyy") & "','" & SaveNow.Hour & ":" & SaveNow.Minute & ":" & SaveNow.Second & "'," & Val(TxtProcode.Text) & "," & "'Y'," & Val(TxtPurRateR.Text) & "," & Val(TxtSubcode.Text) & ",@EanCode) "
                cmd.ExecuteNonQuery()
            Else
                ' Amount row with Y tag: the fixed MRP markup from the sub-rate row is stored in
                ' MrpAmt and MrpPer is 0.
                cmd.CommandText = "Insert into RateMaster (PerAmt,MrpAmt,MrpPer,SalRateAmt,SalRatePer,WholeSale1Amt,WholeSale1Per,WholeSale2amt,WholeSale2Per,WholeSale3Amt,WholeSale3Per,WholeSale4Amt,WholeSale4Per,WholeSale5Amt,WholeSale5Per,UpStaff,Updated,Uptime,ProCode,Active,PurRate,SubCode,EanCode) Values(" & "'A'" & "," & Val(TxtMRPR.Text) & "," & 0 & "," & Val(TxtSalRateR.Text) & "," & 0 & "," & Val(TxtWholeSaleRate1R.Text) & ",0," & Val(TxtWholeSaleRate2R.Text) & ",0," & Val(TxtWholeSaleRate3R.Text) & ",0," & Val(TxtWholeSaleRate4R.Text) & ",0," & Val(TxtWholeSaleRate5R.Text) & ",0," & "@UserName,'" & SaveNow.ToString("dd/MMM/yyyy") & "','" & SaveNow.Hour & ":" & SaveNow.Minute & ":" & SaveNow.Second & "'," & Val(TxtProcode.Text) & "," & "'Y'," & Val(TxtPurRateR.Text) & "," & Val(TxtSubcode.Text) & ",@EanCode) "
                cmd.ExecuteNonQuery()
            End If
        End If
        ' The update covers every active row of the subcode, not just the one just inserted, so
        ' earlier rows are repriced with their own stored markups and purchase rates. Transfered
        ' is also cleared on each of them.
        If Trim(Perornet) = "PERCENTAGE" Then
            If UCase(Mid(Trim(CboTaged.Text), 1, 1)) <> "Y" Then
                ' Every row of the subcode gets the typed MRP. Each rate is the purchase rate plus
                ' its percent rounded to 2 places, then rounded to 1 place: 83.40 at 10 percent
                ' gives 8.34, then 91.74, stored as 91.7.
                cmd.CommandText = "update RateMaster set Transfered='',MRP=" & Val(TxtMRPR.Text) & ",SalRate=round(purrate+(round(purrate*(salrateper/100),2)),1),WholeSale1=round(purrate+(round(purrate*(WholeSale1per/100),2)),1),WholeSale2=round(purrate+(round(purrate*(WholeSale2per/100),2)),1),WholeSale3=round(purrate+(round(purrate*(WholeSale3per/100),2)),1),WholeSale4=round(purrate+(round(purrate*(WholeSale4per/100),2)),1),WholeSale5=round(purrate+(round(purrate*(WholeSale5per/100),2)),1),Edistaff=@UserName,Edidated='" & SaveNow.ToString("dd/MMM/yyyy") & "',Editime='" & SaveNow.Hour & ":" & SaveNow.Minute & ":" & SaveNow.Second & "' where SubCode=" & Val(TxtSubcode.Text) & " and isnull(active,'')<>'N' and isnull(purrate,0)<>0 "
                cmd.ExecuteNonQuery()
            Else
                ' Here MRP is derived in the same way from each row's MrpPer instead of taken from
                ' the form.
                cmd.CommandText = "update RateMaster set Transfered='',MRP=round(purrate+(round(purrate*(mrpper/100),2)),1),SalRate=round(purrate+(round(purrate*(salrateper/100),2)),1),WholeSale1=round(purrate+(round(purrate*(WholeSale1per/100),2)),1),WholeSale2=round(purrate+(round(purrate*(WholeSale2per/100),2)),1),WholeSale3=round(purrate+(round(purrate*(WholeSale3per/100),2)),1),WholeSale4=round(purrate+(round(purrate*(WholeSale4per/100),2)),1),WholeSale5=round(purrate+(round(purrate*(WholeSale5per/100),2)),1),Edistaff=@UserName,Edidated='" & SaveNow.ToString("dd/MMM/yyyy") & "',Editime='" & SaveNow.Hour & ":" & SaveNow.Minute & ":" & SaveNow.Second & "' where SubCode=" & Val(TxtSubcode.Text) & " and isnull(active,'')<>'N' and isnull(purrate,0)<>0 "
                cmd.ExecuteNonQuery()
            End If
        Else
            If UCase(Mid(Trim(CboTaged.Text), 1, 1)) <> "Y" Then
                ' Amount mode adds the stored fixed markup to each row's purchase rate and rounds
                ' to 1 place, for example 50.23 plus 4 giving 54.2. MRP is again the typed value.
                cmd.CommandText = "update RateMaster set Transfered='',MRP=" & Val(TxtMRPR.Text) & ",SalRate=round(purrate+salrateamt,1),WholeSale1=round(purrate+WholeSale1amt,1),WholeSale2=round(purrate+WholeSale2amt,1),WholeSale3=round(purrate+WholeSale3amt,1),WholeSale4=round(purrate+WholeSale4amt,1),WholeSale5=round(purrate+WholeSale5amt,1),Edistaff=@UserName,Edidated='" & SaveNow.ToString("dd/MMM/yyyy") & "',Editime='" & SaveNow.Hour & ":" & SaveNow.Minute & ":" & SaveNow.Second & "' where SubCode=" & Val(TxtSubcode.Text) & " and isnull(active,'')<>'N' and isnull(purrate,0)<>0 "
                cmd.ExecuteNonQuery()
            Else
                ' MRP is also derived here, as purchase rate plus MrpAmt rounded to 1 place.
                cmd.CommandText = "update RateMaster set Transfered='',MRP=round(purrate+mrpamt,1),SalRate=round(purrate+salrateamt,1),WholeSale1=round(purrate+WholeSale1amt,1),WholeSale2=round(purrate+WholeSale2amt,1),WholeSale3=round(purrate+WholeSale3amt,1),WholeSale4=round(purrate+WholeSale4amt,1),WholeSale5=round(purrate+WholeSale5amt,1),Edistaff=@UserName,Edidated='" & SaveNow.ToString("dd/MMM/yyyy") & "',Editime='" & SaveNow.Hour & ":" & SaveNow.Minute & ":" & SaveNow.Second & "' where SubCode=" & Val(TxtSubcode.Text) & " and isnull(active,'')<>'N' and isnull(purrate,0)<>0 "
                cmd.ExecuteNonQuery()
            End If
        End If
' The success path falls through to this label, so an empty error description is how the code
' tells success from failure.
ErrHand:
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description)
            ' tran can still be Nothing if the failure happened before the transaction began, such
            ' as when opening the connection.
            If Not tran Is Nothing Then tran.Rollback()
            CmdSave.Focus()
        Else
            ' Commit only after both the insert and the repricing update succeed, so the new row
            ' and the repriced rows are saved together.
            tran.Commit()
            CmdSave.Enabled = False
            ' The save button is disabled and CmdAdd_Click is called with E1, so the form moves on
            ' to a new entry.
            CmdAdd_Click(CmdAdd, E1)
        End If
        ' The connection is closed on both the success and the failure path.
        If Not con Is Nothing Then con.Close()
    End Sub
End Class
