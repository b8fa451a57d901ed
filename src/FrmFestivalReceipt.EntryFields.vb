' Handles keyboard entry and focus changes for a festival receipt form. The party combo's text
' carries a numeric customer code after a backtick, and that code drives a lookup that fills the
' LstName panel with the member's name and address. Enter keys move focus along a fixed chain of
' fields, with some steps skipped by payment mode, amount or company code. F1 on the cash-counter
' and filter combos reloads their choices. Every Enter/Leave pair calls BackColorSk with 1 on
' entry and 0 on exit. The R counter and ViewState flag are shared between the lookup and the
' handlers that start it.
Imports ADODB
Imports System.Drawing.Printing
Partial Public Class FrmFestivalReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses in this class can bind to these controls'
    ''' events.
    ''' </summary>
    Friend WithEvents CboBank As System.Windows.Forms.ComboBox
    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents CboColl As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents DtpChqdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtChqNo As System.Windows.Forms.TextBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents CboOthers As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSearch As System.Windows.Forms.ComboBox
    Friend WithEvents CboFestival As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Number of customer rows read by the most recent FillDetails call; it is reset to 0 at the
    ''' start of each fill.
    ''' </summary>
    Dim R As Integer
    ''' <summary>
    ''' Stays False while a fill is running and in most entry paths. FillDetails sets it to its
    ''' argument at the end, so it ends True only after a lookup started with the Enter key.
    ''' </summary>
    Dim ViewState As Boolean
    ''' <summary>
    ''' When Delete is pressed, removes the first selected row. It then renumbers the remaining rows
    ''' 1..n in their Text, so deleting row 2 of 4 leaves rows labelled 1, 2, 3. The guard stops it
    ''' on an empty list or with no selection.
    ''' </summary>
    Private Sub LstAdd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim K As Integer = 0
        With LstAdd
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For K = 1 To .Items.Count
                    .Items(K - 1).Text = K
                Next
                ' Called after the removal and renumbering, so calc works on the rows that remain.
                calc()
            End If
        End With
    End Sub
    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub

    Private Sub CboColl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter on the collection-mode combo branches on its text. A blank value is rejected. CASH
    ''' skips the bank and cheque fields. Any other mode goes to the bank combo. Escape clears the
    ''' discount, TDS and other-amount boxes.
    ''' </summary>
    Private Sub CboColl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColl.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboColl.Text) = "" Then
                MsgBox("Invalid Selection")
            Else
                ' The comparison is exact and case-sensitive, so only the text CASH takes the
                ' shortcut.
                If Trim(CboColl.Text) = "CASH" Then
                    CboBank.Text = ""
                    TxtChqNo.Text = ""
                    ' Hands the same key event to the cheque-date handler, so focus moves on as if
                    ' Enter had been pressed there, with bank and cheque number already blanked.
                    DtpChqdate_KeyDown(DtpChqdate, e)
                Else
                    CboBank.Focus()
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            TxtDiscount.Text = ""
            TxtTDS.Text = ""
            TxtOthers.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Entering the party combo sends focus straight on to the search box, which is made visible
    ''' first. Searching starts there, not in the combo itself.
    ''' </summary>
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ViewState = False
        BackColorSk(sender, 1)
        TxtSearch.Visible = True
        TxtSearch.Focus()
        LblHelp.Text = "SEARCH BY MEMBER NO / NAME / CELL"
    End Sub
    ''' <summary>
    ''' Loads one customer into the LstName list. The code is the number after the first backtick in
    ''' the party text. For example, "RAMESH`125" finds the backtick at position 7, Mid starts at 8
    ''' and Val gives 125. The column header becomes the customer name, and one line is added for
    ''' each non-empty detail field. ViewTF is copied into ViewState only after the reader is
    ''' closed.
    ''' </summary>
    Private Sub FillDetails(ByVal ViewTF As Boolean)
        ViewState = False
        Dim rs As SqlClient.SqlDataReader = Nothing
        Dim Str As String = ""
        With LstName
            ' Clears both items and columns, so an unknown code leaves the panel empty with no
            ' header.
            .Items.Clear()
            .Clear()
            ' The DealerSeal subquery takes the first matching row from the account-head table in
            ' the TRANDB database, so the customer row comes back even when no account head
            ' exists.
            rs = SKDATA("select *,(select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer d where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            R = 0
            While rs.Read
                ' Clears again inside the loop, so if several rows matched, only the last one
                ' stays on screen.
                .Clear()
                .Columns.Add(IIf(rs("cusname") & "" = "", "", rs("cusname")), 500, HorizontalAlignment.Left)

                ' Appending "" turns a DBNull into an empty string before the test. The
                ' member-number line always has its label, so it is always added, even when the
                ' number itself is empty.
                Str = "" : Str = "MemberNo : " & IIf(rs("EmployeeNo") & "" = "", "", rs("EmployeeNo")) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = "" : Str = IIf(rs("DealerSeal") & "" = "", "", rs("DealerSeal")) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = "" : Str = IIf(rs("sof") & "" = "", "", rs("sof")) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = "" : Str = IIf(rs("cof") & "" = "", "", rs("cof")) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = "" : Str = IIf(rs("doorno") & "" = "", "", rs("doorno")) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = "" : Str = IIf(rs("add1") & "" = "", "", rs("add1")) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = "" : Str = IIf(rs("add2") & "" = "", "", rs("add2")) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = "" : Str = IIf(rs("add3") & "" = "", "", rs("add3")) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = "" : Str = IIf(rs("area") & "" = "", "", rs("area")) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                ' City and pincode share one line, separated by three spaces. Trim drops the
                ' padding when one part is missing. When both are missing, the line trims to ""
                ' and is skipped.
                Str = "" : Str = IIf(rs("city") & "" = "", "", rs("city")) & "   " & IIf(rs("pincode") & "" = "", "", rs("pincode")) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = "" : Str = IIf(rs("phone") & "" = "", "", rs("phone")) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                Str = "" : Str = IIf(rs("cell") & "" = "", "", rs("cell")) : If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                R = R + 1
            End While
            If R = 0 Then

            End If

            rs.Close()
        End With
        ViewState = ViewTF
    End Sub
    ''' <summary>
    ''' On Enter, a blank party does nothing. Text whose code parses to 0 shows a message and keeps
    ''' focus, for example text with no backtick, where Mid returns the whole string. A valid code
    ''' fills the details with ViewState True and moves on to the festival combo.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim rs As SqlClient.SqlDataReader = Nothing
        Dim Str As String = ""
        If e.KeyCode = Keys.Enter Then
            If Trim(CmbParty.Text) = "" Then
                Exit Sub
            ElseIf Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
            Else
                FillDetails(True)
                CboFestival.Focus()
            End If

        ElseIf e.KeyCode = Keys.F1 Then

        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Picking from the list fills the details with ViewState False, unlike the Enter path. A zero
    ''' code is ignored here with no message.
    ''' </summary>
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim rs As SqlClient.SqlDataReader
        Dim Str As String = ""
        rs = Nothing
        ViewState = False
        If Trim(CmbParty.Text) = "" Then
            Exit Sub
        ElseIf Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then

        Else
            FillDetails(False)

        End If
    End Sub

    ''' <summary>
    ''' On each tick, compares the main form's from-date and to-date pickers. When from is later
    ''' than to, it stops the timer, shows a message and ends the whole application with End.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter with a branch already chosen goes to the branch combo for the six listed company
    ''' codes. For any other code, it replays the key into the branch handler. An empty branch
    ''' always takes focus to the branch combo.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        Dim Str As String
        If e.KeyCode = Keys.Enter Then
            If CboBranch.Text <> "" Then
                If UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                    CboBranch.Focus()
                Else
                    CboBranch_KeyDown(CboBranch, e)
                End If
            Else
                CboBranch.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            Str = ""
            ' The first half of the union selects active counters (Active not 'N', with null
            ' counted as active) on this node and ranks them 0. The second half selects active
            ' counters on other nodes and ranks them 1. Ordering by that rank lists local counters
            ' first. Single quotes in Node_Id are doubled so the literal stays closed.
            Str = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'"
            Str = Str & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Replace(Trim(Node_Id), "'", "''") & "'  Order By Sno"

            ' FillComboBox's return value is assigned back to the field, so the control it returns
            ' becomes the one this form uses.
            CboCashCounter = FillComboBox(CboCashCounter, Str, MainCon, "")
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID")
            Else
                ' Defaults to the first entry, which, given the ordering, is a counter of this
                ' node whenever one exists.
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
        End If
    End Sub

    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Each Leave handler below calls BackColorSk with 0, and each Enter handler calls it with 1,
    ''' for every field in the entry chain.
    ''' </summary>
    Private Sub CboBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboColl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChqNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTDS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTDS.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter in TDS moves on to discount. Together with the other-amount handler, this forms the
    ''' chain other amount, then optional other-account combo, then TDS, then discount.
    ''' </summary>
    Private Sub TxtTDS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTDS.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDiscount.Focus()
        End If
    End Sub

    Private Sub DtpTranDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged

    End Sub

    Private Sub TxtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub

    Private Sub CboFilter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter runs the view command as if its button had been clicked. F1 fills the filter choices
    ''' only for the five listed company codes. For any other code, the current list stays as it is.
    ''' </summary>
    Private Sub CboFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFilter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRR01" Then
                With CboFilter
                    ' The list is cleared before the choices are added, so pressing F1 again does
                    ' not add the same choices twice.
                    .Items.Clear()
                    .Items.Add("NONE")
                    .Items.Add("COLLECTED BY")
                    .Items.Add("RECEIVED BY")
                    .Items.Add("COMPUTERISED BY")
                    .Items.Add("RECEIPT BOOK NO")
                    .Items.Add("MANUAL RECEIPT NO")
                    .Items.Add("FULL PAYMENT")
                    .Items.Add("PART PAYMENT")
                End With
            End If
        End If
    End Sub

    Private Sub CboFilter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboFilter.SelectedIndexChanged

    End Sub

    Private Sub TxtFilter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFilter.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter in the filter text returns focus to the filter combo, where a further Enter runs the
    ''' view.
    ''' </summary>
    Private Sub TxtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFilter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboFilter.Focus()
        End If
    End Sub

    Private Sub TxtFilter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFilter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFilter.TextChanged

    End Sub

    Private Sub CboBank_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBank.SelectedIndexChanged

    End Sub

    Private Sub TxtOthers_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' A non-zero amount (Val reads the leading number, so "150abc" counts as 150) leads to the
    ''' combo that picks where the other amount goes. Zero or non-numeric text skips that combo and
    ''' goes to TDS.
    ''' </summary>
    Private Sub TxtOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthers.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtOthers.Text) <> 0 Then
                CboOthers.Focus()
            Else
                TxtTDS.Focus()
            End If
        End If
    End Sub

    Private Sub TxtOthers_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOthers_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.TextChanged

    End Sub

    Private Sub CboColl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboColl.SelectedIndexChanged

    End Sub

    Private Sub CboOthers_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub
End Class
