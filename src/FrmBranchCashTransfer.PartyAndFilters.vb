' Shows the chosen party's details and handles keyboard and focus moves among the view filters of
' the branch cash transfer form. When a party is picked, the text after the backtick in CmbParty
' is read as a customer code. That code drives a query whose rows fill LstAddress through the
' shared MainForm.StrSql command and MainForm.RSS reader. Pressing Enter on any filter radio
' button or on ChkFilter runs CmdView_Click. On enter, each control calls BackColorSk with 1; on
' leave, it calls BackColorSk with 0 or 2.
Imports System.Data.SqlClient
Partial Public Class FrmBranchCashTransfer
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        ' Runs only when the party text holds a backtick. For "RAM TRADERS`105", InStr gives 12,
        ' Mid from 13 gives "105" and Val gives 105. Val stops at the first non-numeric character,
        ' and it yields 0 when no digits follow.
        If Val(InStr(Trim(CmbParty.Text), "`")) > 0 Then
            Dim Str As String = ""
            ' The code goes into the SQL as a numeric literal from Val. Two correlated subqueries
            ' take the first AcSubGroup and DealerSeal from AcheadMaster in the TRANDB database
            ' for the same cuscode.
            MainForm.StrSql = New SqlCommand("select (Select top 1 AcSubGroup from " & TRANDB & ".Dbo.AcheadMaster with (nolock)  where cuscode=D.Cuscode) AcGroup,(Select top 1 DealerSeal from " & TRANDB & ".Dbo.AcheadMaster with (nolock)  where cuscode=D.Cuscode) DealerSeal,* from Customer d  with (nolock) where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            ' State is used as a Boolean, so any state other than Closed counts as true. An
            ' already open connection is closed here before the Open below.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            With LstAddress
                .Items.Clear()
                ' ListView.Clear removes the columns as well as the items. This drops the previous
                ' party's header before a new one is added.
                .Clear()
                R = 0
                While MainForm.RSS.Read
                    ' Each row clears the list again. If several customer rows match, only the
                    ' last row's details stay visible, while R still counts every row.
                    .Clear()
                    Str = ""
                    ' Appending "" turns a DBNull field into an empty string, so null and blank
                    ' columns are treated alike. IIf evaluates both branches.
                    Str = IIf(MainForm.RSS("DealerSeal") & "" = "", "", MainForm.RSS("DealerSeal"))
                    ' The single column header carries the customer name plus the dealer seal, 500
                    ' pixels wide. The details below become items under it.
                    .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")) & " " & Str, 500, HorizontalAlignment.Left)
                    Str = ""
                    Str = IIf(MainForm.RSS("AcGroup") & "" = "", "", MainForm.RSS("AcGroup"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    ' City and pincode are joined with three spaces. Trim drops the line when both
                    ' are blank and strips the gap when only one is present.
                    Str = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                    ' Blank PAN and TIN values are skipped entirely, so no empty labelled lines
                    ' appear.
                    If Trim(Str) <> "" Then .Items.Add("Pan No : " & Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                    If Trim(Str) <> "" Then .Items.Add("Tin No : " & Trim(Str))
                    Str = ""
                    ' The account number is appended, with its "A/c No" label, only when BankAcNo
                    ' is not blank. The bank name alone is shown otherwise.
                    Str = IIf(MainForm.RSS("BankName") & "" = "", "", MainForm.RSS("BankName")) & IIf(MainForm.RSS("BankAcNo") & "" = "", "", "  A/c No " & MainForm.RSS("BankAcNo"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("IFSCCODE") & "" = "", "", "IFSC : " & MainForm.RSS("IFSCCODE"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("contactperson") & "" = "", "", "Contact   : " & MainForm.RSS("contactperson"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(MainForm.RSS("contactpersoncell") & "" = "", "", "ContactNo : " & MainForm.RSS("contactpersoncell"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))

                    R = R + 1
                End While
                ' R stays 0 only when the query returned no row for that code, including the 0
                ' that Val gives for a non-numeric code.
                If R = 0 Then MsgBox("Party Name Invalid")
            End With
        End If
    End Sub
    Private Sub TxtOtherRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOtherRemarks.Enter
        BackColorSk(sender, 1)
        ' TxtRemarks is highlighted together with TxtOtherRemarks, so the two remark boxes look
        ' like one entry area. It is reset to white on leave.
        TxtRemarks.BackColor = Color.Aqua
    End Sub
    Private Sub TxtOtherRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOtherRemarks.KeyDown
        ' Enter is forwarded to TxtRemarks_KeyDown with TxtRemarks as the sender. Leaving the
        ' other remarks box therefore follows the same path as the main remarks box.
        If e.KeyCode = Keys.Enter Then TxtRemarks_KeyDown(TxtRemarks, e)
    End Sub
    Private Sub TxtOtherRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOtherRemarks.Leave
        BackColorSk(sender, 0)
        TxtRemarks.BackColor = Color.White
    End Sub
    Private Sub TxtOtherRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOtherRemarks.TextChanged
    End Sub
    Private Sub RadioAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAll.CheckedChanged

    End Sub

    Private Sub RadioAll_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAll.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAll.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pressing Enter on a filter option refreshes the view at once using SKClick as the
            ' event arguments. Focus then moves on to ChkFilter.
            CmdView_Click(CmdView, SKClick)
            ChkFilter.Focus()
        End If
    End Sub

    Private Sub RadioAll_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAll.Leave
        ' The radio buttons and ChkFilter pass 2 to BackColorSk on leave. TxtOtherRemarks and
        ' CboTranTypeV pass 0.
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioAudit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAudit.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioAudit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAudit.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
            ChkFilter.Focus()
        End If
    End Sub

    Private Sub RadioAudit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAudit.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioWOAudit_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioWOAudit.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioWOAudit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWOAudit.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
            ChkFilter.Focus()
        End If
    End Sub

    Private Sub RadioWOAudit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOAudit.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkFilter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkFilter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkFilter.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' On ChkFilter, Enter only reruns the view; focus stays on the checkbox.
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub
    Private Sub ChkFilter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkFilter.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub CboTranTypeV_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTranTypeV.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboTranTypeV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranTypeV.KeyDown
        ' Enter in the transaction type combo moves on to the from date picker without running the
        ' view.
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub
    Private Sub CboTranTypeV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranTypeV.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboReverse_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboReverse.SelectedIndexChanged
    End Sub
End Class
