' Lists a harvest party's bills that still carry a nonzero balance in the Outstanding table and
' totals them on this form. Pressing F1 in the transaction combo fills it with those bill numbers
' for the party code taken from the party text. Enter then loads either the one chosen bill or,
' when the combo is blank or NONE, every open bill into the Msf grid. Each grid row sums receipts
' and payments for one bill, while the three total boxes add up across all rows. The party combo,
' DtpTranDate and the TranCon connection come from the rest of the form.
Imports ADODB
Imports CrystalDecisions
Imports System.Data.SqlClient
Partial Public Class FrmHarvestEntry
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboTranNo As System.Windows.Forms.ComboBox
    Friend WithEvents TxtTotDr As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotBal As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotCr As System.Windows.Forms.TextBox
    Friend WithEvents CboColl As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' On Enter, both branches build the same grid and differ only in the bill filter of their
    ''' query.
    ''' </summary>
    Private Sub CboTranNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
                Dim R As SqlDataReader = Nothing
                Dim Rstr As String = ""
                ' The party code is the numeric text after the backtick in CmbParty, so "ABC
                ' FARMS`102" gives 102. With no backtick, InStr returns 0, Mid starts at the first
                ' character, and Val of a plain name is normally 0, which is rejected here.
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                    MsgBox("Party Name Invalid") : CmbParty.Focus()
                Else
                    ' The totals are blanked so the loop below adds from zero, since Val of an
                    ' empty box is 0.
                    TxtTotCr.Text = ""
                    TxtTotDr.Text = ""
                    TxtTotBal.Text = ""
                    ' The subquery keeps only bills whose receipts minus issues sum to a nonzero
                    ' amount, which leaves out settled bills. The outer query returns every line
                    ' of the chosen bill, ordered by date. Single quotes in the bill number are
                    ' doubled so the SQL literal stays intact.
                    Rstr = "Select * from Outstanding Where isnull(Flag,'') in('HARV') and isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(Flag,'') in('HARV') and isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "  and isnull(Billno,'')='" & Replace(Trim(CboTranNo.Text), "'", "''") & "' group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')='" & Replace(Trim(CboTranNo.Text), "'", "''") & "'  Order by  BillNo,RDate"
                    R = SKDATA(Rstr, TranCon)
                    With Msf
                        .Clear()
                        ' The grid is cut back to just its header row before refilling.
                        .Rows.Count = 1
                        .Cols.Count = 8

                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "RDate"
                        .Item(.Row, 1) = "InvNo"
                        .Item(.Row, 3) = "Payment"
                        .Item(.Row, 4) = "Receipt"
                        .Item(.Row, 5) = "Balance"
                        .Item(.Row, 2) = "Days"
                        .Item(.Row, 6) = "Credit"
                        .Item(.Row, 7) = "BillNo"
                        ' Column 7 keeps the bill number for each row but is hidden by zero width.
                        .Cols(7).Width = 0
                        Dim BillNo = ""
                        Dim DbDate As Date

                        While R.Read

                            ' A new grid row starts whenever the bill number changes, compared
                            ' trimmed and case-insensitive. This depends on the ORDER BY BillNo so
                            ' that all lines of a bill arrive together. The first line of each
                            ' bill supplies the row's date and invoice number.
                            If UCase(Trim(BillNo)) <> UCase(Trim(R.Item("billno") & "")) Then
                                DbDate = Format(R.Item("Rdate"), "dd/MMM/yyyy")
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                DbDate = Format(R.Item("Rdate"), "dd/MMM/yyyy")
                                BillNo = R.Item("billno") & ""
                                .Item(.Row, 0) = Format(R!RDate, "dd/MMM/yyyy")
                                .Item(.Row, 7) = R.Item("BillNo") & ""
                                .Item(.Row, 1) = R.Item("RecIssNo") & ""
                            End If
                            ' RecIss "R" adds to the Receipt column and the credit total, and any
                            ' other value adds to Payment and the debit total. For example, a
                            ' receipt of 500 and a payment of 200 on one bill give Balance 300.00.
                            If UCase(Trim(R.Item("RecIss") & "")) = "R" Then
                                .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(R!Amount & ""), "0.00")
                                TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(R!Amount & ""), "0.00")
                            Else
                                .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(R!Amount & ""), "0.00")
                                TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(R!Amount & ""), "0.00")
                            End If
                            .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                            ' Days is counted from the bill's first line date to DtpTranDate. It
                            ' is recomputed on each line but stays the same within one bill.
                            .Item(.Row, 2) = DateDiff(DateInterval.Day, CDate(DbDate), CDate(DtpTranDate.Value))
                        End While
                        ' The overall balance is total credit minus total debit, in the same way
                        ' as the per-row Balance.
                        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
                    End With
                End If


            Else
                Dim R As SqlDataReader = Nothing
                Dim Rstr As String = ""
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                    MsgBox("Party Name Invalid") : CmbParty.Focus()
                Else
                    TxtTotCr.Text = ""
                    TxtTotDr.Text = ""
                    TxtTotBal.Text = ""
                    ' This is the same query as for a single bill, but it accepts any nonblank
                    ' bill number, so every open bill of the party is listed.
                    Rstr = "Select * from Outstanding Where isnull(Flag,'') in('HARV') and isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(Flag,'') in('HARV') and isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "  and isnull(Billno,'')<>'' group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  Order by  BillNo,RDate"
                    R = SKDATA(Rstr, TranCon)
                    With Msf
                        .Clear()
                        .Rows.Count = 1
                        .Cols.Count = 8

                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "RDate"
                        .Item(.Row, 1) = "InvNo"
                        .Item(.Row, 3) = "Payment"
                        .Item(.Row, 4) = "Receipt"
                        .Item(.Row, 5) = "Balance"
                        .Item(.Row, 2) = "Days"
                        .Item(.Row, 6) = "Credit"
                        .Item(.Row, 7) = "BillNo"
                        .Cols(7).Width = 0
                        Dim BillNo = ""
                        Dim DbDate As Date
                        While R.Read

                            If UCase(Trim(BillNo)) <> UCase(Trim(R.Item("billno") & "")) Then
                                DbDate = Format(R.Item("Rdate"), "dd/MMM/yyyy")
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                DbDate = Format(R.Item("Rdate"), "dd/MMM/yyyy")
                                BillNo = R.Item("billno") & ""
                                .Item(.Row, 0) = Format(R!RDate, "dd/MMM/yyyy")
                                .Item(.Row, 7) = R.Item("BillNo") & ""
                                .Item(.Row, 1) = R.Item("RecIssNo") & ""
                            End If
                            If UCase(Trim(R.Item("RecIss") & "")) = "R" Then
                                .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(R!Amount & ""), "0.00")
                                TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(R!Amount & ""), "0.00")
                            Else
                                .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(R!Amount & ""), "0.00")
                                TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(R!Amount & ""), "0.00")
                            End If
                            .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                            .Item(.Row, 2) = DateDiff(DateInterval.Day, CDate(DbDate), CDate(DtpTranDate.Value))
                        End While
                        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
                    End With
                End If
            End If
            ' After loading, the collection combo is set to its first item, and focus ends on
            ' TxtRemarks.
            CboColl.Text = CboColl.Items(0)
            CboColl.Focus()
            TxtRemarks.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists the party's open bill numbers using the same nonzero-balance grouping and
            ' passes "NONE" to FillComboBoxNormal. Enter treats NONE the same as a blank combo and
            ' lists all open bills.
            CboTranNo = FillComboBoxNormal(CboTranNo, "Select distinct Billno from outstanding where isnull(Flag,'') in('HARV') and isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(Flag,'') in('HARV') and isnull(billno,'')<>'' group by billno having sum(case when reciss='R' then amount else -amount end)<>0 Order by  BillNo", TranCon, "NONE")
            ' The first listed item is selected so that a following Enter has a value to load.
            If CboTranNo.Items.Count > 0 Then CboTranNo.Text = CboTranNo.Items(0)
        End If
    End Sub

    Private Sub CboTranNo_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboTranNo.Layout

    End Sub

    Private Sub CboTranNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Leave
        ' When the combo loses focus, BackColorSk is called on it with 0.
        BackColorSk(sender, 0)
    End Sub
End Class
