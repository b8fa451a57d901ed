' Builds two per-node SQL Server work tables of stock movement, and fills the stock group and
' product list views used to narrow them down. Stocks assembles one long UNION ALL over the
' tagged, non-tagged and stone tables. It reads the transaction database and, when the estimate
' parameters are set, the estimate database as well, then SELECT INTOs the result. A second query
' totals that table per product, subproduct, tag type, size, branch and tag into another table,
' with StrFilter spliced into every WHERE of both queries. The key handler on the first list turns
' its checked codes into an IN condition that filters the second list.
Imports System.Data.SqlClient
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows run from the fixed start date to the day before the picker date. Tagged items and
    ''' tagged stones count only while not issued, meaning IDate is blank or later than ToDate.
    ''' Non-tagged rows count receipts as positive and issues as negative. StrFilter must continue a
    ''' WHERE clause, so it is either empty or starts with " and". It is reused against the work
    ''' table aliased T, so it may reference only columns present in both.
    ''' </summary>
    Private Sub Stocks(ByVal StrFilter As String)
        Dim EstimateDb As String = ""
        Dim columnName As String = ""
        Dim TranCon As SqlConnection
        Dim Str As String
        Dim Dateflag As Boolean
        Dim TagChGped As Boolean
        Dim FrmDate As Date
        Dim ToDate As Date
        Dim FrmNewDate As String = ""
        Dim ToNewDate As String = ""

        Dateflag = False

        TagChGped = False

        ' This is the fixed lower bound for every date range below; the string is converted to
        ' Date on assignment.
        FrmDate = "31/Dec/2000"
        ' ToDate is one day before the picker value, so the picker day itself is excluded; Format
        ' gives the dd/MMM/yyyy text that every query embeds.
        ToDate = Format(DateAdd(DateInterval.Day, -1, DtpToDate.Value), "dd/MMM/yyyy")

        ' Every movement select multiplies this column by pieces, so RateId holds rate times
        ' pieces; the summary query divides it back by pieces.
        columnName = "RateID"

        EstimateDb = ""
        ' The estimate prefix is built only when both the server and code parameters are
        ' non-blank; otherwise EstimateDb stays empty and only local tables are read.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            EstimateDb = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(EstimateDb) <> "" Then
                EstimateDb = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & EstimateDb
                ' Mid from position Len-3 keeps the last four characters of the trimmed TRANDB
                ' name, so a 10-character name gives characters 7 to 10. The trailing ".Dbo." lets
                ' table names be appended directly.
                EstimateDb = EstimateDb & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If
        TranCon = New SqlConnection
        Str = ""
        TranCon.ConnectionString = TranStr
        ' Open throws if TranStr cannot connect, which stops the method before any work table is
        ' touched; the queries themselves run through conset.TranCon.
        TranCon.Open()
        TranCon.Close()
        Dim CH As Integer = 0
        Dim DtLast(100) As String
        CH = 0
        ' CH is 1 only with an estimate prefix, so the loop runs once or twice; DtLast(0) stays
        ' empty, so pass 0 reads unqualified local tables.
        If Trim(EstimateDb) <> "" Then CH = 1
        Str = ""
        For i As Integer = 0 To CH

            DtLast(i) = ""
            If i = 1 Then DtLast(i) = EstimateDb
            ' The estimate pass is joined to the local pass with union all, so a single statement
            ' covers both databases.
            If Trim(Str) <> "" Then Str += " union all "

            ' Only pass 0 carries the INTO clause. In SQL Server, an INTO on the first branch of a
            ' UNION ALL creates the table from the whole union, so the estimate rows land in the
            ' same table.
            Str = Str & " Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(columnName) & ",0)*isnull(Pieces,0) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(i = 0, " into SKTAGCHPLUSS" & Trim(Node_Id) & " ", "") & " from " & DtLast(i) & "Taged T where Rdate Between '" & Format(FrmDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
            Str = Str & StrFilter
            ' These are non-tagged receipts; the BckUp exclusion is added only on the estimate
            ' pass (i > 0).
            Str = Str & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(columnName) & ",0)*isnull(Pieces,0) RateID,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & DtLast(i) & "NonTaged T where Rdate Between '" & Format(FrmDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(i > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & " and RecIss='R' "
            Str = Str & StrFilter
            ' Issues are negated column by column so that summing them with receipts nets the two:
            ' receiving 5 pieces and issuing 2 totals 3.
            Str = Str & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,isnull(Pieces,0)*-1 Pieces,ISNULL(GrsWeight,0)*-1 GrsWeight,isnull(NetWeight,0)*-1 NetWeight,isnull(LessWeight,0)*-1 LessWeight,(isnull(Pieces,0)*isnull(" & Trim(columnName) & ",0))*-1 RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & DtLast(i) & "NonTaged T where Rdate Between '" & Format(FrmDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(i > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            Str = Str & StrFilter
            ' In stone detail, DiaStone 'T' fills the stone columns and 'D' (the next select)
            ' fills the diamond columns. The other set stays zero, so both survive the later sums.
            ' The group by follows StrFilter, so the filter must not bring its own group by.
            Str = Str & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & DtLast(i) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" & Format(FrmDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
            Str = Str & StrFilter
            Str = Str & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            Str = Str & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & DtLast(i) & "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(FrmDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
            Str = Str & StrFilter
            Str = Str & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            ' Non-tagged stones follow the same rule of positive receipts and negative issues;
            ' their group by omits Remarks because Remarks is Null here.
            Str = Str & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & DtLast(i) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(FrmDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(i > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            Str = Str & StrFilter
            Str = Str & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            Str = Str & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0))*-1 StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0))*-1 StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0))*-1 StonePcs,0 DiamondPcs,sum(isnull(Amount,0))*-1 StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0))*-1 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & DtLast(i) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(FrmDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(i > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            Str = Str & StrFilter
            Str = Str & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            Str = Str & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & DtLast(i) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(FrmDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(i > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            Str = Str & StrFilter
            Str = Str & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            Str = Str & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0))*-1 DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0))*-1 DiaWtGm,0 StonePcs,sum(isnull(Pieces,0))*-1 DiamondPcs,0 StoneAmt,sum(isnull(Amount,0))*-1 DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0))*-1 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & DtLast(i) & "NonTagStone T where isnull(DiaStone,'')='D'  and  Rdate Between '" & Format(FrmDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(i > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I' "
            Str = Str & StrFilter
            Str = Str & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next
        ' SELECT INTO cannot create a table whose name already exists. The per-node name therefore
        ' goes to SKCLEAR before SKCREATE runs the statement, and Node_Id in the name keeps each
        ' node's table apart.
        SKCLEAR("SKTAGCHPLUSS" & Trim(Node_Id), conset.TranCon)
        SKCREATE(Str, conset.TranCon)
        ' This is set before the summary query is built, so every IIf on TagChGped takes its first
        ' branch: TagId is selected and grouped, and Remarks carries the average rate.
        TagChGped = True

        '*** Adding Rate For Customer Purchase Estimate . . .
        Str = "Select 0 maker,0 DesignCode,0 StyleCode,0 ColourCode,0 Sno," & _
        "P.ProName,S.SubProName,Null PlusDate," & _
        "" & IIf(TagChGped, " T.TagId", " Null") & " TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight," & _
        "cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,Null PictPath,0 TagNo," & _
        IIf(TagChGped, " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", " Null") & " Remarks into SKTAGCHPLUSS1" & Trim(Node_Id) & " from SKTAGCHPLUSS" & Trim(Node_Id) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(FrmDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 "
        ' The summary query totals the work table per tag type, size, branch, product, subproduct
        ' and tag. Remarks is sum(RateID)/sum(Pieces) rounded to 2 places: 350 over 3 pieces gives
        ' 116.67, and it stays Null when pieces net to zero. The inner join drops rows whose
        ' ProCode has no Product, while the left join keeps rows without a SubProduct.
        Str = Str & StrFilter
        Str = Str & " group by T.TagType,T.SizeCode,T.branch,proname,subproname,t.procode,t.subcode " & IIf(TagChGped, ",T.TagId", "")
        ' This uses the same clear-then-create order as the first table; it reads SKTAGCHPLUSS, so
        ' it must be built second.
        SKCLEAR("SKTAGCHPLUSS1" & Trim(Node_Id), conset.TranCon)
        SKCREATE(Str, conset.TranCon)
    End Sub

    Private Sub TxtMaxPcs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxPcs.TextChanged
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkMaxPcs.CheckedChanged

    End Sub

    Private Sub LstStockGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Enter
        ' Paired with the Leave handler, which passes 0 for the same list.
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter turns the checked codes into a filter for the second list and moves focus there; F1
    ''' reloads the first list from its source table.
    ''' </summary>
    Private Sub LstStockGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStockGroup.KeyDown
        Dim I As Integer
        Dim SelectCondition As String
        If e.KeyCode = Keys.Enter Then
            SelectCondition = ""
            ' A checked item 0 means no filter: SelectCondition stays empty and the second list
            ' gets every active row.
            If LstStockGroup.Items.Item(0).Checked = True Then
            Else
                For I = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items.Item(I).Checked = True Then
                        If Trim(SelectCondition) <> "" Then SelectCondition = SelectCondition & ","
                        ' The code is the text after the backtick, read with Val. For example,
                        ' "Gold `12" has the backtick at 6, so Mid from 7 yields "12", giving 12.
                        ' Text with no number after the backtick yields 0.
                        SelectCondition = SelectCondition & Val(Trim(Mid(LstStockGroup.Items.Item(I).Text, InStr(Trim(LstStockGroup.Items.Item(I).Text), "`") + 1)))
                    End If
                Next
                ' When nothing beyond item 0 is checked, the user is told and focus stays on this
                ' list.
                If Trim(SelectCondition) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
            End If
            ' For these company codes the second list holds product groups, and for others it
            ' holds products: groups are filtered by StockGroupCode, products by PCounterCode.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Then
                If Trim(SelectCondition) <> "" Then SelectCondition = " and isnull(StockGroupCode,0) in (" & SelectCondition & ") "
                ' Rows with active = 'N' are excluded, while a Null active counts as active.
                LstProductGroup = FillListView(LstProductGroup, 550, "select ProductGroup Name,ProductGroupCode Code from ProductGroup where isnull(active,'')<>'N' " & SelectCondition & " order by Name", MainCon, "ALL")
            Else
                If Trim(SelectCondition) <> "" Then SelectCondition = " and isnull(PCounterCode,0) in (" & SelectCondition & ") "
                LstProductGroup = FillListView(LstProductGroup, 550, "select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' " & SelectCondition & " order by Name", MainCon, "ALL")
            End If
            LstProductGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 uses the same company test to choose between stock groups and counters for the
            ' first list, matching the column the Enter branch filters on.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Then
                LstStockGroup = FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
            Else
                LstStockGroup = FillListView(LstStockGroup, 550, "select PCounter Name,PCounterCode Code from PCounter where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
            End If
        End If
    End Sub

    Private Sub LstStockGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstStockGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.SelectedIndexChanged

    End Sub
End Class
