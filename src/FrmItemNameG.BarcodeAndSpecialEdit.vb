' Provides a barcode-driven rate lookup and an inline item grid on the item form. When an EAN code
' is entered or chosen, matching RateMaster rows for the current sub code fill the MRP, purchase,
' sale and five wholesale rate boxes. Enter then moves focus from stock to the bill date and round
' to the branch combo. Button2 loads all SubProduct rows into DataGridView1, with department,
' division, product and brand names looked up. Clicking a lookup column places ComboBox1 over the
' row, and editing the name, reorder days or short name writes straight back to SubProduct.
Imports System.Data.SqlClient
Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read only in TxtEanCode_KeyDown, where a value of 1 makes the department combo default to
    ''' its first item; it is assigned outside these handlers.
    ''' </summary>
    Dim Entmode As Integer

#Region "Entity Transfer Shortkey Flow"
    '-------------------Enter Transfer ----------------(Enter Click)
    Private Sub TxtEanCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEanCode.Enter
        ' Each Enter handler in this region makes this same BackColorSk call with 1 when its field
        ' gets focus.
        BackColorSk(sender, 1)
    End Sub
    '------------------ Enter Transfer ----------------(Enter Key Down)
    Private Sub TxtEanCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEanCode.KeyDown
        ' Only Enter runs the lookup. DtpBillDate_KeyDown also calls this handler directly with
        ' its own key arguments.
        If e.KeyCode = Keys.Enter Then
            Dim AdoRs As SqlDataReader
            AdoRs = Nothing
            ' Val turns a blank or non-numeric sub code into 0, and doubling quotes keeps a code
            ' like AB'C inside the SQL literal as AB''C. Rows marked Active 'N' are skipped, while
            ' a null Active counts as active.
            AdoRs = SKDATA("Select * from RateMaster where SubCode=" & Val(TxtSubcode.Text) & " and isnull(Active,'')<>'N' and  eancode='" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'", Conset.HeadMainCon)
            ' Each row read overwrites the boxes, so with several matches the last row wins; with
            ' no match the boxes keep their earlier values.
            Do While AdoRs.Read
                ' Appending "" turns a DBNull into an empty string so Val gives 0, and zero shows
                ' as blank; otherwise the value gets two decimals, e.g. 12.5 shows as "12.50".
                TxtMRPR.Text = IIf(Val(AdoRs("Mrp") & "") = 0, "", Format(Val(AdoRs("Mrp") & ""), "0.00"))
                TxtPurRateR.Text = IIf(Val(AdoRs("PurRate") & "") = 0, "", Format(Val(AdoRs("PurRate") & ""), "0.00"))
                TxtSalRateR.Text = IIf(Val(AdoRs("SalRate") & "") = 0, "", Format(Val(AdoRs("SalRate") & ""), "0.00"))
                TxtWholeSaleRate1R.Text = IIf(Val(AdoRs("WholeSale1") & "") = 0, "", Format(Val(AdoRs("WholeSale1") & ""), "0.00"))
                TxtWholeSaleRate2R.Text = IIf(Val(AdoRs("WholeSale2") & "") = 0, "", Format(Val(AdoRs("WholeSale2") & ""), "0.00"))
                TxtWholeSaleRate3R.Text = IIf(Val(AdoRs("WholeSale3") & "") = 0, "", Format(Val(AdoRs("WholeSale3") & ""), "0.00"))
                TxtWholeSaleRate4R.Text = IIf(Val(AdoRs("WholeSale4") & "") = 0, "", Format(Val(AdoRs("WholeSale4") & ""), "0.00"))
                TxtWholeSaleRate5R.Text = IIf(Val(AdoRs("WholeSale5") & "") = 0, "", Format(Val(AdoRs("WholeSale5") & ""), "0.00"))
            Loop
            AdoRs.Close()
            ' In mode 1 the department is reset to the first listed entry, but only when the list
            ' has items.
            If Entmode = 1 Then
                If CboDepartment.Items.Count > 0 Then
                    CboDepartment.Text = CboDepartment.Items(0)
                End If
            End If
            ' F4 is the Windows key that drops down a combo box, so the branch list opens as soon
            ' as it gets focus.
            CboBranch.Focus()
            SendKeys.Send("{F4}")
        End If
    End Sub
    '------------------Enter Transfer ----------------(Selected index change)
    Private Sub TxtEanCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEanCode.SelectedIndexChanged
        Dim AdoRs As SqlDataReader
        AdoRs = Nothing
        ' Runs the same query as the Enter path so that picking a code from the list refreshes the
        ' rates. Unlike that path, it leaves focus where it is and clears the stock box.
        AdoRs = SKDATA("Select * from RateMaster where SubCode=" & Val(TxtSubcode.Text) & " and isnull(Active,'')<>'N' and  eancode='" & Replace(Trim(TxtEanCode.Text), "'", "''") & "'", Conset.HeadMainCon)
        Do While AdoRs.Read
            TxtMRPR.Text = IIf(Val(AdoRs("Mrp") & "") = 0, "", Format(Val(AdoRs("Mrp") & ""), "0.00"))
            TxtPurRateR.Text = IIf(Val(AdoRs("PurRate") & "") = 0, "", Format(Val(AdoRs("PurRate") & ""), "0.00"))
            TxtSalRateR.Text = IIf(Val(AdoRs("SalRate") & "") = 0, "", Format(Val(AdoRs("SalRate") & ""), "0.00"))
            TxtWholeSaleRate1R.Text = IIf(Val(AdoRs("WholeSale1") & "") = 0, "", Format(Val(AdoRs("WholeSale1") & ""), "0.00"))
            TxtWholeSaleRate2R.Text = IIf(Val(AdoRs("WholeSale2") & "") = 0, "", Format(Val(AdoRs("WholeSale2") & ""), "0.00"))
            TxtWholeSaleRate3R.Text = IIf(Val(AdoRs("WholeSale3") & "") = 0, "", Format(Val(AdoRs("WholeSale3") & ""), "0.00"))
            TxtWholeSaleRate4R.Text = IIf(Val(AdoRs("WholeSale4") & "") = 0, "", Format(Val(AdoRs("WholeSale4") & ""), "0.00"))
            TxtWholeSaleRate5R.Text = IIf(Val(AdoRs("WholeSale5") & "") = 0, "", Format(Val(AdoRs("WholeSale5") & ""), "0.00"))
        Loop
        AdoRs.Close()
        TxtStock.Text = ""
    End Sub
    '------------------opening stock --------------------(Enter Click)
    Private Sub TxtOpStk_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOpStk.Enter
        BackColorSk(sender, 1)
    End Sub
    '------------------opening stock --------------------(Enter Key Down)
    Private Sub TxtOpStk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOpStk.KeyDown
        ' Together with the KeyPress handler below, this swallows keys so the opening stock box
        ' cannot be typed into, and Enter does not move on from it.
        e.Handled = True
    End Sub
    '------------------opening stock --------------------(Enter Key press)
    Private Sub TxtOpStk_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOpStk.KeyPress
        e.Handled = True
    End Sub
    '-------------------Stockdate --------------------(Enter Click)
    Private Sub TxtStock_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStock.Enter
        BackColorSk(sender, 1)
    End Sub
    '------------------Stock Date --------------------(Enter Key Down)
    Private Sub TxtStock_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStock.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the stock box moves to the bill date picker, and Enter there returns to the
            ' EAN lookup.
            DtpBillDate.Focus()
        End If
    End Sub
    '-------------------Enter Transfer --------------------(Enter Key Down)
    Private Sub DtpBillDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpBillDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Reruns the EAN lookup as if Enter had been pressed there, so the rates are read
            ' again and focus then moves to CboBranch.
            TxtEanCode_KeyDown(TxtEanCode, e)
        End If
    End Sub
#End Region
#Region "Item Wise Field Change"

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Panel1.Visible = True
        Dim CON As New SqlConnection
        CON.ConnectionString = HeadMainStr
        CON.Open()
        ' Positions matter, because the click and edit handlers test column indexes. Counting from
        ' 0, ItemName is 1, Department 3, Division 4, SubDivision 5, RDays 6, ShortName 44 and
        ' Brand 48. Inserting or removing a selected field shifts those numbers. The correlated
        ' Top 1 subqueries turn each stored code into its display name.
        Dim CMD1 = New SqlDataAdapter("Select SubCode Code,SubProName ItemName,'' S,(Select Top 1 PDepartment from PDepartment where Pdepartmentcode=S.Pdepartmentcode) Department,(Select Top 1 Division from Division where Divisioncode=S.DivisionCode) Division,(Select Top 1 Proname from Product where Procode=S.Procode) SubDivision,NoDaysReOrder RDays,defaultWeight,Pieces,Active,FIFOGP,Stone,SaleBillNo,SaleReturnBillNo,PurchaseBillNo,PurchaseReturnBillNo,ReceiptBillNo,IssueBillNo,SaleBillGenerate,SaleReturnBillGenerate,PurchaseBillGenerate,PurchaseReturnBillGenerate,ReceiptBillGenerate,IssueBillGenerate,Category,Metal,SubName,ProjectCode,PCounter,Rate,TagType,Unit,Sales,SalesReturn,Purchase,PurchaseReturn,RateEdit,UnitEdit,CustomerIncentive,EANCode,BulkRate,Procode,Rno,PDepartmentCode,SubShName ShortName,DivisionCode,Taged,PDepartmentCode,(Select Top 1 Type from TagType where TagTypeCode=S.TagType) Brand,TagType BrandCode from Subproduct S order by SubProName", CON)
        Dim ds1 As New DataSet
        ' The table name carries the Node_Id suffix, and the grid binds to it by that same name
        ' below.
        CMD1.Fill(ds1, "SKsubproduct1" & "" & Node_Id & "")
        CON.Close()

        With DataGridView1
            .Visible = True
            Panel1.Top = 60
            Panel1.Height = 615
            Panel1.Width = 1150
            Panel1.Left = 0
            .Top = 30
            .Height = 500
            ' Clearing the source and the column count first removes columns from an earlier load,
            ' so the grid builds its columns fresh from this table.
            .DataSource = Nothing
            .ColumnCount = 0
            .Left = 3
            .Width = 1000
            .DataSource = ds1.Tables("SKsubproduct1" & "" & Node_Id & "")
            ' The first seven columns are sized by position and the later ones by name. Column 2,
            ' the empty S placeholder, is hidden.
            .Columns(0).Width = 50 '"Code"
            .Columns(1).Width = 300 '"ItemName"
            .Columns(2).Visible = False 'S
            .Columns(3).Width = 150 'Department
            .Columns(4).Width = 200 'Division
            .Columns(5).Width = 200 'SubDivision
            .Columns(6).Width = 40 'RDays
            .Columns("BrandCode").Visible = False

            .Columns("Brand").Width = 200 'Brand
            .Refresh()
        End With
    End Sub
    'Datagrid Cell Change
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        With DataGridView1
            Dim txt As String = ""
            Dim RowN As Integer
            Dim Col As Integer
            Dim CurrentRow As Integer
            RowN = e.RowIndex
            ' A header click reports row -1, so it is ignored.
            If RowN < 0 Then Exit Sub
            Col = e.ColumnIndex
            ' Only the Department, Division, SubDivision and Brand columns (3, 4, 5, 48) open the
            ' picker; all other cells are left to normal grid editing.
            If Col = 3 Or Col = 4 Or Col = 5 Or Col = 48 Then
            Else
                Exit Sub
            End If

            ComboBox1.Visible = True
            ComboBox1.Text = ""

            ' This is the offset of the clicked row among the visible rows. For example, clicking
            ' row 40 while row 30 is first on screen gives 10, so the combo top is 11 row heights
            ' plus 30. Offsets over 23 add the current cell's column index instead of 30.
            CurrentRow = RowN - .FirstDisplayedCell.RowIndex
            If CurrentRow <= 23 Then
                ComboBox1.Top = ((CurrentRow + 1) * .CurrentRow.Height) + 30
            Else
                ComboBox1.Top = ((CurrentRow + 1) * .CurrentRow.Height) + .CurrentCellAddress.X + 1
            End If
            ComboBox1.Refresh()
            If Col = 3 Then
                ComboBox1.Left = 400
                ComboBox1.Width = 200
                ' The union gives the row's current department Sno 0 and the other active ones Sno
                ' 1, sorted by name, so Items(0) is the current value. The filled combo returned
                ' by FillComboBox1 replaces ComboBox1.
                ComboBox1 = FillComboBox1(ComboBox1, "Select PDepartment Name,PDepartmentCode Code,0 Sno from PDepartment where PDepartmentcode=" & Val(Trim(.Item("PDepartmentCode", RowN).Value & "")) & " union Select PDepartment Name,PDepartmentCode Code,1 Sno from PDepartment where PDepartmentCode<>" & Val(Trim(.Item("PDepartmentCode", RowN).Value & "")) & " and isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, "", 1)
                If ComboBox1.Items.Count > 0 Then
                    ComboBox1.Text = ComboBox1.Items(0)
                End If
                ComboBox1.Focus()
            ElseIf Col = 4 Then
                ComboBox1.Left = 550
                ComboBox1.Width = 400
                ' Divisions are limited to those under the row's current department, with the
                ' row's own division listed first.
                ComboBox1 = FillComboBox1(ComboBox1, "Select Division Name,DivisionCode Code,0 Sno from Division where Divisioncode=" & Val(Trim(.Item("Divisioncode", RowN).Value & "")) & " union Select Division Name,DivisionCode Code,1 Sno from Division where DivisionCode<>" & Val(Trim(.Item("Divisioncode", RowN).Value & "")) & " and PDepartmentCode=" & Val(Trim(.Item("PDepartmentCode", RowN).Value & "")) & " and isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, "", 0)
                If ComboBox1.Items.Count > 0 Then
                    ComboBox1.Text = ComboBox1.Items(0)
                End If
                ComboBox1.Focus()
            ElseIf Col = 5 Then
                ComboBox1.Left = 750
                ComboBox1.Width = 250
                ' Products are limited to those under the row's current division, again with the
                ' row's own product listed first.
                ComboBox1 = FillComboBox1(ComboBox1, "Select ProName Name,ProCode Code,0 Sno from Product where Procode=" & Val(Trim(.Item("ProCode", RowN).Value & "")) & " union Select ProName Name,ProCode Code,1 Sno from Product where Procode<>" & Val(Trim(.Item("ProCode", RowN).Value & "")) & " and Divisioncode=" & Val(Trim(.Item("Divisioncode", RowN).Value & "")) & "  and isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, "", 1)
                If ComboBox1.Items.Count > 0 Then
                    ComboBox1.Text = ComboBox1.Items(0)
                End If
                ComboBox1.Focus()

            ElseIf Col = 48 Then
                ComboBox1.Left = 785
                ComboBox1.Width = 200
                ' Every tag type gets Sno 1, so no current brand is put first; Items(0) is simply
                ' the first active type by name.
                ComboBox1 = FillComboBox1(ComboBox1, "Select Type Name,TagTypeCode Code,1 Sno from TagType where isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, "", 1)

                If ComboBox1.Items.Count > 0 Then
                    ComboBox1.Text = ComboBox1.Items(0)
                End If
                ComboBox1.Focus()
            Else
            End If
        End With
    End Sub

    ' Datagrid Change
    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        Dim RowN As Integer
        With DataGridView1
            ' The column is taken from the grid's current cell, while the row comes from the
            ' event. Each branch clears Transfered and updates one SubProduct field for the row's
            ' Code.
            If .CurrentCell.ColumnIndex = 1 Then
                RowN = e.RowIndex
                ' Item names are trimmed, uppercased and quote-doubled before saving. A False
                ' result from SKCREATE shows the failure message, and the grid keeps the edited
                ' text either way.
                If SKCREATE("Update SubProduct set Transfered='',SubProName='" & UCase(Replace(Trim(.Item("ItemName", RowN).Value & ""), "'", "''")) & "' where subcode=" & Val(Trim(.Item("Code", RowN).Value & "")) & "", HeadMainCon) Then
                Else
                    MsgBox("Fail UpDate")
                End If
            ElseIf .CurrentCell.ColumnIndex = 6 Then
                RowN = e.RowIndex
                ' Reorder days go through Val, so a non-numeric entry is stored as 0.
                If SKCREATE("Update SubProduct set Transfered='',NoDaysReorder=" & Val(Trim(.Item("RDays", RowN).Value & "")) & " where subcode=" & Val(Trim(.Item("Code", RowN).Value & "")) & "", HeadMainCon) Then
                Else
                    MsgBox("Fail UpDate")
                End If
            ElseIf .CurrentCell.ColumnIndex = 44 Then
                RowN = e.RowIndex
                ' Column 44 is ShortName, which is saved uppercased to the subshname field.
                If SKCREATE("Update SubProduct set Transfered='',subshname='" & UCase(Replace(Trim(.Item("ShortName", RowN).Value & ""), "'", "''")) & "' where subcode=" & Val(Trim(.Item("Code", RowN).Value & "")) & "", HeadMainCon) Then
                Else
                    MsgBox("Fail UpDate")
                End If
            End If
        End With
    End Sub
#End Region

End Class
