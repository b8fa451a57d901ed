' Keyboard handlers for an item-entry form that move focus from field to field on Enter and fill
' related lookups from the database. Choosing a product by name finds its code. It then narrows
' the division and department lists to that product, copies its category and category tax, and
' loads the counter list before handing on to the tag-type handler. Combo boxes hold entries as
' text of the form Name`Code, and later queries use the code after the backtick. Typing an item
' name lists sub-products by prefix, and Enter on the last bill combo checks the rates and calls
' save.
Imports System.Data.SqlClient

Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter turns the typed product name into a code and passes it on to the division, department,
    ''' category, tax and counter fields. F1 reloads the product list and opens it. F3 opens the
    ''' product form with this form's department and division preselected.
    ''' </summary>
    Private Sub CboProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim BarcodeSql As String
            Dim RS As SqlDataReader
            ' Reset to 0 first so a name with no match leaves code 0; the product queries then
            ' find nothing and the handler ends by sending focus to the category box instead of
            ' the tag type.
            TxtProcode.Text = 0
            ' Single quotes in the name are doubled so a name such as Men's Wear stays one SQL
            ' string literal.
            RS = SKDATA("Select * from Product where ProName='" & Replace(Trim(CboProduct.Text), "'", "''") & "'", HeadMainCon)
            ' Appending an empty string turns a NULL code into text, so Val yields 0 instead of
            ' failing on DBNull.
            If RS.Read Then TxtProcode.Text = Val(RS!ProCode & "")
            ' Only active divisions that this product belongs to are listed, so the choice is
            ' narrowed to the chosen product.
            CboDivision = FillComboBox1(CboDivision, "select Distinct Division Name,Divisioncode Code from Division where isnull(Active,'')<>'N' and DivisionCode in(Select Distinct DivisionCode from Product where ProCode=" & Val(TxtProcode.Text) & ") order by Division", HeadMainCon, "", 1)
            ' The first row is selected so the department query below has a division code to
            ' parse.
            If CboDivision.Items.Count > 0 Then CboDivision.Text = CboDivision.Items.Item(0)
            ' The division code is the text after the backtick: for Silk`12, InStr finds the
            ' backtick at 5, Mid starts at 6 and Val gives 12. With no backtick InStr returns 0,
            ' Mid starts at 1 and Val of a plain name gives 0.
            CboDepartment = FillComboBox1(CboDepartment, "select Distinct PDepartment Name,PDepartmentcode Code from PDepartment where isnull(Active,'')<>'N' and PDepartmentCode in(select distinct PDepartmentCode from Division where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") order by PDepartment", HeadMainCon, "", 1)
            If CboDepartment.Items.Count > 0 Then CboDepartment.Text = CboDepartment.Items.Item(0)
            RS = SKDATA("select * from Division where isnull(Active,'')<>'N' and divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & " and PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & " ", HeadMainCon)
            If RS.Read = False Then
            End If
            RS = SKDATA("select * from Product where isnull(Active,'')<>'N' and divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & " ", HeadMainCon)
            If RS.Read = False Then
            End If
            ' The category is cleared first so a product with no matching row does not keep the
            ' previous product's category.
            CboCategory.Text = ""
            BarcodeSql = ""
            ' The category's tax is aliased Taxs so the reader fetches it by a distinct name among
            ' all the columns that select * brings in from the joined tables.
            RS = SKDATA("select C.Tax Taxs,*,Counter,Categoryname,MetalName from Product P Left outer join Metal M on M.Metalcode=P.Metal Left outer join PCounter PC on PC.Countercode=P.PCounter Left outer join Category C on Categorycode=P.Category where Procode=" & Val(TxtProcode.Text) & "", HeadMainCon)
            If RS.Read Then
                ' Rebuilt as Name`Code so CboCategory_KeyDown can parse the code back out; a NULL
                ' name or code becomes an empty side of the backtick.
                CboCategory.Text = IIf((RS!categoryName & "") = "", "", Trim(RS!categoryName)) & "`" & IIf((RS!categoryCode & "") = "", "", RS!categoryCode)
                TxtTax.Text = Val(RS!Taxs & "")
            End If
            With CmbProductCounter
                .Items.Clear()
                ' ALL with code 0 is added ahead of the counters and is the entry selected after
                ' the loop, so the box starts on ALL and not on one counter.
                .Items.Add("ALL" & "`" & 0)
                MainForm.StrSql = New SqlClient.SqlCommand("select Counter ProName,counterCode ProCode from PCounter  where isnull(Active,'')<>'N' order by Counter", HeadMainCon)
                ' State is a ConnectionState; any non-zero state such as Open counts as True, so
                ' an open connection is closed and the Open call after it does not fail.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read = True
                    ' Each counter is shown as Name`Code, like the other combo boxes.
                    .Items.Add(If((MainForm.RSS!ProName & "") = "", "", Trim(MainForm.RSS!ProName)) & "`" & IIf((MainForm.RSS!ProCode & "") = "", "", MainForm.RSS!ProCode))
                    R = R + 1
                End While
                .Text = .Items.Item(0)
            End With
            ' A found product moves on by calling the tag-type handler with the same Enter
            ' arguments, as if Enter were pressed there; an unknown product sends focus to the
            ' category box so one can be picked by hand.
            If Val(TxtProcode.Text) > 0 Then
                CboTagType_KeyDown(CboTagType, e)
            Else
                CboCategory.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refills the list with active product names only, without codes, because Enter
            ' looks the code up by name.
            CboProduct = FillComboBoxNormal(CboProduct, "select ProName Name from Product where isnull(Active,'')<>'N' Order by name", HeadMainCon, "")
            CboProduct.Focus()
            ' F4 sent to the focused combo box opens its drop-down list.
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F3 Then
            CboProduct.Focus()
            ReturnSet2 = "TEXTILEITEM" : MainForm.Picture1.Visible = False
            MainForm.VISIBLES()
            ' Because of the flag, Show runs only the first time; later F3 presses reuse the form
            ' and only restore its window.
            If VfrmSuperMarketProduct = False Then FrmTextileProduct.Show()
            VfrmSuperMarketProduct = True
            FrmTextileProduct.WindowState = FormWindowState.Normal
            ' The add-button handler runs before the department and division lists are filled, so
            ' the fills below are the last to touch those lists.
            FrmTextileProduct.CmdAdd_Click(FrmTextileProduct.CmdAdd, SKClick)
            ' Each list gets only the active row whose code matches this form's selection, and
            ' that row is then selected.
            FrmTextileProduct.CboDepartment = FillComboBox1(FrmTextileProduct.CboDepartment, "select Distinct PDepartment Name,PDepartmentcode Code from PDepartment where isnull(Active,'')<>'N' and PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & " order by PDepartment", HeadMainCon, "", 1)
            If FrmTextileProduct.CboDepartment.Items.Count > 0 Then FrmTextileProduct.CboDepartment.Text = FrmTextileProduct.CboDepartment.Items.Item(0)
            FrmTextileProduct.CboDivision = FillComboBox1(FrmTextileProduct.CboDivision, "select Distinct Division Name,Divisioncode Code from Division where isnull(Active,'')<>'N' and DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & " ", HeadMainCon, "", 1)
            If FrmTextileProduct.CboDivision.Items.Count > 0 Then FrmTextileProduct.CboDivision.Text = FrmTextileProduct.CboDivision.Items.Item(0)
        End If
    End Sub
    Private Sub CboProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Enter handlers pass 1 and the matching Leave handlers pass 0 to BackColorSk, so each gain of
    ''' focus is paired with a loss.
    ''' </summary>
    Private Sub TxtSubcode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSubcode.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSubcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSubcode.KeyDown
        If e.KeyCode = Keys.Enter Then TxtSubProName.Focus()
    End Sub
    Private Sub TxtSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSubProName.Enter
        BackColorSk(sender, 1)
        ' The length cap of 50 is set again each time the box gains focus.
        TxtSubProName.MaxLength = 50
    End Sub
    ''' <summary>
    ''' An empty name stops here with a message; otherwise the short name is prefilled and focus
    ''' moves to the Tamil name.
    ''' </summary>
    Private Sub TxtSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtSubProName.Text) = "" Then
                MsgBox("Invalid Item Name") : Exit Sub
            End If
            ' The short name is the first 10 characters of the trimmed name, so Cotton Shirt Blue
            ' becomes Cotton Shi; shorter names are copied whole.
            TxtShName.Text = Mid(Trim(TxtSubProName.Text), 1, 10)
            TxtTamilName.Focus()
        End If
    End Sub

    Private Sub TxtSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSubProName.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtSubProName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSubProName.TextChanged
        ' The list is made visible on every change but refilled only when the trimmed text is
        ' non-empty, so clearing the box leaves the last matches on screen.
        With cusflx
            .Visible = True
            If Len(Trim(TxtSubProName.Text)) >= 1 Then
                ' Clear removes the columns as well as the rows, so the columns are added again
                ' before filling.
                .Clear()
                .Columns.Add("Rno", 1, HorizontalAlignment.Center)
                .Columns.Add("     Item Name", 350, HorizontalAlignment.Left)
                .Columns.Add("ItemCode", 100, HorizontalAlignment.Left)
                ' The typed text is passed as a parameter and followed by %, so Sil lists Silk
                ' Saree and Silver Border but not Pure Silk.
                MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,SubProName,SubCode from SubProduct where subproname like @SubProName + '%' order by subproname", HeadMainCon)
                MainForm.StrSql.Parameters.AddWithValue("@SubProName", Trim(TxtSubProName.Text))
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read = True
                    ' The item text holds Rno, and the two sub-items hold the name and code under
                    ' the second and third columns.
                    .Items.Add(IIf(MainForm.RSS!Rno & "" = "", "", MainForm.RSS!Rno))
                    ' Each sub-item is added with placeholder text, and that text is then
                    ' overwritten with the value read.
                    .Items(R).SubItems.Add(CStr(0)).Text = IIf(MainForm.RSS!SubProName & "" = "", "", MainForm.RSS!SubProName)
                    .Items(R).SubItems.Add(CStr(1)).Text = IIf(MainForm.RSS!SubCode & "" = "", "", MainForm.RSS!Subcode)
                    R = R + 1
                End While
            End If
        End With
    End Sub
    Private Sub TxtPieces_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPieces_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPieces.KeyDown
        If e.KeyCode = Keys.Enter Then TxtAscending.Focus()
    End Sub
    Private Sub TxtShName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShName.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtShName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtShName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboUnit.Focus()
        End If
    End Sub
    Private Sub TxtShName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShName.KeyPress

    End Sub
    Private Sub cbostone_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbostone.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub cbostone_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbostone.KeyDown
        If e.KeyCode = Keys.Enter Then TxtDefaultWeight.Focus()
    End Sub
    Private Sub cbostone_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbostone.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub cbostone_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbostone.SelectedIndexChanged

    End Sub
    Private Sub TxtFIFOGP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFIFOGP.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtFIFOGP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFIFOGP.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCategory.Focus()
        End If
    End Sub
    Private Sub CboActive_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboActive.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter hands off to the sales-rate handler. Escape hands off to the unit check box's handler,
    ''' which gets key arguments other than the ones received here.
    ''' </summary>
    Private Sub CboActive_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboActive.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSalRateR_KeyDown(TxtSalRateR, e)
        ElseIf e.KeyCode = Keys.Escape Then
            ChkUnit_KeyDown(ChkUnit, E1)
        End If
    End Sub
    Private Sub CboActive_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboActive.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboActive_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CboActive.MouseClick

    End Sub
    Private Sub CboActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboActive.SelectedIndexChanged

    End Sub

    Private Sub TxtDefaultWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDefaultWeight.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDefaultWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDefaultWeight.KeyDown
        If e.KeyCode = Keys.Enter Then
            If e.KeyCode = Keys.Enter Then
                ' The purchase rate is set to 1 before its handler runs with the same Enter
                ' arguments, so that handler works with this value.
                TxtPurRateR.Text = 1 : TxtPurRateR_KeyDown(TxtPurRateR, e)
            End If
        End If
    End Sub
    Private Sub TxtDefaultWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDefaultWeight.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDefaultWeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDefaultWeight.TextChanged

    End Sub
    Private Sub CboSalesBill_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalesBill.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter walks the bill combos in a fixed order: sales, purchase, sales return, purchase
    ''' return, receipt, then issue, where validation and saving happen.
    ''' </summary>
    Private Sub CboSalesBill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalesBill.KeyDown
        If e.KeyCode = Keys.Enter Then
            If e.KeyCode = Keys.Enter Then CboPurchaseBill.Focus()
        End If
    End Sub
    Private Sub CboPurchaseBill_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPurchaseBill.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboPurchaseBill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPurchaseBill.KeyDown
        If e.KeyCode = Keys.Enter Then
            If e.KeyCode = Keys.Enter Then CboSalesReturnBill.Focus()
        End If
    End Sub
    Private Sub CboSalesReturnBill_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalesReturnBill.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboSalesReturnBill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalesReturnBill.KeyDown
        If e.KeyCode = Keys.Enter Then
            If e.KeyCode = Keys.Enter Then CboPurchaseReturnBill.Focus()
        End If
    End Sub
    Private Sub CboPurchaseReturnBill_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPurchaseReturnBill.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboPurchaseReturnBill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPurchaseReturnBill.KeyDown
        If e.KeyCode = Keys.Enter Then
            If e.KeyCode = Keys.Enter Then CboReceiptBill.Focus()
        End If
    End Sub
    Private Sub CboReceiptBill_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboReceiptBill.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboReceiptBill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboReceiptBill.KeyDown
        If e.KeyCode = Keys.Enter Then
            If e.KeyCode = Keys.Enter Then CboIssueBill.Focus()
        End If
    End Sub
    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        ' Enter leads from metal to the FIFO field, which in turn leads to category.
        If e.KeyCode = Keys.Enter Then TxtFIFOGP.Focus()
    End Sub
    Private Sub TxtFIFOGP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFIFOGP.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtFIFOGP_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFIFOGP.TextChanged

    End Sub
    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter reads the tax of the category whose code follows the backtick and then continues at
    ''' tag type. F1 loads the active category list and selects its first entry.
    ''' </summary>
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RSC As SqlDataReader
            ' Text with no backtick makes Mid start at 1, so the whole text is compared with
            ' CategoryCode.
            RSC = SKDATA("Select * from Category where CategoryCode='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "' ", HeadMainCon)
            ' Tax is reset to 0 so a code with no category row gives zero tax and not the previous
            ' category's tax.
            TxtTax.Text = 0
            If RSC.Read Then TxtTax.Text = Val(RSC!Tax & "")
            CboTagType_KeyDown(CboTagType, e)
        ElseIf e.KeyCode = Keys.F1 Then
            CboCategory = FillComboBox1(CboCategory, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' order by CategoryName", HeadMainCon, "", 0)
            If CboCategory.Items.Count > 0 Then CboCategory.Text = CboCategory.Items.Item(0)
        End If
    End Sub
    Private Sub CboIssueBill_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIssueBill.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboIssueBill_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles CboIssueBill.Invalidated

    End Sub
    ''' <summary>
    ''' Enter here ends the field chain and leads to save.
    ''' </summary>
    Private Sub CboIssueBill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboIssueBill.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The checks run only when Entmode is 2; in any other mode save is called with no
            ' checks. They run in order and stop at the first failure, focusing that field, so one
            ' field is corrected per attempt.
            If Entmode = 2 Then
                If Trim(TxtEanCode.Text) = "" Then
                    MsgBox("Ean Code is Empty")
                    TxtEanCode.Focus()
                    Exit Sub
                ElseIf Val(TxtMRPR.Text) = 0 Then
                    MsgBox("Invalid MRP")
                    TxtMRPR.Focus()
                    Exit Sub
                ElseIf Val(TxtSalRateR.Text) = 0 Then
                    MsgBox("Invalid Sales Rate")
                    TxtSalRateR.Focus()
                    Exit Sub
                ElseIf Val(TxtPurRateR.Text) = 0 Then
                    MsgBox("Invalid Purchase Rate")
                    TxtPurRateR.Focus()
                    Exit Sub
                ElseIf Val(TxtWholeSaleRate1R.Text) = 0 Then
                    MsgBox("Invalid Whole Sales Rate 1")
                    TxtWholeSaleRate1R.Focus()
                    Exit Sub
                ElseIf Val(TxtWholeSaleRate2R.Text) = 0 Then
                    MsgBox("Invalid Whole Sales Rate 2")
                    TxtWholeSaleRate2R.Focus()
                    Exit Sub
                ElseIf Val(TxtWholeSaleRate3R.Text) = 0 Then
                    MsgBox("Invalid Whole Sales Rate 3")
                    TxtWholeSaleRate3R.Focus()
                    Exit Sub
                ElseIf Val(TxtWholeSaleRate4R.Text) = 0 Then
                    MsgBox("Invalid Whole Sales Rate 4")
                    TxtWholeSaleRate4R.Focus()
                    Exit Sub
                ElseIf Val(TxtWholeSaleRate5R.Text) = 0 Then
                    MsgBox("Invalid Whole Sales Rate 5")
                    TxtWholeSaleRate5R.Focus()
                    Exit Sub
                End If
            End If
            ' Reached only when every check passed or Entmode is not 2.
            save()


        End If
    End Sub


End Class
