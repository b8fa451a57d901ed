' Handles keys and focus for the sub-product, branch and range inputs of the discount form. Enter
' moves focus along a fixed chain (sub-product to size, branch to designer). F1 reloads a list
' view through FillListView with a SQL query built from the items checked in earlier lists. Item 0
' of each filter list stands for the whole list, while other items carry a numeric code after a
' backtick in their text. The range box looks up weights in RangeMaster and then hands control to
' the to-weight key handler.
Imports System.Data.SqlClient
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    Private Sub LstSubProduct_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProduct.KeyDown
        Dim J As String = ""
        Dim I As Integer = 0
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                LstSize.Focus()
            Case Windows.Forms.Keys.F1
                J = ""
                ' When item 0 of the stock group list is checked, J stays empty, so no stock-group
                ' condition is added to the sub-product query.
                If LstStockGroup.Items(0).Checked = True Then
                Else
                    For I = 1 To LstStockGroup.Items.Count - 1
                        If LstStockGroup.Items(I).Checked = True Then
                            If Trim(J) <> "" Then J += ","
                            ' Takes the text after the first backtick and converts it with Val, so
                            ' an item "Gold `12" adds 12. J builds a comma list such as "12,15"
                            ' for an SQL IN clause.
                            J &= Val(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)))
                        End If
                    Next
                    If Trim(J) = "" Then
                        MsgBox("Please Select Any Stock Group")
                        Exit Sub
                    End If
                End If
                If LstProductGroup.Items(0).Checked = True Then
                    ' For these company codes, stock group codes are matched through
                    ' ProductGroup.StockGroupCode and then Product. For every other company they
                    ' are matched against Product.PCounterCode directly.
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Then
                        If Trim(J) <> "" Then J = " and ProCode in(Select Procode From Product where ProductGroupCode in (Select ProductGroupCode from ProductGroup where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & J & ")) and isnull(active,'')<>'N') "
                    Else
                        If Trim(J) <> "" Then J = " and ProCode in(Select Procode From Product where isnull(active,'')<>'N'  and isnull(PCounterCode,0) in (" & J & ")) "
                    End If
                    ' J is either empty or starts with " and", so it can be appended straight
                    ' after the active filter of the where clause.
                    LstSubProduct = FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from subProduct where isnull(active,'')<>'N' " & J & " order by SubProName", MainCon, "ALL")
                Else
                    Dim Pc As String = ""
                    ' Pc uses the same backtick parsing. It holds product group codes for the
                    ' listed companies and product codes otherwise, which is why the two queries
                    ' below treat it differently.
                    For I = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(I).Checked = True Then
                            If Trim(Pc) <> "" Then Pc += ","
                            Pc &= Val(Trim(Mid(LstProductGroup.Items(I).Text, InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1)))
                        End If
                    Next
                    ' If nothing is checked, the query is not run and the list keeps its previous
                    ' contents.
                    If Trim(Pc) = "" Then
                        MsgBox("Please Select Any Product")
                        Exit Sub
                    End If
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Then
                        LstSubProduct = FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from subProduct where ProCode in(Select ProCode from Product where ProductGroupCode in(" & Trim(Pc) & ") and isnull(Active,'')<>'N') and isnull(active,'')<>'N' order by SubProName", MainCon, "ALL")
                    Else
                        LstSubProduct = FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from SubProduct where ProCode in(" & Trim(Pc) & ") and isnull(active,'')<>'N' order by SubProName", MainCon, "ALL")
                    End If
                End If
        End Select

    End Sub

    Private Sub LstSubProduct_Leave1(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            LstDesigner.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Branch list ignores other selections and always lists every active branch.
            LstBranch = FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", MainCon, "ALL")
        End If
    End Sub

    Private Sub LstBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' ChkFilter's state alone decides the flag passed to FillDatas.
        If ChkFilter.Checked Then
            FillDatas(True)
        Else
            FillDatas(False)
        End If
    End Sub


    Private Sub TxtRange_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRange.Enter
        BackColorSk(sender, 1)
        ' Selecting the whole text on entry lets typing replace the old range value.
        TxtRange.SelectionStart = 0
        TxtRange.SelectionLength = Len(TxtRange.Text)
    End Sub

    Private Sub TxtRange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRange.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val returns 0 for non-numeric text, so blank or non-numeric entries are rejected
            ' along with zero and negative ranges.
            If Val(TxtRange.Text) <= 0 Then
                MsgBox("Invalid Range")
                TxtRange.SelectionStart = 0
                TxtRange.SelectionLength = Len(TxtRange.Text)
                Exit Sub
            End If
            ' Only an active RangeMaster row whose RangeValue equals the typed number is used;
            ' when several match, only the first row read is taken.
            Dim Rdr As SqlDataReader = SKDATA("Select * from RangeMaster where isnull(RangeValue,0)=" & Val(TxtRange.Text) & " and isnull(Active,'')='Y'", MainCon)
            If Rdr.Read Then
                ' Appending "" turns a DBNull weight into an empty string, which Val turns into 0.
                TxtFrWt.Text = Val(Rdr.Item("fromweight") & "")
                TxtToWt.Text = Val(Rdr.Item("toweight") & "")
                ' The reader is closed on both branches before anything else runs on the form.
                Rdr.Close()
                ' Calls the to-weight KeyDown handler directly with the form-level E1 argument
                ' after filling both weight boxes.
                TxtToWt_KeyDown(TxtToWt, E1)
            Else
                Rdr.Close()
                MsgBox("Range Master Invalid")
                TxtRange.SelectionStart = 0
                TxtRange.SelectionLength = Len(TxtRange.Text)
            End If
        Else

        End If

    End Sub

    Private Sub TxtRange_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRange.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
