' Drives the record grid of this entry form and the keyboard flow of several of its input
' controls. In the DataView grid, the D key writes the selected row's keys to a text file and can
' then call RecPrint. Escape hides FrameView. Delete soft-deletes the row's Collection rows and
' its HARV OutStanding rows, after user, permission, backup and reason checks, and then reloads
' the grid through CmdView_Click. Enter on the category box fills the party list from Customer,
' and F1 reloads the categories. The other handlers call BackColorSk with a state number or move
' focus, and a timer stops the program once the MainForm date range is reversed.
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class FrmHarvestEntry

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' These controls are declared WithEvents so that the Handles clauses below can bind to their
    ''' events.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents ChkOpening As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' On each tick, the program ends if MainForm's from-date is later than its to-date. The timer
    ''' is disabled first so that no second tick runs while the message box is open, and End then
    ''' stops the whole application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    Private Sub DataView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataView.Enter
        LblHelp.Text = "[D]  DUBLICATE PRINT  [DELETE] DELETE THE RECORD  [ESC] HIDE"
    End Sub

    ''' <summary>
    ''' Every action reads the selected grid row through DataView.CurrentRow.Index.
    ''' </summary>
    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        Dim RS As SqlDataReader = Nothing, SSQL As String = ""
        If e.KeyCode = Keys.D Then
            With DataView
                ' This opens file number 1 for output, so each run replaces SupSalPrint.txt in
                ' SKCurDir with one "Key:Value" line per field. The Finally block closes the
                ' handle even if reading a cell fails, so the next press can open number 1 again.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                Try
                ' Val turns the cell into a number, and a blank or non-numeric cell gives 0. The
                ' padding lines up the colons: "RefNo" plus 7 spaces and "RecIssNo" plus 4 spaces
                ' are both 12 characters, and "YearControl" plus 1 space is also 12.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("RecIssno", .CurrentRow.Index).Value))
                PrintLine(1, "BillType" & Space(4) & ":" & "I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))
                Finally
                    FileClose(1)
                End Try
                ' These globals are how FrmMsgBox1 gets its prompt and returns the answer.
                ' MsgReturn starts as "No", so closing the dialog without choosing counts as No.
                ' The file is already written at this point, whatever the answer.
                MsgReturn = "No" : MsgMessage = "Do You Want Print ?" : MsgTitle = "J.Doe" : MsgShow = "2" : MsgFocus = "1"
                FrmMsgBox1.ShowDialog()
                If MsgReturn = "Yes" Then RecPrint()

            End With
        ElseIf e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            Dim Del As Boolean = False, DelStr As String = ""
            ' A user code that is blank or not numeric gives 0 and is rejected before the
            ' permission check runs.
            If Val(Trim(MainForm.lblusercode.Text)) = 0 Then MsgBox("Invalid User") : Exit Sub
            If SKAccess("SK20", Val(Trim(MainForm.lblusercode.Text))) = False Then MsgBox("You are not Authorised") : Exit Sub
            ' This looks for the same receipt (reciss='R') matching on RefNo, RecIssNo, Branch,
            ' YearControl, RDate, cash counter and node, with bckup set to 'Y'. Text values have
            ' their single quotes doubled, and numeric keys pass through Val.
            SSQL = "select * from Collection C where refno=" & Val(Me.DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(Me.DataView.Item("RecIssno", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(Me.DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & Replace(Trim(Me.DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(Me.DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(Me.DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(Me.DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' and isnull(bckup,'')='Y'"
            RS = SKDATA(SSQL, TranCon)
            ' If any matching backed-up row exists, the delete is refused. The reader is closed on
            ' both paths so TranCon can be used by the updates below.
            If RS.Read = True Then RS.Close() : MsgBox("Not Allow Delete") : Exit Sub
            RS.Close()
            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
                ' Del is reset here so that a failure in either update leads to the "Fail"
                ' message.
                Del = False : DelStr = InputBox("Delete Reason", "J.Doe")
                ' For this fixed set of company codes the reason must be at least 4 trimmed
                ' characters. For every other code it must be at least 10. For example, "damaged"
                ' (7 characters) passes for the listed codes but is refused elsewhere.
                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "CPRKE" Or UCase(Trim(compcode)) = "HOANN" Then
                    If Len(Trim(DelStr)) < 4 Then MsgBox("Reason Minimum 10 Letters") : Exit Sub
                Else
                    If Len(Trim(DelStr)) < 10 Then MsgBox("Reason Minimum 10 Letters") : Exit Sub
                End If
                ' The row is soft-deleted: de='Y' is set together with the reason, the staff code
                ' and a time. Transfered is cleared. The time is not zero-padded, so 09:05:03 is
                ' stored as "9:5:3". The OutStanding update runs only when this one returns True.
                If SKCREATE("Update Collection  set Transfered='',DelReason='" & Replace(Trim(DelStr), "'", "''") & "',de='Y',DeStaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Me.DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(Me.DataView.Item("RecIssno", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(Me.DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(Me.DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(Me.DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(Me.DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(Me.DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' ", TranCon) = True Then
                    ' Only OutStanding rows flagged HARV are marked, using the same keys as above.
                    ' Del becomes True only when both SKCREATE calls return True.
                    If SKCREATE("Update OutStanding set Transfered='',DelReason='" & Replace(Trim(DelStr), "'", "''") & "',de='Y',DeStaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Flag,'') in('HARV') and refno=" & Val(Me.DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(Me.DataView.Item("RecIssno", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(Me.DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(Me.DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(Me.DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(Me.DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(Me.DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' ", TranCon) = True Then Del = True
                End If
                If Del = True Then
                    ' On success the grid is rebuilt by running the view button's handler, so the
                    ' deleted row is reloaded from the database.
                    Call CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Fail")
                End If
            End If
        End If
    End Sub

    Private Sub ChkOpening_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOpening.CheckedChanged

    End Sub
    ''' <summary>
    ''' The number passed to BackColorSk is the focus state: 1 on Enter and 0 on Leave in these
    ''' handlers.
    ''' </summary>
    Private Sub ChkOpening_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOpening.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub ChkOpening_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkOpening.KeyDown
        If e.KeyCode = Keys.Enter Then ChkSalary.Focus()
    End Sub
    Private Sub CboCategory_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        Call BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
    ''' <summary>
    ''' Enter fills CmbParty with customers that have not been deleted and then moves to CboBranch.
    ''' F1 reloads the category list, passing "ALL" to FillComboBoxNormal.
    ''' </summary>
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' For these company codes the category is ignored, and only customers whose code
            ' appears in a non-deleted OPERATOR row are listed.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "CPRKE" Then
                Me.CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y') Order by CusName", MainCon, "", 1)
            Else
                ' A blank category or "ALL" lists every non-deleted customer. Any other text
                ' filters on that category, with its quotes doubled.
                If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                    Me.CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
                Else
                    Me.CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
                End If
            End If
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Me.CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer Order By Category", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub cbouser_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFrAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProName.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProName.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSearchBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSearchBillNoTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Leave
        Call BackColorSk(sender, 0)
    End Sub


    ''' <summary>
    ''' This runs on TxtToAmt's Layout event rather than Leave, so the state-0 colour is applied
    ''' every time the box is laid out.
    ''' </summary>
    Private Sub TxtToAmt_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtToAmt.Layout
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub DtpDueDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDueDate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub

    Private Sub RadioJewel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioJewel.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub RadioJewel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioJewel.KeyDown
        If e.KeyCode = Keys.Enter Then ChkOpening.Focus()
    End Sub

    Private Sub RadioPB_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioPB.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub RadioPB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioPB.KeyDown
        If e.KeyCode = Keys.Enter Then ChkOpening.Focus()
    End Sub

    ''' <summary>
    ''' The radio buttons pass state 2 on Leave, while the other Leave handlers pass 0.
    ''' </summary>
    Private Sub RadioPB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioPB.Leave
        Call BackColorSk(sender, 2)
    End Sub

    Private Sub RadioJewel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioJewel.Leave
        Call BackColorSk(sender, 2)
    End Sub

End Class
