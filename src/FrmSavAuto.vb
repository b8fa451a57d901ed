''' <summary>
''' Lists savings-scheme entries from SavTran1 in two grids, split by whether their receipt month
''' matches the picked date's month, and posts the rows marked in the first grid as a new
''' instalment. CmdView_Click fills both grids and resets the counters that Msf_KeyDown keeps while
''' rows are marked with Space. cmdSave_Click reads those marks and numbers each row from the stored
''' receipt and reference counters. It then writes the counters back and re-runs the view. The cash
''' counter and user combos are filled with F1 and must be chosen before saving, and cmdImport
''' copies every SavTran1 row into SavTran.
''' </summary>
Public Class FrmSavAuto
    ''' <summary>
    ''' Number of rows currently marked "Y" in Msf; it goes up or down by one on each Space press.
    ''' </summary>
    Dim Coun As Integer
    ''' <summary>
    ''' Msf row count less one, shown in lblcount beside the selection totals.
    ''' </summary>
    Dim WOCoun As Integer
    ''' <summary>
    ''' Running sum of Amount over the marked rows.
    ''' </summary>
    Dim SelAmt As Double

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Coun = 0
        SelAmt = 0
        WOCoun = 0
        lblcount.Text = ""
        Dim TCon As New SqlClient.SqlConnection
        TCon.ConnectionString = TranStr
        TCon.Open()
        Dim SAdp As SqlClient.SqlDataAdapter
        Dim SDsT As DataSet

        Dim Squ As String
        ' Only the month number is compared, not the year, so a March row from any year lands in
        ' the second grid when a March date is picked. The blank Sele column is the mark that
        ' Space toggles.
        Squ = "select distinct ' ' Sele,SavNo,RecDate,RecIssNo,RefNo,No_Ins,Amount from SavTran1 where month(RecDate) <>" & Month(Format(DtpTranDate.Value, "dd/MMM/yyyy"))
        Squ = Squ & " Order by RecDate "
        SAdp = New SqlClient.SqlDataAdapter(Squ, TCon)
        SDsT = New DataSet
        SAdp.Fill(SDsT, "SKSavAU" & Node_Id)
        With Msf
            .DataSource = Nothing
            .DataSource = SDsT.Tables("SKSavAU" & Node_Id)
            ' Less one because cmdSave_Click scans rows 1 to Rows.Count - 1.
            WOCoun = .Rows.Count - 1
        End With


        Squ = "select distinct ' ' Sele,SavNo,RecDate,RecIssNo,RefNo,No_Ins,Amount from SavTran1 where month(RecDate) =" & Month(Format(DtpTranDate.Value, "dd/MMM/yyyy"))
        Squ = Squ & " Order by RecDate "
        SAdp = New SqlClient.SqlDataAdapter(Squ, TCon)
        SDsT = New DataSet
        SAdp.Fill(SDsT, "SKSavAV" & Node_Id)
        With Msf1
            .DataSource = Nothing
            .DataSource = SDsT.Tables("SKSavAV" & Node_Id)
        End With
        ' The grids keep the filled tables after the connection is disposed.
        TCon.Dispose()
        ' Rates come from bullion for the picked date, using the purity values stored in the
        ' parameter table.
        TxtGRate.Text = bullion(Format(DtpTranDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
        TxtSRate.Text = bullion(Format(DtpTranDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
        DtpTranDate.Focus()
    End Sub
    
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            If e.KeyCode = Keys.Space = True Then
                ' A blank mark becomes "Y" and adds the row's Amount; otherwise the mark is
                ' cleared and the Amount subtracted. Two presses on one row leave the totals where
                ' they were.
                If Trim(.Item(.Row, "Sele") & "") = "" Then
                    .Item(.Row, "Sele") = "Y"
                    Coun = Coun + 1
                    SelAmt = SelAmt + Val(.Item(.Row, "Amount") & "")
                Else
                    .Item(.Row, "Sele") = ""
                    Coun = Coun - 1
                    SelAmt = SelAmt - Val(.Item(.Row, "Amount") & "")
                End If
                lblcount.Text = "[ " & WOCoun & "]         Nos [ " & Coun & " ]  Amnount  [ " & SelAmt & " ]"
            End If
        End With
    End Sub

    ''' <summary>
    ''' End stops the whole application, not just this form.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        End
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        With Msf
            Dim DR As SqlClient.SqlDataReader
            Dim Nos As Integer = 1
            Dim RefNo As Double = 1
            ' The code is taken from after the backtick. When there is no backtick, InStr returns
            ' 0, so Mid starts at 1 and checks the whole text.
            If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then
                MsgBox("Invalid CashCounter")
                Exit Sub
            End If
            If Val(Mid(CboUser.Text, InStr(Trim(CboUser.Text), "`") + 1)) <= 0 Then
                MsgBox("Invalid User")
                Exit Sub
            End If
            ' The node written to each row comes from the chosen cash counter's record.
            DR = SKDATA("Select * from CashCounter where CashCounterCode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'", MainCon)
            If DR.Read = True Then
                TxtNode.Text = Trim(DR.Item("Node_ID") & "")
            Else
                MsgBox("Invalid Node_ID")
                Exit Sub
            End If
            TxtGRate.Text = ""
            TxtSRate.Text = ""
            ' Rates are fetched again at save time, and a zero or negative rate stops the save
            ' before anything is written.
            TxtGRate.Text = bullion(Format(DtpTranDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
            TxtSRate.Text = bullion(Format(DtpTranDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
            If Val(TxtGRate.Text) <= 0 Then
                MsgBox("Invalid Gold Rate")
                Exit Sub
            End If
            If Val(TxtSRate.Text) <= 0 Then
                MsgBox("Invalid Silver Rate")
                Exit Sub
            End If
            ' Nos and RefNo stay at 1 when their control rows are missing.
            DR = SKDATA("Select * from Scheme Where SchemeCode=10", MainCon)
            If DR.Read = True Then
                Nos = Val(DR.Item("RecptNo") & "")
            End If

            DR = SKDATA("Select * from BControl", TranCon)
            If DR.Read = True Then
                RefNo = Val(DR.Item("RefNo") & "")
            End If

            ' Both counters rise before each marked row is written, so the first row gets the
            ' stored value plus one. With RecptNo 40, RefNo 100 and three marked rows, the rows
            ' get 41/101, 42/102 and 43/103, and 43 and 103 are saved. Weight is Amount divided by
            ' the gold rate, to three decimals, so Amount 1000 at rate 5000 gives 0.200.
            For I = 1 To .Rows.Count - 1
                If Trim(.Item(I, "Sele") & "") = "Y" Then
                    RefNo = RefNo + 1
                    Nos = Nos + 1
                    If SKCREATE("UpDate SavTran1 Set Node_ID='" & Replace(Trim(TxtNode.Text), "'", "''") & "',CashCounterCode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',UpStaff=" & Val(Mid(CboUser.Text, InStr(Trim(CboUser.Text), "`") + 1)) & ",No_Ins=isnull(No_Ins,0)+1,GRate=" & Val(TxtGRate.Text) & ",SRate=" & Val(TxtSRate.Text) & ",Rate=" & Val(TxtGRate.Text) & ",Weight=" & Format(Val(Val(.Item(I, "Amount") & "") / Val(TxtGRate.Text)), "0.000") & ",RecDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',UpDated='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',RecIssNo=" & Nos & ",RefNo=" & RefNo & " where SavNo='" & Replace(Trim(.Item(I, "SavNo") & ""), "'", "''") & "'", TranCon) = False Then
                        ' A failed update shows a message, but the loop goes on and the numbers it
                        ' used stay consumed.
                        MsgBox("Error")
                    End If

                End If
            Next
            ' With no marked rows, the unchanged counter values are written back.
            If SKCREATE("UpDate BControl set RefNo=" & RefNo, TranCon) = False Then
                MsgBox("Error")
            End If
            If SKCREATE("UpDate Scheme set RecptNo=" & Nos & " where Schemecode=10", MainCon) = False Then
                MsgBox("Error")
            End If
            ' Refreshing reloads both grids and clears the marks and totals.
            CmdView_Click(CmdView, SKClick)
        End With
    End Sub


    Private Sub cmdImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        Dim FieldsStr As String = ""
        ' The same column list is used for the insert and the select, so SavTran1 must have every
        ' listed column. No filter is applied, so each click copies all rows again.
        FieldsStr = FetchCol("SavTran", "", TranCon, 1)
        If SKCREATE("Insert into SavTran(" & FieldsStr & ") select " & FieldsStr & " from SavTran1 ", TranCon) = False Then
            MsgBox("Error")
            Exit Sub
        Else
            MsgBox("Success")
        End If
        DtpTranDate.Focus()
    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter

    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 loads cash counters whose Active is not 'N', with a null Active counted as
            ' active.
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' ", MainCon, "")
        End If
    End Sub

    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged
    End Sub

    Private Sub CboUser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboUser.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' Lists operators that are active and not flagged de = 'Y'.
            CboUser = FillComboBox(CboUser, "select OperName Name,Oper_Code Code from Operator where isnull(Active,'')<>'N' and isnull(de,'')<>'Y' ", MainCon, "")
        End If
    End Sub

    Private Sub CboUser_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboUser.SelectedIndexChanged
        
    End Sub
End Class
