' Serves the item-name form's search grid, the Enter-key flow through its rate fields, focus
' colouring of its inputs, and a timer that can end the program. cmdRun_Click builds a filtered
' query on Subproduct from the search inputs and binds the result to the Msf grid with a fixed
' column layout. The Enter handlers pass the same KeyEventArgs on to the next field's handler, so
' one key press can run the checks of several fields in a row. Almost every Enter and Leave
' handler calls BackColorSk, which turns the focused control aqua and resets it when focus leaves.
Imports System
Imports System.IO.File
Imports System.Math
Imports System.Convert
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Globalization.CultureInfo
Imports Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its Tick handler compares two dates on MainForm and ends the whole process once the
    ''' from-date is later than the to-date. WithEvents is needed for the Handles SkTimer.Tick
    ''' clause to bind.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Declared WithEvents so that CboTaged_Leave and CboTaged_SelectedIndexChanged can use
    ''' Handles. TxtMRPR_KeyDown reads its first letter to decide whether a zero MRP is allowed.
    ''' </summary>
    Friend WithEvents CboTaged As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Plain text and combo boxes go back to white on leave (pattern 0). Check boxes go back to
    ''' transparent (pattern 2), so their background does not hide the form behind them.
    ''' </summary>
    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Hides the DataSearch panel, then runs a query whose WHERE clause grows with each filled
    ''' search input. All filters are ANDed, so every filter the user sets narrows the rows
    ''' returned.
    ''' </summary>
    Private Sub cmdRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRun.Click
        DataSearch.Visible = False
        'comando 1 ricerca a scelta
        Dim cmdstr As String = "Select rno,Active,SubCode,SubProName,(Select Top 1 ShName from Product where ProCode=S.ProCode) HSNCODE,SubShName,defaultWeight,Pieces," & _
                               "ProCode,FIFOGP,Stone,SaleBillNo,SaleReturnBillNo,PurchaseBillNo,PurchaseReturnBillNo,ReceiptBillNo," & _
                               "IssueBillNo,SaleBillGenerate,SaleReturnBillGenerate,PurchaseBillGenerate,PurchaseReturnBillGenerate,ReceiptBillGenerate," & _
                               "IssueBillGenerate,Category,Metal,SubName,ProjectCode,PCounter," & _
                               "Rate,TagType,Unit,Sales,SalesReturn,Purchase,PurchaseReturn,RateEdit,UnitEdit,CustomerIncentive," & _
                               "EANCode,BulkRate,NoDaysReOrder,DivisionCode,Taged,PDepartmentCode,(Select Top 1 Type from TagType where TagTypeCode=S.TagType) Brand,TagType BrandCode,(Select Top 1 Tax from Category where Categorycode=(Select Top 1 Category from Product where Procode=S.ProCode)) [Tax %],SOrder,UomCode,SubProNameT " & _
                               "from Subproduct s where isnull(subproname,'')<>'.............' "

        ' Val gives 0 for blank or non-numeric text, so only a positive code adds this filter. The
        ' value is a number, never raw text, when it enters the SQL.
        If Val(TxtEProcode.Text) > 0 Then cmdstr = cmdstr & " and procode =" & Val(TxtEProcode.Text)
        If Val(TxtESubcode.Text) > 0 Then cmdstr = cmdstr & " and subcode =" & Val(TxtESubcode.Text)
        ' The EAN code is passed as a parameter, not concatenated. The parameter is added below
        ' under the same Trim check, so the placeholder and its value always appear together.
        If Trim(TxtEEanCode.Text) <> "" Then cmdstr = cmdstr & " and eancode =@EanCode"

        ' This filter is always added. With an empty TxtSearch the parameter becomes "%", which
        ' matches every non-null name, so a blank search lists all items except the dotted
        ' placeholder row.
        cmdstr = cmdstr & " and subproname like @SubProName"

        ' Blank or "ALL" means no tag-type filter. "ALL" matches the extra entry that the F1
        ' handler passes to FillComboBox1.
        If Trim(cboETagType.Text) <> "" And Trim(cboETagType.Text) <> "ALL" Then
            ' Takes the code after the first backtick, e.g. "RINGS`12" gives InStr 6, Mid from 7,
            ' then "12", then TagType=12. With no backtick InStr is 0, Mid starts at 1, and Val of
            ' text that starts with a letter gives TagType=0.
            cmdstr = cmdstr & " and TagType=" & Val(Trim(Mid(cboETagType.Text, InStr(Trim(cboETagType.Text), "`") + 1)))
        End If

        ' This can add a second ProCode condition next to the TxtEProcode one. Both are ANDed, so
        ' two different codes return no rows.
        If Trim(cboEProName.Text) <> "" And Trim(cboEProName.Text) <> "ALL" Then
            cmdstr = cmdstr & " and ProCode=" & Val(Trim(Mid(cboEProName.Text, InStr(Trim(cboEProName.Text), "`") + 1)))
        End If

        cmdstr = cmdstr & " Order by subProName"

        ' Using closes the connection when the block ends, even if Fill throws. The adapter and
        ' DataSet are local and are rebuilt on every Run click.
        Using VCon As New SqlConnection
        VCon.ConnectionString = HeadMainStr
        VCon.Open()
        Dim Vadp As New SqlDataAdapter(cmdstr, VCon)
        If Trim(TxtEEanCode.Text) <> "" Then Vadp.SelectCommand.Parameters.AddWithValue("@EanCode", Trim(TxtEEanCode.Text))
        ' Adds the trailing "%" to make a starts-with match, e.g. "GOL" matches "GOLD RING" but
        ' not "ROSE GOLD".
        Vadp.SelectCommand.Parameters.AddWithValue("@SubProName", Trim(TxtSearch.Text) & "%")
        Dim Vds As New DataSet

        ' The table name includes Node_Id, and the same name is used below to pick the table for
        ' binding.
        Vadp.Fill(Vds, "SKsubproduct" & Node_Id)
        With Msf
            ' Setting DataSource to Nothing first makes the grid rebuild its columns from the new
            ' table, not keep the earlier binding's columns.
            .DataSource = Nothing
            .DataSource = Vds.Tables("SKsubproduct" & Node_Id)
            ' Column indices are positional in the grid. Adding, removing or reordering fields in
            ' the SELECT list shifts which data each index hides or sizes.
            .Cols(0).Visible = False
            ' Only indices 1 to 4, 30, 46 and 47 are left visible. Index 30 keeps its default
            ' width.
            .Cols(1).Width = 30 : .Cols(2).Width = 75 : .Cols(3).Width = 375 : .Cols(4).Width = 125
            .Cols(5).Visible = False : .Cols(6).Visible = False : .Cols(7).Visible = False
            .Cols(8).Visible = False : .Cols(9).Visible = False : .Cols(10).Visible = False
            .Cols(11).Visible = False : .Cols(12).Visible = False : .Cols(13).Visible = False
            .Cols(14).Visible = False : .Cols(15).Visible = False : .Cols(16).Visible = False
            .Cols(17).Visible = False : .Cols(18).Visible = False : .Cols(19).Visible = False
            .Cols(20).Visible = False : .Cols(21).Visible = False : .Cols(22).Visible = False
            .Cols(23).Visible = False : .Cols(24).Visible = False : .Cols(25).Visible = False
            .Cols(26).Visible = False : .Cols(27).Visible = False : .Cols(28).Visible = False
            .Cols(29).Visible = False : .Cols(31).Visible = False : .Cols(32).Visible = False
            .Cols(33).Visible = False : .Cols(34).Visible = False : .Cols(35).Visible = False
            .Cols(36).Visible = False : .Cols(37).Visible = False : .Cols(38).Visible = False
            .Cols(39).Visible = False : .Cols(40).Visible = False : .Cols(41).Visible = False
            .Cols(42).Visible = False : .Cols(43).Visible = False : .Cols(44).Visible = False
            .Cols(45).Visible = False : .Cols(46).Width = 90 : .Cols(47).Width = 100
            .Cols(48).Visible = False : .Cols(49).Visible = False
            .Refresh()
        End With
        End Using
    End Sub

    Private Sub cboETagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboETagType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboETagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboETagType.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the list of active tag types (Active not 'N') and adds an "ALL" entry.
            ' The returned combo replaces the field.
            cboETagType = FillComboBox1(cboETagType, "select Type Name,TagTypeCode Code from TagType where isnull(Active,'')<>'N' order by Type", HeadMainCon, "ALL", 1)
        End If
    End Sub

    Private Sub cboEProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEProName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboEProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboEProName.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the list of active products with an "ALL" entry. cmdRun_Click reads the
            ' code after the backtick from the chosen text.
            cboEProName = FillComboBox1(cboEProName, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N' order by ProName", HeadMainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartment.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves on only when the text holds a nonzero code after the backtick. A plain
            ' name or an empty box shows the message and keeps focus here.
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) = 0 Then MsgBox("Invalid Department") : Exit Sub
            ' Calls the reorder-days handler directly with this Enter key event, so that field's
            ' Enter logic runs now.
            TxtReOrdDays_KeyDown(TxtReOrdDays, e)
        ElseIf e.KeyCode = Keys.F1 Then
            ' Unlike the search combos, an empty string is passed in place of "ALL", so no
            ' catch-all entry can be picked as a department.
            CboDepartment = FillComboBox1(CboDepartment, "select Distinct PDepartment Name,PDepartmentcode Code from PDepartment where isnull(Active,'')<>'N' order by PDepartment", HeadMainCon, "", 1)
            ' Preselects the first department so the box is never left blank after a reload. An
            ' empty result leaves the text as it was.
            If CboDepartment.Items.Count > 0 Then CboDepartment.Text = CboDepartment.Items(0)
            ' Sends F4 to open the dropdown of the focused combo, so the user can choose right
            ' after the reload.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboDepartment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDepartment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged

    End Sub

    Private Sub TxtEanCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEanCode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbProductCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProductCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbProductCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbProductCounter.SelectedIndexChanged

    End Sub

    Private Sub CboTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub CboTaged_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaged.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTaged_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTaged.SelectedIndexChanged

    End Sub

    Private Sub CboUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboUnit.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboUnit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboUnit.SelectedIndexChanged

    End Sub

    Private Sub TxtPurRateR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurRateR.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPurRateR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPurRateR.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Zero, negative, blank or non-numeric rates (Val gives 0) are rejected and the chain
            ' stops here.
            If Val(TxtPurRateR.Text) <= 0 Then MsgBox("Invalid PurRate") : Exit Sub
            ' A purchase rate of exactly 1 sets MRP, sale rate and all five wholesale rates to 1
            ' before the chain goes on, so the MRP check below then passes.
            If Val(TxtPurRateR.Text) = 1 Then TxtMRPR.Text = 1 : TxtSalRateR.Text = 1 : TxtWholeSaleRate1R.Text = 1 : TxtWholeSaleRate2R.Text = 1 : TxtWholeSaleRate3R.Text = 1 : TxtWholeSaleRate4R.Text = 1 : TxtWholeSaleRate5R.Text = 1
            ' Forwards the same Enter event to the MRP handler, which checks the MRP and moves on
            ' to CboActive.
            TxtMRPR_KeyDown(TxtMRPR, e)
        End If
    End Sub

    Private Sub TxtPurRateR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurRateR.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPurRateR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPurRateR.TextChanged

    End Sub

    Private Sub TxtMRPR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMRPR.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMRPR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMRPR.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero MRP is accepted only when CboTaged starts with "Y" in either case, e.g. "Yes"
            ' or "y". Otherwise a zero or blank MRP sends focus back here.
            If UCase(Mid(Trim(CboTaged.Text), 1, 1)) <> "Y" Then
                If Val(TxtMRPR.Text) = 0 Then MsgBox("Invalid MRP") : TxtMRPR.Focus() : Exit Sub
            End If
            ' When Entmode is 1, Active is forced to "YES" and its Enter handler runs at once, so
            ' the user never stops on that combo.
            If Entmode = 1 Then CboActive.Text = "YES" : CboActive_KeyDown(CboActive, e) : Exit Sub
            ' Otherwise focus goes to CboActive and F4 opens its dropdown so the user can pick a
            ' value.
            CboActive.Focus()
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtMRPR_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtMRPR.Layout

    End Sub

    Private Sub TxtMRPR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMRPR.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMRPR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMRPR.TextChanged

    End Sub

    Private Sub ChkUnit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkUnit.CheckedChanged

    End Sub

    Private Sub TxtSalRateR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalRateR.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSalRateR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalRateR.KeyDown
        ' Each wholesale handler calls the next one with the same Enter event. One Enter here runs
        ' through rates 1 to 5 and reaches ChkSales_KeyDown without stopping on the wholesale
        ' boxes.
        If e.KeyCode = Keys.Enter Then TxtWholeSaleRate1R_KeyDown(TxtWholeSaleRate1R, e) : Exit Sub
    End Sub

    Private Sub TxtSalRateR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalRateR.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSalRateR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSalRateR.TextChanged

    End Sub

    Private Sub TxtWholeSaleRate1R_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate1R.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWholeSaleRate1R_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWholeSaleRate1R.KeyDown
        If e.KeyCode = Keys.Enter Then TxtWholeSaleRate2R_KeyDown(TxtWholeSaleRate2R, e) : Exit Sub
    End Sub

    Private Sub TxtWholeSaleRate2R_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate2R.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWholeSaleRate2R_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWholeSaleRate2R.KeyDown
        If e.KeyCode = Keys.Enter Then TxtWholeSaleRate3R_KeyDown(TxtWholeSaleRate3R, e) : Exit Sub
    End Sub

    Private Sub TxtWholeSaleRate3R_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate3R.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWholeSaleRate3R_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWholeSaleRate3R.KeyDown
        If e.KeyCode = Keys.Enter Then TxtWholeSaleRate4R_KeyDown(TxtWholeSaleRate4R, e) : Exit Sub
    End Sub

    Private Sub TxtWholeSaleRate4R_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate4R.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWholeSaleRate4R_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWholeSaleRate4R.KeyDown
        If e.KeyCode = Keys.Enter Then TxtWholeSaleRate5R_KeyDown(TxtWholeSaleRate5R, e) : Exit Sub
    End Sub

    Private Sub TxtWholeSaleRate5R_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate5R.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWholeSaleRate5R_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWholeSaleRate5R.KeyDown
        ' The last link in the rate chain hands the Enter event to the ChkSales handler.
        If e.KeyCode = Keys.Enter Then ChkSales_KeyDown(ChkSales, e) : Exit Sub
    End Sub


    ''' <summary>
    ''' Str is typed Object, so BackColor is resolved by late binding. Any control works, but an
    ''' object without a BackColor property fails at run time.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        'Pattern 1 aqua
        'Pattern 2 TransParent
        'pattern 0 white
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            ' Any pattern other than 1 or 2, including the 0 that the Leave handlers pass, gives
            ' white.
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub chkBulkRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBulkRate.Leave
        ' Check boxes reset to Transparent, pattern 2, when left, while text and combo boxes reset
        ' to White.
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkIncentive_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkIncentive.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkPurchase_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPurchase.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkPurchaseReturn_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPurchaseReturn.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkRate.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkSales_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSales.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkSalesReturn_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSalesReturn.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkUnit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkUnit.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkUnit.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub TxtEEanCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEEanCode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEEanCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEEanCode.KeyDown

    End Sub

    Private Sub TxtEEanCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEEanCode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEProcode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEProcode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEProcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEProcode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtESubcode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtESubcode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtESubcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtESubcode.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' This handler and the Leave one below have no Handles clause, so they run only when attached
    ''' with AddHandler.
    ''' </summary>
    Private Sub TxtESubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtESubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPieces_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtProcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProcode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtShName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSubcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSubcode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWholeSaleRate1R_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate1R.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWholeSaleRate2R_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate2R.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWholeSaleRate3R_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate3R.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWholeSaleRate4R_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate4R.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWholeSaleRate5R_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate5R.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Disabling the timer before the message box stops more ticks from opening more boxes
        ' while this one is showing. End then stops the process at once, without the normal form
        ' closing events.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SkTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub

End Class
