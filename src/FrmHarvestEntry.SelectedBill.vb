' Shows the open harvest bills for the chosen party. When the transaction-number combo changes,
' the form reads non-deleted HARV rows from the Outstanding table whose net balance is not zero.
' It reads either the one chosen bill or every bill of the party, and builds one grid row per bill
' in Msf while adding to the credit, debit and balance totals. The party code is taken from the
' part of CmbParty's text after the backtick. The other handlers remove lines from LstAdd and move
' focus and help text between fields.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Security.Cryptography
Partial Public Class FrmHarvestEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to False whenever the party combo gains focus.
    ''' </summary>
    Dim ViewState As Boolean
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox

    Private Sub CboTranNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.SelectedIndexChanged
        Dim rs As SqlDataReader = Nothing
        Dim i As Date
        Dim Ssql As String
        ' All totals are cleared first, so an invalid party or an empty result leaves them blank.
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        TxtCr.Text = ""
        TxtDr.Text = ""
        TxtBal.Text = ""
        ' A real bill number selects that bill only; a blank combo or "NONE" falls to the branch
        ' that lists every open bill.
        If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then

            Ssql = ""
            ' The code is the text after the backtick: "RAMA`125" gives InStr 5, Mid from 6, Val
            ' 125. With no backtick, InStr is 0 and the whole name goes to Val, which yields 0 for
            ' a name that starts with letters.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            End If
            TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
            ' The subquery keeps the bill only while its receipts minus all other amounts is not
            ' zero. Quotes in the bill number are doubled. Sorting by BillNo then RDate keeps each
            ' bill's rows together, with its earliest date first, as the grouping loop below
            ' needs.
            Ssql = "Select * from Outstanding Where isnull(Flag,'') in('HARV') and isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(Flag,'') in('HARV') and isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "  and isnull(Billno,'')='" & Replace(Trim(CboTranNo.Text), "'", "''") & "' group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')='" & Replace(Trim(CboTranNo.Text), "'", "''") & "'  Order by  BillNo,RDate"
            rs = SKDATA(Ssql, TranCon)
            With Msf
                .Clear()
                ' Resets the grid to the header row alone. Column 7 holds the bill number at zero
                ' width.
                .Rows.Count = 1
                .Cols.Count = 8
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate" : .Item(.Row, 1) = "InvNo" : .Item(.Row, 3) = "Payment" : .Item(.Row, 4) = "Receipt" : .Item(.Row, 5) = "Balance" : .Item(.Row, 2) = "Days" : .Item(.Row, 6) = "Credit" : .Item(.Row, 7) = "BillNo"
                .Cols(7).Width = 0
                Dim strGrp As String = ""
                Do While rs.Read
                    ' A new grid row starts when the trimmed, case-insensitive bill number
                    ' changes. Because of the sort order, the row's date and the days base come
                    ' from the bill's earliest entry.
                    If UCase(Trim(strGrp)) <> UCase(Trim(rs("billno") & "")) Then
                        i = Format(rs("Rdate"), "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : i = Format(rs("Rdate"), "dd/MMM/yyyy")
                        strGrp = rs("billno") & ""
                        .Item(.Row, 0) = Format(rs("RDate"), "dd/MMM/yyyy")
                        .Item(.Row, 7) = rs("BillNo") & ""
                        .Item(.Row, 1) = rs("RecIssNo") & ""
                    End If
                    ' "R" rows add to Receipt and the credit total; every other row adds to
                    ' Payment and the debit total.
                    If UCase(Trim((rs("RecIss") & ""))) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(rs("Amount") & ""), "0.00") : TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(rs("Amount") & ""), "0.00")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(rs("Amount") & ""), "0.00") : TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(rs("Amount") & ""), "0.00")
                    End If
                    ' Balance is recomputed on each record, so it is final after the bill's last
                    ' row. A receipt of 500 and a payment of 200 give 300.00. Days counts from the
                    ' first entry date to DtpTranDate.
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") : .Item(.Row, 2) = DateDiff(DateInterval.Day, i, DtpTranDate.Value)

                Loop
                rs.Close()
                ' The overall balance is total credit minus total debit, matching the sum of the
                ' row balances.
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            End With
        Else
            ' Same grid build as above, but across all of the party's bills that have a non-blank
            ' number.
            Dim Ssql1 As String = ""
            Dim i1 As Date
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            End If
            TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
            Ssql1 = "Select * from Outstanding Where isnull(Flag,'') in('HARV') and isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(Flag,'') in('HARV') and isnull(de,'')<>'Y' and isnull(Flag,'') in ('HARV') and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "  and isnull(Billno,'')<>'' group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  Order by  BillNo,RDate"
            rs = SKDATA(Ssql1, TranCon)
            With Msf
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 8
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate" : .Item(.Row, 1) = "InvNo" : .Item(.Row, 3) = "Payment" : .Item(.Row, 4) = "Receipt" : .Item(.Row, 5) = "Balance" : .Item(.Row, 2) = "Days" : .Item(.Row, 6) = "Credit" : .Item(.Row, 7) = "BillNo"
                .Cols(7).Width = 0
                Dim strGrp As String = ""
                Do While rs.Read
                    If UCase(Trim(strGrp)) <> UCase(Trim(rs("billno") & "")) Then
                        i1 = Format(rs("Rdate"), "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        i1 = Format(rs("Rdate"), "dd/MMM/yyyy")
                        strGrp = rs("billno") & ""
                        .Item(.Row, 0) = Format(rs("RDate"), "dd/MMM/yyyy")
                        .Item(.Row, 7) = rs("BillNo") & ""
                        .Item(.Row, 1) = rs("RecIssNo") & ""
                    End If

                    If UCase(Trim((rs("RecIss") & ""))) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(rs("Amount") & ""), "0.00") : TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(rs("Amount") & ""), "0.00")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(rs("Amount") & ""), "0.00") : TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(rs("Amount") & ""), "0.00")
                    End If
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") : .Item(.Row, 2) = DateDiff(DateInterval.Day, i1, DtpTranDate.Value)

                Loop
                rs.Close()
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            End With
        End If
    End Sub
    ''' <summary>
    ''' Delete removes only the first selected item. It then renumbers the remaining item texts 1..n
    ''' so the sequence has no gaps, and calls calc again.
    ''' </summary>
    Private Sub LstAdd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim i As Integer = 0
        With LstAdd
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For i = 1 To .Items.Count
                    .Items.Item(i - 1).Text = i
                Next i
                Call calc()
            End If
        End With
    End Sub
    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub
    Private Sub CboColl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Enter
        ' Highlights the field and shows the expand/shrink key in the help label.
        BackColorSk(sender, 1) : LblHelp.Text = "[F4]  EXPAN/SHRINK"
    End Sub
    Private Sub CboColl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColl.KeyDown
        ' Enter moves on to the amount only when a collection is chosen; Escape clears the
        ' discount and goes back to it.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboColl.Text) = "" Then
                MsgBox("Invalid Selection") : Exit Sub
            End If
            TxtAmount.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            TxtDiscount.Text = "" : TxtDiscount.Focus()
        End If
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ' Focus moves to the search box at once, so typing searches by member number, name or cell
        ' rather than editing the combo.
        ViewState = False : BackColorSk(sender, 1) : TxtSearch.Visible = True : TxtSearch.Focus() : LblHelp.Text = "SEARCH BY MEMBER NO / NAME / CELL"
    End Sub

End Class
