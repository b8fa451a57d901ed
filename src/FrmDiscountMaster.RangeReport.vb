' Builds a stock-versus-discount-range matrix in the MsfReport grid when the report button is
' clicked. The checked entries in the stock group, product group, sub-product and branch lists
' become SQL filter fragments: understr and undstrac filter DiscMaster aliased T, and branchstr
' filters it aliased D. Those fragments drive every later query. One header column triplet (Stock,
' Min, Max) is made for each distinct Ranges value. Rows are then added as a product group
' heading, a sub-product line and one line per size. Each cell sums stock pieces from the per-node
' SKTAGCHPLUSS1 table against the Min/Max piece limits of the matching DiscMaster bands and
' colours the Stock cell when stock falls short.
Imports System.Data.SqlClient
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    Private Sub CmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReport.Click

        With MsfReport
            ' The grid is resized, shown and cleared on every click, so each run rebuilds the
            ' whole report from scratch.
            .Width = 1237 : .Height = 574
            .Top = 5
            .Visible = True : .Refresh()
            .Clear()
            ' The fonts and colours of these two styles are copied from the form's labels, so the
            ' report follows any change made to those labels.
            Dim SmallFont As C1.Win.C1FlexGrid.CellStyle = Nothing
            SmallFont = .Styles.Add("SmallFont")
            SmallFont.Font = Label4.Font
            SmallFont.ForeColor = Label4.ForeColor

            Dim bigFont As C1.Win.C1FlexGrid.CellStyle = Nothing
            bigFont = .Styles.Add("bigFont")
            bigFont.Font = Label1.Font
            bigFont.ForeColor = Label1.ForeColor

            Dim CLeft As C1.Win.C1FlexGrid.CellStyle = Nothing
            CLeft = .Styles.Add("CLeft")
            CLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            Dim CCenter As C1.Win.C1FlexGrid.CellStyle = Nothing
            CCenter = .Styles.Add("CCenter")
            CCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            Dim CRight As C1.Win.C1FlexGrid.CellStyle = Nothing
            CRight = .Styles.Add("CRight")
            CRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            ' Of the colour styles below, only Green (product group headings), Yellow (sub-product
            ' rows and stock below Max) and Rose (stock below Min) are applied later in this
            ' method.
            Dim TYellow As C1.Win.C1FlexGrid.CellStyle = Nothing
            TYellow = .Styles.Add("Yellow")
            TYellow.BackColor = Color.Yellow

            Dim TCyan As C1.Win.C1FlexGrid.CellStyle = Nothing
            TCyan = .Styles.Add("Cyan")
            TCyan.BackColor = Color.Cyan
            Dim TWhite As C1.Win.C1FlexGrid.CellStyle = Nothing
            TWhite = .Styles.Add("White")
            TWhite.BackColor = Color.White

            Dim TBlue As C1.Win.C1FlexGrid.CellStyle = Nothing
            TBlue = .Styles.Add("Blue")
            TBlue.BackColor = Color.MediumPurple

            Dim Tgreen As C1.Win.C1FlexGrid.CellStyle = Nothing
            Tgreen = .Styles.Add("Green")
            Tgreen.BackColor = Color.LawnGreen

            Dim Trose As C1.Win.C1FlexGrid.CellStyle = Nothing
            Trose = .Styles.Add("Rose")
            Trose.BackColor = Color.Red
            Trose.ForeColor = Color.White

            Dim Tgray As C1.Win.C1FlexGrid.CellStyle = Nothing
            Tgray = .Styles.Add("Gray")
            Tgray.BackColor = Color.LightGray

            Dim Torange As C1.Win.C1FlexGrid.CellStyle = Nothing
            Torange = .Styles.Add("Orange")
            Torange.BackColor = Color.Red

            Dim CMd2 As SqlCommandBuilder
            Dim ada As SqlClient.SqlDataAdapter
            Dim i As Integer, K As Integer
            Dim bSubcode As Integer
            Dim Cmd As SqlClient.SqlCommandBuilder
            Dim understr As String
            Dim undstrac As String
            Dim QRY As String
            Dim SubProdstr As String
            Dim stkgrpselstr As String
            Dim clr As Color
            Dim branchstr As String
            QRY = ""
            understr = ""
            branchstr = ""
            undstrac = ""
            i = 0
            stkgrpselstr = ""
            ' In each list, item 0 acts as an "all" entry: when it is checked, no filter is added
            ' and the rest of the list is ignored.
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For i = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(i).Checked = True Then
                        If Trim(stkgrpselstr) <> "" Then
                            stkgrpselstr = stkgrpselstr & ","
                        End If
                        ' The code is the number after the first backtick in the item text, e.g.
                        ' "Gold Chains`12" gives 12. With no backtick, InStr returns 0, Mid starts
                        ' at character 1 and Val reads any leading digits.
                        stkgrpselstr = stkgrpselstr & Val(Trim(Mid(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)))
                    End If
                Next
                If Trim(stkgrpselstr) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
                ' For these company codes, stock groups are reached through
                ' ProductGroup.StockGroupCode. For every other company, the same checked codes are
                ' matched against Product.PCounterCode, so the list's codes mean different things
                ' per company.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Then
                    If Trim(stkgrpselstr) <> "" Then
                        understr = understr & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode From " & MAINDB & ".Dbo.Product where ProductGroupCode in (Select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & stkgrpselstr & ")) and isnull(active,'')<>'N')) "
                    End If
                Else
                    If Trim(stkgrpselstr) <> "" Then
                        understr = understr & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode From " & MAINDB & ".Dbo.Product where isnull(active,'')<>'N'  and isnull(PCounterCode,0) in (" & stkgrpselstr & "))) "
                    End If
                End If
            End If
            ' With item 0 unchecked and nothing checked at all, no product filter is added rather
            ' than stopping, unlike the stock group list.
            If LstProductGroup.Items(0).Checked = True Then
            Else
                If LstProductGroup.CheckedItems.Count <= 0 Then
                Else
                    SubProdstr = ""
                    For i = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(i).Checked = True Then
                            If Trim(SubProdstr) <> "" Then
                                SubProdstr = SubProdstr & ","
                            End If
                            SubProdstr = SubProdstr & Val(Trim(Mid(LstProductGroup.Items(i).Text, InStr(Trim(LstProductGroup.Items(i).Text), "`") + 1)))
                        End If
                    Next
                    If Trim(SubProdstr) = "" Then
                        MsgBox("Please Select Any Product")
                        Exit Sub
                    End If
                    ' For the listed company codes, the checked values are ProductGroupCodes and
                    ' are expanded to sub-products through Product. Otherwise they are used
                    ' directly as ProCodes.
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Then
                        understr = understr & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(" & Trim(SubProdstr) & ") and isnull(Active,'')<>'N') and isnull(active,'')<>'N') "
                    Else
                        understr = understr & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(" & Trim(SubProdstr) & ") and isnull(active,'')<>'N') "
                    End If
                End If
            End If
            SubProdstr = ""
            ' Sub-product codes filter T.SubCode directly, with no active-flag check, and they are
            ' ANDed with any stock group and product filters built above.
            If LstSubProduct.CheckedItems.Count <= 0 Then
            Else
                If LstSubProduct.Items(0).Checked = True Then
                Else
                    SubProdstr = ""
                    For i = 1 To LstSubProduct.Items.Count - 1
                        If LstSubProduct.Items(i).Checked = True Then
                            If Trim(SubProdstr) <> "" Then
                                SubProdstr = SubProdstr & ","
                            End If
                            SubProdstr = SubProdstr & Val(Trim(Mid(LstSubProduct.Items(i).Text, InStr(Trim(LstSubProduct.Items(i).Text), "`") + 1)))
                        End If
                    Next
                    If Trim(SubProdstr) = "" Then
                        MsgBox("Please Select Any Product")
                        Exit Sub
                    End If
                    understr = understr & " and T.SubCode in(" & Trim(SubProdstr) & ") "
                End If
            End If
            SubProdstr = ""
            ''''''''''''''BRANCH LOADING
            If LstBranch.Items(0).Checked = True Then
            Else
                ' Branch codes go into two fragments. The T form filters DiscMaster in the range,
                ' size and main queries. The D form filters the per-cell query, which names
                ' DiscMaster as D.
                If LstBranch.CheckedItems.Count <= 0 Then
                Else
                    SubProdstr = ""
                    For i = 1 To LstBranch.Items.Count - 1
                        If LstBranch.Items(i).Checked = True Then
                            If Trim(SubProdstr) <> "" Then
                                SubProdstr = SubProdstr & ","
                            End If
                            SubProdstr = SubProdstr & Val(Trim(Mid(LstBranch.Items(i).Text, InStr(Trim(LstBranch.Items(i).Text), "`") + 1)))
                        End If
                    Next
                    If Trim(SubProdstr) = "" Then
                        MsgBox("Please Select Any Product")
                        Exit Sub
                    End If
                    branchstr = branchstr & " and isnull(D.Branch,0) in(" & Trim(SubProdstr) & ") "
                    undstrac = undstrac & " and isnull(T.Branch,0) in(" & Trim(SubProdstr) & ") "
                End If
            End If
            ' SKCLEAR and Stocks both run before any cell is filled. The cell query later sums
            ' Pieces from the table whose name is passed here, for this Node_Id, over the same T
            ' filters passed to Stocks.
            SKCLEAR("SKTAGCHPLUSS1" & Trim(Node_Id), TranCon)

            Stocks(understr & undstrac)
            Dim BProductGroup As Integer

            QRY = "Select Distinct 0 SNo,(Select Top 1 ProductGroup from ProductGroup where ProductGroupCode=(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=T.SubCode)))"
            QRY = QRY & "ProductGroup,"
            QRY = QRY & "(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=T.SubCode))"
            QRY = QRY & "ProductGroupCode,"
            QRY = QRY & "(Select Top 1 SubProName from SubProduct where SubCode=T.SubCode) SubProductName,SubCode "
            QRY = QRY & " from DiscMaster T where ISNULL(de,'')<>'Y' "
            QRY = QRY & understr & undstrac & " order by ProductGroup,ProductGroupCode,SubProductName,SubCode "
            ' Sentinel values that no real code is expected to match. With this value, the first
            ' row read starts a new product group heading.
            BProductGroup = 999999999
            bSubcode = 999999999
            ' Layout: column 0 is a hidden marker ("*" on group rows), column 1 holds the visible
            ' labels, and column 2 is a hidden code column. Range columns start at index 3.
            MsfReport.Rows.Count = 1
            MsfReport.Cols.Count = 3

            MsfReport.Cols(0).Visible = False
            MsfReport.Cols(1).Width = 300
            MsfReport.Cols(2).Visible = False

            ' Row 0 is the first header row and carries the range values. The row added next
            ' carries the Stock/Min/Max captions.
            MsfReport.Row = MsfReport.Rows.Count - 1
            MsfReport.Item(MsfReport.Row, 0) = ""
            MsfReport.Item(MsfReport.Row, 1) = "Ranges"
            MsfReport.Item(MsfReport.Row, 2) = "SubCode"
            MsfReport.Rows.Count = MsfReport.Rows.Count + 1
            MsfReport.Row = MsfReport.Rows.Count - 1
            Dim BSTOCK As Integer
            BSTOCK = 0
            ' BSTOCK marks the first column of the next range triplet. It and Cols.Count both
            ' start at 3 and grow by 3 per range, so the check in the loop adds a triplet on every
            ' pass.
            BSTOCK = 3
            ' Distinct range values, ascending, under the same filters. A NULL Ranges comes back
            ' as empty and becomes 0 through Val, which matches the isnull(D.Ranges,0) test used
            ' later.
            QRY = "Select Distinct Ranges from DiscMaster T where ISNULL(de,'')<>'Y' "
            QRY = QRY & undstrac & understr & " Group by Ranges order by Ranges "
            ' This connection serves the range, main and size queries, and the Finally block
            ' closes it. The per-cell reads go through SKDATA on TranCon instead.
            Dim COn As SqlConnection
            COn = New SqlConnection
            COn.ConnectionString = MainStr
            COn.Open()
            Try
            rsd = New DataTable
            ada1 = New SqlDataAdapter(QRY, COn)
            cmd1 = New SqlCommandBuilder(ada1)
            ada1.Fill(rsd)
            'Cols
            r = 0
            ' Example: ranges 1 and 2 give columns 3-5 for range 1 and 6-8 for range 2, leaving
            ' Cols.Count at 9.
            While (r <= rsd.Rows.Count - 1)
                If BSTOCK >= MsfReport.Cols.Count Then
                    MsfReport.Cols.Count = MsfReport.Cols.Count + 3
                    MsfReport.Cols(MsfReport.Cols.Count - 3).Width = 50
                    ' Min and Max columns are still created when their boxes are unchecked, only
                    ' hidden, so the cell loop's fixed offsets of +1 and +2 stay valid.
                    If ChkMinPcs.Checked = False Then
                        MsfReport.Cols(MsfReport.Cols.Count - 2).Visible = False
                    End If
                    If ChkMaxPcs.Checked = False Then
                        MsfReport.Cols(MsfReport.Cols.Count - 1).Visible = False
                    End If
                End If
                ' The range value is written into all three header cells so that free merging
                ' joins them into one caption over the triplet. The per-cell query later reads the
                ' range back from row 0 of the Stock column.
                MsfReport.Item(0, MsfReport.Cols.Count - 3) = Val(rsd.Rows(r).Item("Ranges") & "")
                MsfReport.Item(0, MsfReport.Cols.Count - 2) = Val(rsd.Rows(r).Item("Ranges") & "")
                MsfReport.Item(0, MsfReport.Cols.Count - 1) = Val(rsd.Rows(r).Item("Ranges") & "")
                MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                MsfReport.Rows(0).AllowMerging = True
                MsfReport.Cols(MsfReport.Cols.Count - 3).TextAlignFixed = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                MsfReport.Row = MsfReport.Rows.Count - 1
                MsfReport.Item(MsfReport.Row, MsfReport.Cols.Count - 3) = "Stock"
                MsfReport.Item(MsfReport.Row, MsfReport.Cols.Count - 2) = "Min"
                MsfReport.Item(MsfReport.Row, MsfReport.Cols.Count - 1) = "Max"
                BSTOCK = BSTOCK + 3
                r = r + 1
            End While

            CMd2 = New SqlCommandBuilder()
            ada = New SqlDataAdapter()
            Dim Rsa1 As DataTable
            Rsa1 = New DataTable
            Dim ii1 As Integer
            Dim flg As Boolean
            ii1 = 0
            flg = False
            flg = True
            ' One row per distinct sub-product, carrying its product group name and code. It is
            ' ordered by group so that a change of ProductGroupCode marks the start of the next
            ' group.
            QRY = "Select Distinct 0 SNo,(Select Top 1 ProductGroup from ProductGroup where ProductGroupCode=(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=T.SubCode)))"
            QRY = QRY & "ProductGroup,"
            QRY = QRY & "(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=T.SubCode))"
            QRY = QRY & "ProductGroupCode,"
            QRY = QRY & "(Select Top 1 SubProName from SubProduct where SubCode=T.SubCode) SubProductName,SubCode "
            QRY = QRY & " from DiscMaster T where ISNULL(de,'')<>'Y' "
            QRY = QRY & understr & undstrac & " order by ProductGroup,ProductGroupCode,SubProductName,SubCode "
            Rsa1 = New DataTable
            ada = New SqlDataAdapter(QRY, COn)
            CMd2 = New SqlCommandBuilder(ada)
            ada.Fill(Rsa1)
            While (ii1 <= Rsa1.Rows.Count - 1)
                ' A green heading row is inserted whenever the group code differs from the
                ' previous row's. Rows of the same group that follow each other share one heading.
                If Val(BProductGroup) <> Val(Rsa1.Rows(ii1).Item("ProductGroupCode") & "") Then
                    MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport.Item(MsfReport.Row, 0) = "*"
                    MsfReport.Item(MsfReport.Row, 1) = Trim(Rsa1.Rows(ii1).Item("ProductGroup") & "")
                    MsfReport.Item(MsfReport.Row, 2) = Val(Rsa1.Rows(ii1).Item("ProductGroupCode") & "")
                    BProductGroup = Val(Rsa1.Rows(ii1).Item("ProductGroupCode") & "")
                    MsfReport.SetCellStyle(MsfReport.Row, 0, Tgreen)
                    MsfReport.SetCellStyle(MsfReport.Row, 1, Tgreen)
                    MsfReport.SetCellStyle(MsfReport.Row, 2, Tgreen)
                End If
                ' flg is set True above and never cleared, so every main-query row adds a yellow
                ' sub-product line and sets bSubcode for the size query.
                If flg = True Then
                    MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport.Item(MsfReport.Row, 1) = Trim(Rsa1.Rows(ii1).Item("SubProductName") & "")
                    MsfReport.Item(MsfReport.Row, 2) = Val(Rsa1.Rows(ii1).Item("SubCode") & "")
                    bSubcode = Val(Rsa1.Rows(ii1).Item("SubCode") & "")
                    MsfReport.SetCellStyle(MsfReport.Row, 0, TYellow)
                    MsfReport.SetCellStyle(MsfReport.Row, 1, TYellow)
                    MsfReport.SetCellStyle(MsfReport.Row, 2, TYellow)
                End If
                Cmd = New SqlCommandBuilder()
                Dim ADA1 As New SqlDataAdapter
                Dim Rsa As New DataTable
                Dim zwsize As Integer, zsize As Integer

                zwsize = 0 : zsize = 0

                ' Sizes of the current sub-product in DiscMaster, ordered by SizeValue then
                ' SizeName. A NULL SizeCode becomes 0 through Val, which the isnull(SizeCode,0)
                ' test below matches.
                QRY = "Select Distinct SizeCode,(Select Top 1 SizeName from SizeMaster where SizeCode=T.SizeCode) SizeName,(Select Top 1 SizeValue from SizeMaster where SizeCode=T.SizeCode) SizeValue from DiscMaster T where ISNULL(de,'')<>'Y' and SubCode=" & bSubcode
                QRY = QRY & undstrac & understr & " Group by SizeCode order by SizeValue,SizeName "
                Rsa = New DataTable
                ADA1 = New SqlDataAdapter(QRY, COn)
                Cmd = New SqlCommandBuilder(ADA1)
                ADA1.Fill(Rsa)
                zwsize = 0
                While (zwsize <= Rsa.Rows.Count - 1)
                    MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport.Item(MsfReport.Row, 1) = "Size : " & Trim(Rsa.Rows(zwsize).Item("SizeName") & "")
                    MsfReport.Item(MsfReport.Row, 2) = Val(Rsa.Rows(zwsize).Item("SizeCode") & "")
                    zsize = Val(Rsa.Rows(zwsize).Item("SizeCode") & "")
                    Dim ZWSTOCK As Integer

                    ' Steps through the Stock column of each triplet: Next adds 1 and the manual
                    ' +2 below adds the rest, giving 3, 6, 9 and so on.
                    For ZWSTOCK = 3 To MsfReport.Cols.Count - 1
                        ' For each weight band and branch of this sub-product, range and size,
                        ' Pieces totals the stock-table rows whose gross weight falls between
                        ' FromWeight and ToWeight in the same branch. MinPcs and MaxPcs are that
                        ' band's limits.
                        QRY = "Select (select SUM(Pieces) from SKTAGCHPLUSS1" & Trim(Node_Id) & " where SubCode=D.SubCode and SizeCode=isnull(D.SizeCode,0) and GrsWeight Between D.FromWeight and D.ToWeight and isnull(Branch,0)=D.Branch) Pieces,"
                        QRY = QRY & "min(D.MinPcs) MinPcs,max(D.MaxPcs) MaxPcs from " & MAINDB & ".Dbo.DiscMaster D where isnull(D.De,'')<>'Y' and D.SubCode=" & Val(bSubcode) & " and isnull(D.Ranges,0)=" & Val(MsfReport.Item(0, ZWSTOCK) & "") & " and isnull(SizeCode,0)=" & zsize
                        ' Grouping by weight band and branch can return several rows for one range
                        ' and size. Stock, Min and Max of all those rows are added up in the cells.
                        QRY = QRY & branchstr & " group by D.SubCode,isnull(D.SizeCode,0),FromWeight,ToWeight,D.Branch "
                        Dim Rs As SqlClient.SqlDataReader
                        Rs = SKDATA(QRY, TranCon)
                        ' The band totals are added cell by cell. Example: bands with stock 4 and
                        ' 6, Min 5 and 3, and Max 8 and 10 give Stock 10, Min 8 and Max 18.
                        While Rs.Read
                            MsfReport.Item(MsfReport.Row, ZWSTOCK) = Val(MsfReport.Item(MsfReport.Row, ZWSTOCK) & "") + Val(Rs.Item("Pieces") & "")
                            MsfReport.Item(MsfReport.Row, ZWSTOCK + 1) = Val(MsfReport.Item(MsfReport.Row, ZWSTOCK + 1) & "") + Val(Rs.Item("MinPcs") & "")
                            MsfReport.Item(MsfReport.Row, ZWSTOCK + 2) = Val(MsfReport.Item(MsfReport.Row, ZWSTOCK + 2) & "") + Val(Rs.Item("MaxPcs") & "")
                        End While
                        ' Min is tested first, so red wins over yellow. In the example above, Min
                        ' 8 is not above Stock 10 but Max 18 is, so the Stock cell turns yellow.
                        ' Stock at or above Max keeps the default style.
                        If Val(MsfReport.Item(MsfReport.Row, ZWSTOCK + 1) & "") > Val(MsfReport.Item(MsfReport.Row, ZWSTOCK) & "") Then
                            MsfReport.SetCellStyle(MsfReport.Row, ZWSTOCK, Trose)
                        ElseIf Val(MsfReport.Item(MsfReport.Row, ZWSTOCK + 2) & "") > Val(MsfReport.Item(MsfReport.Row, ZWSTOCK) & "") Then
                            MsfReport.SetCellStyle(MsfReport.Row, ZWSTOCK, TYellow)
                        End If
                        ' The reader is closed on each pass before SKDATA is called again for the
                        ' next triplet.
                        Rs.Close()
                        ZWSTOCK = ZWSTOCK + 2
                    Next
                    zwsize = zwsize + 1
                End While
                ii1 = ii1 + 1
            End While
            Finally
                COn.Close()
            End Try
            ' Widths are refitted to content after filling, so the fixed widths of 300 and 50 set
            ' earlier are replaced here.
            For K = 0 To MsfReport.Cols.Count - 1
                MsfReport.AutoSizeCol(K)
            Next
        End With
    End Sub
End Class
