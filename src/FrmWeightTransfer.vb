' Records vehicle weighings from a serial-port scale in two passes and lists the saved weighings
' for printing or spreadsheet export. The operator picks a cash counter and branch, then enters a
' vehicle and optionally a material. The vehicle lookups decide whether an open record already
' holds the empty weight, so that only the load weight is still needed. Weights are entered only
' by pressing F3, which calls FillWeight. The save handler either inserts a new VehicleWeightTrans
' row numbered from the BControl counters or completes the open row, inside one transaction, and
' then resets the form through CmdExit_Click. Every transaction query builds its database name
' from a literal prefix plus the last four characters of TRANDB.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Public Class FrmWeightTransfer
    ''' <summary>
    ''' Resets the form and re-runs cash counter and branch selection; both form load and a
    ''' successful save rely on this handler as the common reset path.
    ''' </summary>
    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        FrameView.Visible = False
        ' A single loaded counter is chosen automatically, so the operator is not asked when there
        ' is no choice to make.
        If CboCashCounter.Items.Count = 1 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        End If
        If Trim(CboCashCounter.Text) = "" Then
            ' When the combo is still blank, it is refilled with the active counters for this
            ' node; only when exactly one comes back can selection continue without the operator.
            CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
                ' Calls the key handler directly so the branch lookup runs as if Enter had been
                ' pressed on the counter.
                CboCashCounter_KeyDown(CboCashCounter, E1)
            Else
                MsgBox("More than Cash Counters Exist")
                CboCashCounter.Focus()
            End If
        Else
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
        ' Clearing here also restamps TxtTime, which later becomes the EmptyDate and LoadDate time
        ' of the next save.
        cls()
        CboVehicle.Text = ""
        CboSubProName.Text = ""
        CboVehicle.Focus()
    End Sub

    Private Sub FrmWeightTransfer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' On close, the main form's picture is shown again and ViewSet is called.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmWeightTransfer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SKTimer.Enabled = True
        ' The scale port comes from the WEIGHTTRANSFERPORT parameter in upper case, with COM3 used
        ' when the parameter is blank.
        TxtPort.Text = UCase(Trim(SKPARAMCONTROL("WEIGHTTRANSFERPORT", "ParamText")))
        If Trim(TxtPort.Text) = "" Then TxtPort.Text = "COM3"
        ' Clicking Exit here runs the same reset and counter/branch selection that follows each
        ' save.
        CmdExit.PerformClick()
    End Sub

    Private Sub SKTimer_Tick(sender As Object, e As EventArgs) Handles SKTimer.Tick

    End Sub
    ''' <summary>
    ''' Clears the weight fields and records the clear time. This time, not the time of saving, is
    ''' what the save writes into the empty and load timestamps.
    ''' </summary>
    Private Sub cls()
        TxtTime.Text = Now.ToString("hh:mm:ss tt")
        TxtEmptyWeight.Text = ""
        TxtLoadWeight.Text = ""
        TxtNetWeight.Text = ""
        ' Formatting to a day-only string and assigning it back drops any time-of-day part from
        ' the transaction date.
        DtpTranDate.Value = Format(DtpTranDate.Value, "dd/MMM/yyyy")
    End Sub

    Private Sub CboVehicle_Enter(sender As Object, e As EventArgs) Handles CboVehicle.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter resolves the vehicle's weighing state in three steps. First it looks for an open
    ''' record (not deleted, not adjusted, load weight still 0), which means only the load remains.
    ''' Failing that, it reuses the empty weight of the vehicle's most recent weighing. Otherwise
    ''' the empty weight must be taken fresh. F1 refills the list with every vehicle that has an
    ''' undeleted record.
    ''' </summary>
    Private Sub CboVehicle_KeyDown(sender As Object, e As KeyEventArgs) Handles CboVehicle.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboVehicle.Text) = "" Then MsgBox("Invalid VehicleNo") : Exit Sub
            cls()
            Dim sdr As SqlDataReader
            ' The database name is the prefix followed by the last four characters of TRANDB; for
            ' example, a trimmed TRANDB of "XYZ1234" has length 7, so Mid(..., 4) yields "1234".
            sdr = SKDATA("Select * from SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.VehicleWeightTrans where VehicleNo='" & Replace(Trim(CboVehicle.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(LoadWeight,0)=0 and isnull(Adjt,'')<>'Y' ", BackCon)
            If sdr.Read Then
                TxtEmptyWeight.Text = Format(Val(sdr("EmptyWeight") & ""), "0.000") : TxtEmptyWeight.Enabled = False : TxtLoadWeight.Enabled = True : TxtLoadWeight.Focus()
            Else
                ' Ordering by RDate and then Rno in descending order makes the first row read the
                ' vehicle's latest weighing with a nonzero empty weight.
                sdr = SKDATA("Select * from SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.VehicleWeightTrans where VehicleNo='" & Replace(Trim(CboVehicle.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(EmptyWeight,0)<>0 Order by RDate Desc, Rno Desc ", BackCon)
                If sdr.Read = True Then
                    TxtEmptyWeight.Text = Format(Val(sdr("EmptyWeight") & ""), "0.000") : TxtEmptyWeight.Enabled = False : TxtLoadWeight.Enabled = True : TxtLoadWeight.Focus()
                Else
                    ' With no earlier weight on file, only the empty weight field is enabled,
                    ' forcing the empty pass first.
                    TxtEmptyWeight.Enabled = True : TxtLoadWeight.Enabled = False : TxtEmptyWeight.Focus()
                End If

            End If
        End If
        If e.KeyCode = Keys.F1 Then
            CboVehicle = FillComboBoxNormal(CboVehicle, "Select distinct VehicleNo Name from SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.VehicleWeightTrans where isnull(De,'')<>'Y' order by Name", TranCon, "")
        End If
    End Sub

    Private Sub CboVehicle_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CboVehicle.KeyPress
        ' Upper-cases each typed character so vehicle numbers are stored and matched in one case.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CboVehicle_Leave(sender As Object, e As EventArgs) Handles CboVehicle.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Sets the background of any control passed in, through late binding: pattern 1 gives yellow
    ''' (used on Enter), 2 gives transparent, and any other value gives white (used on Leave).
    ''' </summary>
    Public Sub BackColorSk(Str As Object, Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Yellow
        Else
            If Pattern = 2 Then
                Str.backcolor = Color.Transparent
            Else
                Str.backcolor = Color.White
            End If
        End If
    End Sub

    Private Sub CboSubProName_Enter(sender As Object, e As EventArgs) Handles CboSubProName.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Like the vehicle lookup, but the open record must also match the SubCode of the first
    ''' SubProduct whose name equals the typed material. There is no fallback to an earlier empty
    ''' weight. F1 lists active sales materials sorted by SOrder and then name.
    ''' </summary>
    Private Sub CboSubProName_KeyDown(sender As Object, e As KeyEventArgs) Handles CboSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSubProName.Text) = "" Then MsgBox("Invalid Meterial") : Exit Sub
            cls()
            Dim sdr As SqlDataReader
            sdr = SKDATA("Select * from SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.VehicleWeightTrans where VehicleNo='" & Replace(Trim(CboVehicle.Text), "'", "''") & "'" & " and SubCode=(Select Top 1 SubCode from " & MAINDB & ".Dbo.SubProduct where SubProname='" & Replace(Trim(CboSubProName.Text), "'", "''") & "') and isnull(de,'')<>'Y' and isnull(LoadWeight,0)=0 and isnull(Adjt,'')<>'Y' ", BackCon)
            If sdr.Read = True Then
                TxtEmptyWeight.Text = Format(Val(sdr("EmptyWeight") & ""), "0.000") : TxtEmptyWeight.Enabled = False : TxtLoadWeight.Enabled = True : TxtLoadWeight.Focus()
            Else
                TxtEmptyWeight.Enabled = True : TxtLoadWeight.Enabled = False : TxtEmptyWeight.Focus()
            End If
        End If
        If e.KeyCode = Keys.F1 Then
            CboSubProName = FillComboBoxNormal(CboSubProName, "Select SubProName Name from Subproduct S where isnull(Active,'')<>'N' and isnull(Sales,'')='Y' order by SOrder,SubProName", MainCon, "")
        End If
    End Sub

    ''' <summary>
    ''' Leaving the material box repeats the material-filtered lookup without moving focus, so the
    ''' enabled weight field still reflects the vehicle and material pair.
    ''' </summary>
    Private Sub CboSubProName_Leave(sender As Object, e As EventArgs) Handles CboSubProName.Leave
        BackColorSk(sender, 0)
        cls()
        Dim sdr As SqlDataReader
        sdr = SKDATA("Select * from SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.VehicleWeightTrans where VehicleNo='" & Replace(Trim(CboVehicle.Text), "'", "''") & "'" & " and SubCode=(Select Top 1 SubCode from " & MAINDB & ".Dbo.SubProduct where SubProname='" & Replace(Trim(CboSubProName.Text), "'", "''") & "') and isnull(de,'')<>'Y' and isnull(LoadWeight,0)=0 and isnull(Adjt,'')<>'Y' ", BackCon)
        If sdr.Read = True Then
            TxtEmptyWeight.Text = Format(Val(sdr("EmptyWeight") & ""), "0.000") : TxtEmptyWeight.Enabled = False : TxtLoadWeight.Enabled = True
        Else
            TxtEmptyWeight.Enabled = True : TxtLoadWeight.Enabled = False
        End If
    End Sub

    Private Sub CboSubProName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSubProName.SelectedIndexChanged

    End Sub

    Private Sub TxtEmptyWeight_Enter(sender As Object, e As EventArgs) Handles TxtEmptyWeight.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Reads whatever the scale has sent so far and extracts the number between the "WN" and "KG"
    ''' markers. The result is 0 when either marker is missing from the buffered text.
    ''' </summary>
    Private Function FillWeight() As Double
        FillWeight = 0
        TxtDetails.Text = ""
        With SKSerialPort
            ' The port is opened lazily at 9600 baud on first use and then stays open for later
            ' reads.
            If (Not (.IsOpen())) Then

                .PortName = TxtPort.Text
                .BaudRate = 9600

                .Open()
            End If
            ' ReadExisting returns only the bytes already buffered, so a reading depends on the
            ' scale having transmitted before F3 is pressed.
            TxtDetails.AppendText(SKSerialPort.ReadExisting)

            If InStr(UCase(Trim(TxtDetails.Text)), "KG") > 0 And InStr(UCase(Trim(TxtDetails.Text)), "WN") > 0 Then
                ' The length argument is the position of "KG" minus 3. For "WN1234.5KG", "WN" is
                ' at 1 and "KG" at 9, so Mid starts at 3 and takes 6 characters, giving "1234.5".
                TxtDetails.Text = Mid(Trim(TxtDetails.Text), InStr(UCase(Trim(TxtDetails.Text)), "WN") + 2, InStr(UCase(Trim(TxtDetails.Text)), "KG") - 3)
                ' Formatting to three decimals yields a string that is converted back to Double on
                ' return, so "1234.500" returns 1234.5.
                FillWeight = Format(Val(TxtDetails.Text), "0.000")
            End If
        End With
    End Function
    ''' <summary>
    ''' Only F3 changes this field, by reading the scale. Together with the KeyPress handler that
    ''' swallows every character, the empty weight cannot be typed by hand.
    ''' </summary>
    Private Sub TxtEmptyWeight_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtEmptyWeight.KeyDown
        If e.KeyCode = Keys.F3 Then
            TxtEmptyWeight.Text = FillWeight()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtEmptyWeight_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtEmptyWeight.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtEmptyWeight_Leave(sender As Object, e As EventArgs) Handles TxtEmptyWeight.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEmptyWeight_TextChanged(sender As Object, e As EventArgs) Handles TxtEmptyWeight.TextChanged

    End Sub

    Private Sub TxtLoadWeight_Enter(sender As Object, e As EventArgs) Handles TxtLoadWeight.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F3 reads the load from the scale and Enter just recomputes the net. For example, a load of
    ''' 15250 and an empty weight of 6000 give a net of "9250.000". Typed characters are discarded
    ''' by the KeyPress handler.
    ''' </summary>
    Private Sub TxtLoadWeight_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtLoadWeight.KeyDown
        If e.KeyCode = Keys.F3 Then
            TxtLoadWeight.Text = FillWeight()
            TxtNetWeight.Text = Format(Val(TxtLoadWeight.Text) - Val(TxtEmptyWeight.Text), "0.000")
        ElseIf e.KeyCode = Keys.Enter Then
            TxtNetWeight.Text = Format(Val(TxtLoadWeight.Text) - Val(TxtEmptyWeight.Text), "0.000")
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtLoadWeight_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtLoadWeight.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtLoadWeight_Leave(sender As Object, e As EventArgs) Handles TxtLoadWeight.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLoadWeight_TextChanged(sender As Object, e As EventArgs) Handles TxtLoadWeight.TextChanged

    End Sub

    ''' <summary>
    ''' Saves one weighing. A vehicle without an open record gets a new row, which may still have a
    ''' load weight of 0 so that it stays open for the second pass. A vehicle with an open record
    ''' has that row's load weight and load date filled in.
    ''' </summary>
    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click
        Dim ST As Boolean : ST = False
        If Val(TxtEmptyWeight.Text) <= 0 Then MsgBox("Invalid Empty Weight") : Exit Sub
        ' A load weight of 0 is allowed, because it means that only the empty pass is being saved
        ' now.
        If Val(TxtLoadWeight.Text) > 0 And (Val(TxtEmptyWeight.Text) > Val(TxtLoadWeight.Text)) Then MsgBox("Empty Weight Exceed Load Weight") : Exit Sub
        If Trim(CboVehicle.Text) = "" Then MsgBox("Invalid VehicleNo") : CboVehicle.Focus() : Exit Sub
        DtpTranDate.Value = Format(DtpTranDate.Value, "dd/MMM/yyyy")
        ' The date is compared after its time has been stripped, against the main form's server
        ' date.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            Exit Sub
        End If
        ' The branch code is the text after the backquote. For "Main`3", InStr finds position 5
        ' and Mid from 6 gives "3". Without a backquote, InStr returns 0 and the whole text is
        ' passed to Val.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        ' An empty cash counter code ends the save silently, with no message.
        If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then Exit Sub

        Dim VehicleEnqNo As String
        Dim VehiclepassNo As Long
        Dim RefNo As String
        VehicleEnqNo = "" : VehiclepassNo = 0 : RefNo = ""
        MsgReturn = "Yes"
        If MsgReturn = "Yes" Then
            Dim SKDate As String = ""
            On Error GoTo L0
            Dim Wf As Integer = 0
            On Error GoTo 0
            Dim SRrefNo As Long
            Dim SRIssRecNo As Double
            Dim YearCode As String : YearCode = ""
            SRrefNo = 1 : SRIssRecNo = 1
            Dim sdr As SqlDataReader
            ' The next numbers are the stored BControl counters plus one, defaulting to 1 when a
            ' counter is null or the table has no row.
            sdr = SKDATA("Select * from BControl", TranCon)
            If sdr.Read = True Then
                If sdr("RefNo") IsNot DBNull.Value Then SRIssRecNo = sdr("RefNo") + 1
                If sdr("DCEmptyNo") IsNot DBNull.Value Then SRrefNo = sdr("DCEmptyNo") + 1
                YearCode = IIf(((sdr("YearControl") & "") = ""), "", sdr("YearControl"))
            End If
            If sdr.IsClosed = False Then sdr.Close()
            ' If an open record exists, its BillNo, numbers and date replace the freshly computed
            ' ones, and the save becomes an update of that row.
            sdr = SKDATA("Select * from SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.VehicleWeightTrans where VehicleNo='" & Replace(Trim(CboVehicle.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(LoadWeight,0)=0 and isnull(Adjt,'')<>'Y' ", BackCon)
            If sdr.Read = True Then
                RefNo = Trim(sdr("BillNo") & "")
                SRrefNo = Val(sdr("RecIssNo") & "") : SRIssRecNo = Val(sdr("RefNo") & "") : SKDate = Format(sdr("RDate"), "dd/MMM/yyyy")
            End If
            sdr.Close()
            Dim conHere As New SqlConnection(TranStr)
            conHere.Open()
            Dim cmdHere As New SqlCommand("select * from sysobjects", conHere)
            Dim drHere As SqlDataReader = cmdHere.ExecuteReader
            If drHere.IsClosed = False Then drHere.Close()

            ' Both the counter update and the weighing insert or update run in this transaction,
            ' so an error rolls both back together.
            Dim tra As SqlTransaction = conHere.BeginTransaction
            Wf = 1
            cmdHere.Transaction = tra
            ' The counters are advanced only when a new row is created. Completing an open row
            ' consumes no new numbers, and in that case the statement below touches BControl
            ' inside the transaction without changing any value.
            If Trim(RefNo) = "" Then
                cmdHere.CommandText = "Update Bcontrol set RefNo=" & SRIssRecNo & ",DCEmptyNo=" & SRrefNo & ""
                cmdHere.ExecuteNonQuery()
            Else
                cmdHere.CommandText = "Update Bcontrol set RefNo=RefNo"
                cmdHere.ExecuteNonQuery()
            End If
            ' FStr collects the column names and TStr the matching values in the same order. Some
            ' values are parameters and others are literals, so any added column must be appended
            ' to both strings at the same point.
            Dim FStr As String = ""
            Dim TStr As String = ""
            If Trim(RefNo) = "" Then
                FStr = "RDate,"
                TStr = "@RDate,"
                cmdHere.Parameters.AddWithValue("@RDate", Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FStr = FStr & "BillDate,"
                TStr = TStr & "@BillDate,"
                cmdHere.Parameters.AddWithValue("@BillDate", Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FStr &= "BillNo,"
                TStr &= "@BillNo,"
                If Trim(RefNo) = "" Then
                    ' The bill number joins "WM", the cash counter code, the counter number, a
                    ' dash, the year code and the branch code. Counter code "C1", number 25, year
                    ' code "Y" and branch 3 give "WMC125-Y3".
                    cmdHere.Parameters.AddWithValue("@BillNo", "WM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(SRrefNo) & "-" & YearCode & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                Else
                    cmdHere.Parameters.AddWithValue("@BillNo", Trim(RefNo))
                End If
                FStr &= "SubCode,"
                TStr &= Val(Wf) & ","
                FStr &= "VehicleNo,"
                TStr &= "@VehicleNo,"
                cmdHere.Parameters.AddWithValue("@VehicleNo", Trim(CboVehicle.Text))
                FStr &= "EmptyWeight,"
                TStr &= Format(Val(TxtEmptyWeight.Text), "0.000") & ","
                FStr &= "EmptyDate,"
                TStr &= "@EmptyDate,"
                cmdHere.Parameters.AddWithValue("@EmptyDate", Format(DtpTranDate.Value, "dd/MMM/yyyy") & " " & TxtTime.Text)

                ' Load weight is inserted even when it is 0, which leaves the row matching the
                ' open-record lookups.
                FStr &= "LoadWeight,"
                TStr &= Format(Val(TxtLoadWeight.Text), "0.000") & ","
                FStr &= "LoadDate,"
                TStr &= "@LoadDate,"
                cmdHere.Parameters.AddWithValue("@LoadDate", Format(DtpTranDate.Value, "dd/MMM/yyyy") & " " & TxtTime.Text)
                FStr &= "updated,"
                TStr &= "@Updated,"
                cmdHere.Parameters.AddWithValue("@Updated", Now.ToString("dd/MMM/yyyy"))
                FStr &= "uptime,"
                TStr &= "@UpTime,"
                cmdHere.Parameters.AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
                FStr &= "upstaff,"
                TStr &= Val(Trim(MainForm.lblusercode.Text)) & ","
                FStr &= "RefNo,"
                TStr &= SRIssRecNo & ","
                FStr &= "RecIssNo,"
                TStr &= SRrefNo & ","
                FStr &= "YearControl,"
                TStr &= "@YearControl,"
                cmdHere.Parameters.AddWithValue("@YearControl", YearCode)
                FStr &= "Branch,"
                TStr &= Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                FStr &= "Node_Id,"
                TStr &= "@NodeId,"
                cmdHere.Parameters.AddWithValue("@NodeId", Node_Id & "")
                FStr &= "CashCounterCode,"
                TStr &= "@CashCounterCode,"
                cmdHere.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                FStr &= "de"
                TStr &= "'N'"
                ' The insert uses the same prefix and TRANDB suffix as the lookups, so the new row
                ' is found by them.
                cmdHere.CommandText = "insert into SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.VehicleWeightTrans(" & FStr & ") values (" & TStr & ")"
                cmdHere.ExecuteNonQuery()


            Else
                ' Besides matching the bill number, numbers, vehicle and date, the row must still
                ' be open (empty weight set, load weight 0, not adjusted), so a row that is
                ' already completed is never overwritten.
                cmdHere.CommandText = "update SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.VehicleWeightTrans Set LoadWeight=" & Format(Val(TxtLoadWeight.Text), "0.000") & ",LoadDate=@LoadDate where BillNo=@BillNo and RefNo=" & SRIssRecNo & " and RecIssNo=" & SRrefNo & " and VehicleNo=@VehicleNo and RDate=@RDate and isnull(Adjt,'')<>'Y' and isnull(EmptyWeight,0)<>0 and isnull(LoadWeight,0)=0 "
                cmdHere.Parameters.AddWithValue("@LoadDate", Format(DtpTranDate.Value, "dd/MMM/yyyy") & " " & TxtTime.Text)
                cmdHere.Parameters.AddWithValue("@BillNo", RefNo)
                cmdHere.Parameters.AddWithValue("@VehicleNo", Trim(CboVehicle.Text))
                cmdHere.Parameters.AddWithValue("@RDate", SKDate)
                cmdHere.ExecuteNonQuery()
            End If

L0:
            ' Errors raised after the handler is armed arrive here. Any error text causes a
            ' message, a rollback of the counter and weighing changes, and an exit without
            ' resetting the form.
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                tra.Rollback()
                Err.Description = ""
                Exit Sub
            End If
            ' The commit is reached only when no error text is present; the form is then cleared
            ' and the counter and branch selection runs again.
            tra.Commit()
            conHere.Dispose()

            CboVehicle.Text = ""
            CboSubProName.Text = ""
            cls()
            CmdExit_Click(CmdExit, SKClick)
        Else
            SKMsgBox("No Record Save", "", "", "1", "", "S.Solsatro") : FrmMsgBox.ShowDialog()
        End If

    End Sub

    Private Sub CboCashCounter_Enter(sender As Object, e As EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCashCounter_GotFocus(sender As Object, e As EventArgs) Handles CboCashCounter.GotFocus
        ' Sending F4 drops the combo's list open as soon as it gets focus.
        SendKeys.Send("{f4}")
    End Sub

    ''' <summary>
    ''' Enter or Tab on a filled counter loads the branch (when blank) from the active counter
    ''' assigned to this node. The next step depends on the branch count: one branch is selected and
    ''' confirmed, several need a choice unless one is already typed, and none produces a message.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(sender As Object, e As KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            If Trim(CboCashCounter.Text) <> "" Then
                If Trim(CboBranch.Text) = "" Then
                    CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
                End If
                If CboBranch.Items.Count > 1 Then
                    If CboBranch.Text = "" Then
                        CboBranch.Focus()
                    Else
                        CboBranch_KeyDown(CboBranch, e)
                    End If
                ElseIf CboBranch.Items.Count = 1 Then
                    CboBranch.Text = CboBranch.Items(0)
                    CboBranch_KeyDown(CboBranch, e)
                Else
                    MsgMessage = "Please Create Branch" : MsgTitle = "S.Solsatro" : MsgShow = "1"
                    FrmMsgBox.ShowDialog()
                End If
            Else
                MsgMessage = "Please Fill CashCounter" : MsgTitle = "S.Solsatro" : MsgShow = "1"
                FrmMsgBox.ShowDialog()
                CboCashCounter.Focus()
            End If
        End If
    End Sub

    Private Sub CboBranch_Enter(sender As Object, e As EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_GotFocus(sender As Object, e As EventArgs) Handles CboBranch.GotFocus
        SendKeys.Send("{f4}")
    End Sub
    ''' <summary>
    ''' Only checks that a branch is present; a filled branch needs no further action.
    ''' </summary>
    Private Sub CboBranch_KeyDown(sender As Object, e As KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            If Trim(CboBranch.Text) <> "" Then
            Else
                MsgMessage = "Please Fill BranchName" : MsgTitle = "S.Solsatro" : MsgShow = "1"
                FrmMsgBox.ShowDialog()
                CboBranch.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the listing panel at a fixed size and moves focus to the from-date, starting the Enter
    ''' chain that runs the query.
    ''' </summary>
    Private Sub CmdView_Click(sender As Object, e As EventArgs) Handles CmdView.Click
        With FrameView
            .Visible = True
            .Width = 611
            .Height = 303
            .Refresh()
        End With
        DtpFrDate.Enabled = True : DtpToDate.Enabled = True : DtpFrDate.Focus()
    End Sub

    Private Sub DtpFrDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpFrDate_ValueChanged(sender As Object, e As EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    ''' <summary>
    ''' Enter on the to-date runs the listing. It selects the undeleted weighings dated between the
    ''' two pickers, restricted to the vehicle box when that is filled, and binds them to the grid
    ''' ordered by date and number. Net weight treats missing weights as 0.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            With MsfReport
                Dim YES As CellStyle : YES = Nothing
                YES = .Styles.Add("Yellow")
                YES.BackColor = Color.Yellow
                Dim CraftB As CellStyle : CraftB = Nothing
                CraftB = .Styles.Add("Cyan")
                CraftB.BackColor = Color.Cyan
                CraftB.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
                Dim CW As CellStyle : CW = Nothing
                CW = .Styles.Add("White")
                CW.BackColor = Color.White
                Dim CBL As CellStyle : CBL = Nothing
                CBL = .Styles.Add("Blue")
                CBL.BackColor = Color.MediumPurple
                Dim CGR As CellStyle : CGR = Nothing
                CGR = .Styles.Add("Green")
                CGR.BackColor = Color.LightGreen
                Dim CR As CellStyle : CR = Nothing
                CR = .Styles.Add("Rose")
                CR.BackColor = Color.DeepPink
                Dim CG As CellStyle : CG = Nothing
                CG = .Styles.Add("Gray")
                CG.BackColor = Color.LightGray
                Dim CO As CellStyle : CO = Nothing
                CO = .Styles.Add("Orange")
                CO.BackColor = Color.Orange
                Dim CRED As CellStyle : CRED = Nothing
                CRED = .Styles.Add("Red")
                CRED.BackColor = Color.LightPink
                Dim ConR As New SqlConnection()
                Dim SRStr As String = "" : ConR.ConnectionString = TranStr
                ConR.Open()
                SRStr = "select Convert(varchar,RDate,103) [Date],RecIssNo,VehicleNo,(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Meterial,EmptyWeight,LoadWeight,isnull(LoadWeight,0)-isnull(EmptyWeight,0) NetWeight,RDate From SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.VehicleWeightTrans D "

                ' Both dates are formatted without a time, so BETWEEN covers whole days only when
                ' RDate holds no time part.
                SRStr &= " where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                If Trim(CboVehicle.Text) <> "" Then SRStr &= " and isnull(D.VehicleNo,'')='" & Replace(Trim(CboVehicle.Text), "'", "''") & "' "
                SRStr &= " order by RDate,RecIssNo"
                Dim The_Report As New SqlDataAdapter(SRStr, ConR)
                Dim Ds As New DataSet
                The_Report.Fill(Ds, "SKWeightTransferV" & Node_Id)
                .DataSource = Nothing
                .DataSource = Ds.Tables("SKWeightTransferV" & Node_Id)
                ' Columns are hidden by position, so changing the order or number of selected
                ' columns changes which ones are hidden.
                .Cols(3).Visible = False
                .Cols(7).Visible = False
                .Refresh()
            End With
        End If
    End Sub

    Private Sub DtpToDate_ValueChanged(sender As Object, e As EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    ''' <summary>
    ''' Escape does nothing. Ctrl+P prints the grid through the setup, print and preview dialogs,
    ''' fitted to the page width, with the date range in the title. F4 exports the grid to an .xls
    ''' file and opens that file in Excel.
    ''' </summary>
    Private Sub MsfReport_KeyDown(sender As Object, e As KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.Escape Then
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim PrintTitle As String
            Dim Reptstr As String : Reptstr = ""
            Dim Hedd As String
            Dim printTitle1 As String
            PrintTitle = "WEIGHT TRANSFER" & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Hedd = ""
            Hedd = ""
            printTitle1 = ""
            ' The footer text uses "{0}" and "{1}" placeholders, which the grid's print routine
            ' fills with the current page number and the page count.
            MsfReport.PrintGrid("WEIGHTTRANSFER", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, PrintTitle, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim DialogSave As New SaveFileDialog
            Dim Fstr As String : Fstr = ""
            DialogSave.Filter = "(*.xls)|*.xls"
            If DialogSave.ShowDialog = Windows.Forms.DialogResult.OK Then
                Fstr = DialogSave.FileName
            End If
            DialogSave.Dispose()
            ' Cancelling the save dialog leaves the file name blank, which ends the export with a
            ' message.
            If Trim(Fstr) = "" Then MsgBox("InValid File") : Exit Sub
            ' Fixed cells are included so that the column headers appear in the exported sheet.
            MsfReport.SaveExcel(Fstr, "WEIGHTTRANSFER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim oXl As Object = Nothing
            Try
                ' Excel is started through late-bound COM; if the object cannot be created, the
                ' export file is still written but is not opened.
                oXl = CreateObject("Excel.Application")
            Catch ex As Exception
                oXl = Nothing
            End Try
            If oXl Is Nothing Then MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            oXl.Workbooks.Open(Fstr)
            oXl.Visible = True
        End If
    End Sub

    Private Sub CboVehicle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboVehicle.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Reads the port directly and shows the raw text, without parsing. The text box receives the
    ''' buffered data, and the list receives only what arrived between the two ReadExisting calls.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        TxtDetails.Text = ""
        ListBox1.Items.Clear()

        With SKSerialPort
            If (Not (.IsOpen())) Then

                .PortName = TxtPort.Text
                .BaudRate = 9600

                .Open()
            End If
            TxtDetails.AppendText(SKSerialPort.ReadExisting)
            ListBox1.Items.Add(SKSerialPort.ReadExisting + vbNewLine)
        End With
    End Sub
End Class
