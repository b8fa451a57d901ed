' Loads discount master rows into the Msf grid, optionally narrowed by the checked product group,
' subproduct and branch lists, and drives keyboard entry of the pieces and weight fields.
' FillDatas builds one SQL string, runs it on its own connection and binds the result to the grid
' by column position. The text box handlers move focus along a fixed chain when Enter is pressed,
' and they call BackColorSk with 1 on entry and 0 on exit. Pressing Enter in the maximum pieces
' box checks the range against RangeMaster before calling Save.
Imports System.Data.SqlClient
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With Filters False every row whose de flag is not 'Y' is loaded. With Filters True the
    ''' checked list items add conditions. The method exits without touching the grid when the
    ''' product group list has no items.
    ''' </summary>
    Private Sub FillDatas(ByVal Filters As Boolean)
        With Msf
            Dim SqlStr As String
            If LstProductGroup.Items.Count < 1 Then Exit Sub
            Dim cn As New SqlConnection
            cn.ConnectionString = conset.MainStr
            cn.Open()

            SqlStr = ""
            SqlStr = "Select 0 SNo,"
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or _
            UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or _
            UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRR84" Or _
            UCase(Trim(conset.compcode)) = "SRR85" Or UCase(Trim(conset.compcode)) = "SRR86" Or UCase(Trim(conset.compcode)) = "SRRA4" Then
                SqlStr += "(Select Top 1 ProductGroup from ProductGroup where ProductGroupCode=(Select Top 1 ProductGroupCode from " & _
                "Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=D.SubCode))) ProductGroup,"
            Else
                SqlStr += "(Select Top 1 ProName from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=D.SubCode)) ProductGroup,"
            End If
            SqlStr += "(Select Top 1 SubProName from SubProduct where SubCode=D.SubCode) SubProductName,(Select Top 1 SizeName from SizeMaster where SizeCode=D.SizeCode) SizeName,Ranges,MinPcs,MaxPcs,FromWeight,ToWeight,"
            ' Designer is Null when CrDrCode is null or 0. Otherwise it is the customer name. Sele
            ' is selected as an empty string so the grid has a column for it.
            SqlStr += "(select top 1 Branch from Branch where BranchCode=D.Branch) BranchName,(Case when isnull(D.CrDrCode,0)=0 then Null else (Select Top 1 CusName from Customer where CusCode=D.CrDrCode) end) Designer,Branch,Rno,RefNo,SubCode,SizeCode,CRDRCode,'' Sele "
            ' A null de counts as not deleted, so only rows marked 'Y' are left out.
            SqlStr += " from DiscMaster D where ISNULL(de,'')<>'Y' "

            ' In each list item 0 stands for all. If it is checked, or nothing is checked, that
            ' list adds no condition. Only items from index 1 onward are read.
            If Filters = True Then
                Dim Itm As Integer = 0

                ' work on item check

                If LstProductGroup.Items(0).Checked = True Then
                ElseIf LstProductGroup.CheckedItems.Count <= 0 Then
                Else
                    Dim TmpStr As String = ""
                    For Itm = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(Itm).Checked = True Then
                            If Trim(TmpStr) <> "" Then TmpStr += ","
                            ' The numeric code is read from the text after the backtick. For
                            ' example, "Ring`12" gives InStr 5, Mid from position 6 gives "12",
                            ' and Val gives 12. Text with no backtick gives InStr 0, so the whole
                            ' text goes to Val.
                            TmpStr &= Val(Trim(Mid(LstProductGroup.Items(Itm).Text, InStr(Trim(LstProductGroup.Items(Itm).Text), "`") + 1)))
                        End If
                    Next
                    ' The connection is closed before the early exit, because it was opened at the
                    ' top of the method.
                    If Trim(TmpStr) = "" Then
                        MsgBox("Please Select Any Product")
                        cn.Close()
                        Exit Sub
                    End If

                    If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or _
                    UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or _
                    UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRR84" Or _
                    UCase(Trim(conset.compcode)) = "SRR85" Or UCase(Trim(conset.compcode)) = "SRR86" Or UCase(Trim(conset.compcode)) = "SRRA4" Then
                        ' In this branch the checked codes are matched as ProductGroupCode.
                        ' Products and subproducts marked Active 'N' are excluded.
                        SqlStr += " and SubCode in(Select SubCode from SubProduct where ProCode " & _
                "in(Select ProCode from Product where ProductGroupCode in(" & Trim(TmpStr) & ") and isnull(Active,'')<>'N') and isnull(active,'')<>'N') "
                    Else
                        ' In this branch the checked codes are matched directly as ProCode.
                        SqlStr += " and SubCode in(Select SubCode from SubProduct where ProCode in(" & Trim(TmpStr) & ") and isnull(active,'')<>'N') "
                    End If
                End If

                'subproduct
                Dim TmpStr1 As String = ""

                ' The tests run in the reverse order from the product group list, but the result
                ' is the same: no filter when nothing or item 0 is checked.
                If LstSubProduct.CheckedItems.Count <= 0 Then
                ElseIf LstSubProduct.Items(0).Checked = True Then
                Else
                    TmpStr1 = ""
                    For Itm = 1 To LstSubProduct.Items.Count - 1
                        If LstSubProduct.Items(Itm).Checked = True Then
                            If Trim(TmpStr1) <> "" Then TmpStr1 += ","
                            TmpStr1 &= Val(Trim(Mid(LstSubProduct.Items(Itm).Text, InStr(Trim(LstSubProduct.Items(Itm).Text), "`") + 1)))
                        End If
                    Next
                    If Trim(TmpStr1) = "" Then
                        MsgBox("Please Select Any Product")
                        cn.Close()
                        Exit Sub
                    End If

                    ' This condition is ANDed with the product filter, so a row must satisfy both.
                    SqlStr += " and SubCode in(" & Trim(TmpStr1) & ") "
                End If
                'Branch

                Dim TmpStrB As String = ""

                If LstBranch.Items(0).Checked = True Then
                ElseIf LstBranch.CheckedItems.Count <= 0 Then
                Else
                    TmpStrB = ""
                    For Itm = 1 To LstBranch.Items.Count - 1
                        If LstBranch.Items(Itm).Checked = True Then
                            If Trim(TmpStrB) <> "" Then TmpStrB += ","
                            TmpStrB &= Val(Trim(Mid(LstBranch.Items(Itm).Text, InStr(Trim(LstBranch.Items(Itm).Text), "`") + 1)))
                        End If
                    Next
                    If Trim(TmpStrB) = "" Then
                        MsgBox("Please Select Any Product")
                        cn.Close()
                        Exit Sub
                    End If

                    ' A null branch is compared as 0, so such rows appear only if a checked branch
                    ' code is 0.
                    SqlStr += " and isnull(D.Branch,0) in(" & Trim(TmpStrB) & ") "
                End If


            End If

            ' Rows are ordered by branch, then group, then subproduct, then weight, so each
            ' branch's weight slabs read in ascending order.
            SqlStr += " order by BranchName,ProductGroup,SubProductName,FromWeight "

            Dim da As New SqlDataAdapter(SqlStr, cn)
            Dim ds As New DataSet
            da.Fill(ds, "SKROLV" & conset.Node_Id)
            cn.Close()

            ' DataSource is cleared before rebinding so the grid drops the old columns before the
            ' new table is attached.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKROLV" & conset.Node_Id)
            ' Widths and hidden flags are set by position. Reordering the select list shifts which
            ' column each setting hits.
            .Cols(0).Width = 40
            .Cols(1).Width = 200
            .Cols(2).Width = 250
            .Cols(3).Width = 100
            .Cols(4).Width = 60
            .Cols(5).Width = 60
            .Cols(6).Width = 60
            .Cols(7).Width = 90
            .Cols(8).Width = 90
            .Cols(9).Width = 100
            .Cols(10).Width = 350
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Cols(13).Visible = False
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Refresh()
            Dim n As Integer = 0
            ' SNo comes back as 0 from the query and is numbered here from 1. Row 0 is skipped.
            For n = 1 To .Rows.Count - 1
                .Item(n, 0) = n

            Next
        End With
    End Sub
    ''' <summary>
    ''' Clears only the pieces and weight boxes. The range, discount and other fields keep their
    ''' values.
    ''' </summary>
    Private Sub cls()
        TxtMaxPcs.Text = ""
        TxtMinPcs.Text = ""
        TxtMaxWt.Text = ""
        TxtMinWt.Text = ""

    End Sub
    ''' <summary>
    ''' Selecting the whole text on entry makes typing replace the old value instead of appending to
    ''' it.
    ''' </summary>
    Private Sub TxtMinPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinPcs.Enter
        BackColorSk(sender, 1)
        TxtMinPcs.SelectionStart = 0
        TxtMinPcs.SelectionLength = Len(TxtMinPcs.Text)
    End Sub

    Private Sub TxtMinPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMinPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Both branches move to the maximum pieces box, so a zero entry does not change where
            ' focus goes.
            If Val(TxtMinPcs.Text) = 0 Then
                TxtMaxPcs.Focus()
            Else
                TxtMaxPcs.Focus()
            End If

        End If

    End Sub

    Private Sub TxtMinWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtMinWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMinWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtMinWt.Text) = 0 Then
                ' When the minimum weight is zero, the minimum amount is pieces times the
                ' to-weight, formatted to two decimals. For example, 3 and 2.5 give "7.50".
                TxtMinAmt.Text = Format(Val(Val(TxtMinPcs.Text) * Val(TxtToWt.Text)), "0.00")
                TxtMinAmt.Focus()
            Else
                TxtMaxPcs.Focus()
            End If

        End If
    End Sub

    Private Sub TxtMaxPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxPcs.Enter
        BackColorSk(sender, 1)
        TxtMaxPcs.SelectionStart = 0
        TxtMaxPcs.SelectionLength = Len(TxtMaxPcs.Text)
    End Sub

    Private Sub TxtMaxPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The maximum is copied into the minimum before validation, so the minimum is
            ' overwritten even if the save is abandoned.
            TxtMinPcs.Text = TxtMaxPcs.Text

            ' A range of 0, a negative range or non-numeric text fails here before the database is
            ' queried.
            If Val(TxtRange.Text) <= 0 Then
                MsgBox("Invalid Range")
                TxtRange.Focus()
                Exit Sub
            End If

            ' The range is accepted only if an active RangeMaster row has exactly this RangeValue.
            ' A null RangeValue is compared as 0.
            Dim RsChk As SqlClient.SqlDataReader = conset.SKDATA("Select * from RangeMaster where isnull(RangeValue,0)=" & Val(TxtRange.Text) & " and isnull(Active,'')='Y'", conset.MainCon)

            ' The reader is closed on both paths before anything else runs, because an open reader
            ' keeps its connection busy for other commands, including those Save may issue.
            If RsChk.Read Then
                RsChk.Close()
            Else
                RsChk.Close()

                MsgBox("Range Master Invalid")
                TxtRange.Focus()
                Exit Sub
            End If
            ' Save runs only after both the positive-range check and the RangeMaster check pass.
            Save()
        End If
    End Sub

    Private Sub TxtFrWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrWt.Enter
        BackColorSk(sender, 1)
        TxtFrWt.SelectionStart = 0
        TxtFrWt.SelectionLength = Len(TxtFrWt.Text)
    End Sub

    ''' <summary>
    ''' Enter moves focus from the from-weight box to the to-weight box, and from there to CboDisc.
    ''' </summary>
    Private Sub TxtFrWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtToWt.Focus()
        End If
    End Sub

    Private Sub TxtToWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWt.Enter
        BackColorSk(sender, 1)
        TxtToWt.SelectionStart = 0
        TxtToWt.SelectionLength = Len(TxtToWt.Text)
    End Sub

    Private Sub TxtToWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboDisc.Focus()
        End If
    End Sub

    Private Sub TxtToWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToWt.TextChanged
    End Sub

    ''' <summary>
    ''' Leaving calls BackColorSk with 0, matching the call with 1 on entry.
    ''' </summary>
    Private Sub TxtToWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMaxWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMaxWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMaxWt.TextChanged
    End Sub

    ''' <summary>
    ''' Enter in the maximum weight box moves focus to TxtSmith.
    ''' </summary>
    Private Sub TxtMaxWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSmith.Focus()
        End If
    End Sub

    Private Sub TxtMaxWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click

    End Sub
End Class
