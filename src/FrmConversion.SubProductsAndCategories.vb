' Converts rows of the Inventory table into SubProduct and Category master records, and the START
' button dispatches to these or to other conversion routines by combo index. Both routines load a
' result set into the DataProduct grid through a short-lived connection on MainStr. They then walk
' the grid row by row, updating SkPrgBar and Label1, looking up existing records through SKDATA on
' MainCon and inserting only what is missing. Each insert is assembled in the shared StrColumn and
' StrInsert strings, which must be built in the same order so each value lands in its column. New
' codes are written back to Inventory, and ConversionData records whether the run reached the end
' or stopped on an error.
Partial Public Class FrmConversion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates one SubProduct row for each distinct Inventory description that has no SubProduct
    ''' yet, and links the matching Inventory rows to it through Subcode.
    ''' </summary>
    Private Sub SubProduct()
        Dim ScoCon As New SqlClient.SqlConnection
        Dim TadaAdapter As SqlClient.SqlDataAdapter
        Dim tadadataset As DataSet
        Dim Counter As Integer
        Dim TagTypeCode As Double
        Dim Category As String
        Dim RsSub As SqlClient.SqlDataReader

        ' This connection is used only to fill the dataset and is closed right after, so the
        ' loop's lookups and inserts all go through MainCon.
        ScoCon.ConnectionString = MainStr
        ScoCon.Open()

        ' The GETDATE result is thrown away; the reader is closed at once because a SqlConnection
        ' without MARS allows only one open reader, and later SKDATA calls reuse MainCon.
        Rs = SKDATA("SELECT GETDATE() FROM CODE WITH (NOLOCK)", MainCon)
        Rs.Close()

        TadaAdapter = New SqlClient.SqlDataAdapter("Select distinct * from inventory order by InventoryCode", ScoCon)
        tadadataset = New DataSet
        TadaAdapter.Fill(tadadataset, "SKSuperConversion" & Node_Id)
        ScoCon.Close()

        With DataProduct
            .DataSource = tadadataset.Tables("SKSuperConversion" & Node_Id)
            .Refresh()
        End With

        Dim UOM As String
        Dim Weight As Double
        Dim Pieces As Double
        With DataProduct
            Dim StrCompName As String
            Dim StrShortName As String
            Dim pro As Long
            If .Rows.Count > 0 Then
                SkPrgBar.Maximum = .Rows.Count
                For Counter = 0 To .Rows.Count - 1
                    ' Counter runs from 0 to Count - 1, so the value always stays below the
                    ' Maximum set just above.
                    SkPrgBar.Value = Counter
                    SkPrgBar.Refresh()
                    ' Shows total, rows done and rows left, e.g. 50 rows at Counter 10 reads
                    ' "SubProduct Processing 50 - 10 = 40".
                    Label1.Text = "SubProduct Processing " & DataProduct.Rows.Count & " - " & Counter & " = " & DataProduct.Rows.Count - Counter
                    Label1.Refresh()
                    ' Appending "" turns a DBNull cell into an empty string before Trim, so null
                    ' descriptions become "" instead of raising.
                    StrCompName = Trim(DataProduct.Item("description", Counter).Value & "")
                    StrShortName = Trim(DataProduct.Item("Shortdescription", Counter).Value & "")
                    ' Rows whose short name contains an apostrophe are skipped with a message,
                    ' which is why the short name is inserted later without quote doubling.
                    If InStr(Trim(StrShortName), "'", CompareMethod.Text) > 0 Then
                        MsgBox("This Shortname is not Proper " & StrShortName & " Kindly Create Manual")
                        Continue For
                    End If

                    ' Val yields 0 for a blank or non-numeric cell, so missing ProCode, Weight or
                    ' TagTypeCode values become 0 in the insert.
                    pro = Val(DataProduct.Item("ProCode", Counter).Value)
                    Category = Trim(DataProduct.Item("Category", Counter).Value & "")
                    Weight = Val(DataProduct.Item("Weight", Counter).Value)
                    Pieces = 1
                    UOM = Trim(DataProduct.Item("UOM", Counter).Value & "")
                    TagTypeCode = Val(DataProduct.Item("TagTypeCode", Counter).Value)
                    ' The blank-description check runs after the apostrophe check, so a row with a
                    ' bad short name still shows its message even if its description is empty.
                    If Trim(StrCompName) = "" Then
                        Continue For
                    End If

                    RsSub = SKDATA("Select * from SubProduct where SubProName='" & Replace(Trim(StrCompName), "'", "''") & "' ", MainCon)
                    ' Only names with no existing SubProduct row are inserted, so when several
                    ' Inventory rows share a description only the first one (lowest InventoryCode,
                    ' given the ORDER BY) creates the record.
                    If RsSub.Read = False Then
                        StrColumn = "SubProName,"
                        StrInsert = "'" & UCase(Replace(Trim(StrCompName), "'", "''")) & "',"
                        StrColumn = StrColumn & "Procode,"
                        StrInsert = StrInsert & Val(pro) & ","
                        StrColumn = StrColumn & "Rate,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "subshname,"
                        ' The short name is uppercased and cut to its first 10 characters, e.g.
                        ' "Gold Chain 22K" becomes "GOLD CHAIN".
                        StrInsert = StrInsert & "'" & UCase(Mid(Trim(StrShortName), 1, 10)) & "',"
                        StrColumn = StrColumn & "Unit,"
                        StrInsert = StrInsert & "'" & Replace(Trim(UOM), "'", "''") & "',"
                        StrColumn = StrColumn & "EanCode,"
                        StrInsert = StrInsert & "'',"
                        StrColumn = StrColumn & "Category,"
                        StrInsert = StrInsert & "'" & UCase(Replace(Trim(Category), "'", "''")) & "',"
                        StrColumn = StrColumn & "PCounter,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TagType,"
                        StrInsert = StrInsert & Val(TagTypeCode) & ","
                        StrColumn = StrColumn & "metal,"
                        StrInsert = StrInsert & "'O',"
                        StrColumn = StrColumn & "Sales,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "SalesReturn,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "Purchase,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "PurchaseReturn,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "RateEdit,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "UnitEdit,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "CustomerIncentive,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "BulkRate,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "Active,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "defaultweight,"
                        StrInsert = StrInsert & Val(Weight) & ","
                        StrColumn = StrColumn & "pieces,"
                        StrInsert = StrInsert & Val(Pieces) & ","
                        StrColumn = StrColumn & "fifogp,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "stone,"
                        StrInsert = StrInsert & "'N',"

                        StrColumn = StrColumn & "SaleBillGenerate,"
                        StrInsert = StrInsert & "'G',"
                        StrColumn = StrColumn & "purchaseBillGenerate,"
                        StrInsert = StrInsert & "'G',"
                        StrColumn = StrColumn & "SaleReturnBillGenerate,"
                        StrInsert = StrInsert & "'G',"
                        StrColumn = StrColumn & "purchaseReturnBillGenerate,"
                        StrInsert = StrInsert & "'G',"
                        StrColumn = StrColumn & "ReceiptBillGenerate,"
                        StrInsert = StrInsert & "'G',"
                        StrColumn = StrColumn & "IssueBillGenerate"
                        StrInsert = StrInsert & "'G'"

                        ' From here on, any runtime error jumps to SKError; on success execution
                        ' simply falls through to that label with Err.Description empty.
                        On Error GoTo SKError
                        RsSub.Close()
                        ' The command is first run as a plain select and its reader closed, then
                        ' reused for the inserts by swapping CommandText; RsSub is closed
                        ' beforehand so MainCon has no reader open.
                        Dim TarnCod4 As New SqlClient.SqlCommand("Select * from sysobjects", MainCon)
                        RsSub = TarnCod4.ExecuteReader
                        If RsSub.IsClosed = False Then RsSub.Close()
                        TarnCod4.Transaction = MAINS
                        ' SubCode is taken from the row's InventoryCode, so the new SubProduct and
                        ' its Inventory rows share the same number.
                        TarnCod4.CommandText = "insert into SubProduct(" & StrColumn & ",SubCode) values (" & StrInsert & "," & Val(DataProduct.Item("InventoryCode", Counter).Value) & ")"
                        TarnCod4.ExecuteNonQuery()
                        ' Every Inventory row with this description gets the same Subcode, which
                        ' ties later duplicates of the description to this first record.
                        TarnCod4.CommandText = "Update Inventory set Subcode=" & Val(DataProduct.Item("InventoryCode", Counter).Value) & " where description='" & Replace(Trim(StrCompName), "'", "''") & "'"
                        TarnCod4.ExecuteNonQuery()
SKError:
                        ' A non-empty Err.Description means one of the statements above failed;
                        ' the message is shown and the whole conversion stops with ConversionData
                        ' False.
                        If Trim(Err.Description) <> "" Then
                            MsgBox(Err.Description)
                            ConversionData = False
                            Exit Sub
                        End If
                        ' This update covers every SubProduct row, not only the new one, and runs
                        ' after each insert so all EanCode values match SubCode.
                        TarnCod4.CommandText = "Update SubProduct set EanCode=SubCode"
                        TarnCod4.ExecuteNonQuery()
                    Else
                        RsSub.Close()
                    End If
                Next
                ' Set after the loop even when rows were skipped; with an empty grid the flag is
                ' left unchanged.
                ConversionData = True
            End If
        End With

    End Sub
    ''' <summary>
    ''' Builds one Category per distinct category code and tax pair in Inventory, ensuring eight
    ''' ledger accounts exist for it first, then stamps Inventory with the generated category code.
    ''' </summary>
    Private Sub CategoryConversion()
        Dim ScoCon As New SqlClient.SqlConnection
        Dim TadaAdapter As SqlClient.SqlDataAdapter
        Dim taxpercent As Double
        Dim Tadadataset As DataSet

        Dim Counter As Integer
        Dim StrCon As SqlClient.SqlConnection
        Dim TrnSaction As SqlClient.SqlTransaction
        Dim StrComband As SqlClient.SqlCommand
        Dim Rs As SqlClient.SqlDataReader
        Dim RsValidate As SqlClient.SqlDataReader
        Dim StrCode As String
        Dim StrCategory As String
        Dim StrTax As String

        ScoCon.ConnectionString = MainStr
        ScoCon.Open()

        Dim SalesCode As Double
        Dim SalTaxCode As Double
        Dim SalReturnCode As Double
        Dim SalRetTaxCode As Double
        Dim PurchaseCode As Double
        Dim PurTaxCode As Double
        Dim PurReturnCode As Double
        Dim PurRetTaxCode As Double

        Rs = SKDATA("SELECT GETDATE() FROM CODE WITH (NOLOCK)", MainCon)
        Rs.Close()

        ' Nulls in categorycode and tax become '' so they group into one pair, and Percentage is
        ' the first TaxMaster rate for that tax code, or null when none matches.
        TadaAdapter = New SqlClient.SqlDataAdapter("select distinct isnull(categorycode,'') categorycode,isnull(tax,'') Tax,(Select Top 1 Percentage from TaxMaster where TaxCode=I.Tax) Percentage from inventory I order by categorycode", ScoCon)
        Tadadataset = New DataSet
        TadaAdapter.Fill(Tadadataset, "SKSuperConversion" & Node_Id)
        ScoCon.Close()

        With DataProduct
            .DataSource = Tadadataset.Tables("SKSuperConversion" & Node_Id)
            .Refresh()
        End With
        With DataProduct
            If .Rows.Count > 0 Then
                SkPrgBar.Maximum = .Rows.Count
                For Counter = 0 To .Rows.Count - 1
                    SkPrgBar.Value = Counter
                    SkPrgBar.Refresh()
                    Label1.Text = "Category Processing " & DataProduct.Rows.Count & " - " & Counter & " = " & DataProduct.Rows.Count - Counter
                    Label1.Refresh()
                    ' Codes are reset per row so a value found for the previous category cannot
                    ' carry over into this one.
                    SalesCode = 0
                    SalTaxCode = 0
                    PurchaseCode = 0
                    PurTaxCode = 0
                    SalReturnCode = 0
                    SalRetTaxCode = 0
                    PurReturnCode = 0
                    PurRetTaxCode = 0

                    ' The category name joins code and tax with no separator, e.g. code "GOLD" and
                    ' tax "T5" give "GOLDT5".
                    StrCategory = Trim(.Item("categorycode", Counter).Value) & Trim(.Item("Tax", Counter).Value)
                    StrTax = Trim(.Item("Tax", Counter).Value)
                    StrCode = Trim(.Item("categorycode", Counter).Value)

                    ' Format rounds the rate to two decimals as text and the assignment converts
                    ' it back to a Double, e.g. a blank Percentage gives Val("") = 0, stored as 0.
                    taxpercent = Format(Val(Trim(.Item("Percentage", Counter).Value & "")), "0.00")

                    ' Each of the eight accounts is found by an exact name such as "Sal : GOLDT5
                    ' A/C"; when missing, Save is called with that name and StrCuscode is then
                    ' read as the new account's code.
                    Rs = SKDATA("Select * from Customer where cusname='Sal : " & Replace(Trim(StrCategory), "'", "''") & " A/C'", MainCon)
                    If Rs.Read() Then
                        ' An existing account with an empty cuscode yields 0 here, which makes the
                        ' check after the eight lookups skip this category.
                        SalesCode = IIf(Rs.Item("cuscode") & "" = "", 0, Rs.Item("cuscode"))
                        Rs.Close()
                    Else
                        Rs.Close()
                        Save("Sal : " & Trim(StrCategory) & " A/C")
                        SalesCode = StrCuscode
                    End If
                    Rs = SKDATA("Select * from Customer where cusname='Sal_Tax : " & Replace(Trim(StrCategory), "'", "''") & " A/C'", MainCon)
                    If Rs.Read() Then
                        SalTaxCode = IIf(Rs.Item("cuscode") & "" = "", 0, Rs.Item("cuscode"))
                        Rs.Close()
                    Else
                        Rs.Close()
                        Save("Sal_Tax : " & Trim(StrCategory) & " A/C")
                        SalTaxCode = StrCuscode
                    End If
                    Rs = SKDATA("Select * from Customer where cusname='Pur : " & Replace(Trim(StrCategory), "'", "''") & " A/C'", MainCon)
                    If Rs.Read() Then
                        PurchaseCode = IIf(Rs.Item("cuscode") & "" = "", 0, Rs.Item("cuscode"))
                        Rs.Close()
                    Else
                        Rs.Close()
                        Save("Pur : " & Trim(StrCategory) & " A/C")
                        PurchaseCode = StrCuscode

                    End If
                    Rs = SKDATA("Select * from Customer where cusname='Pur_Tax : " & Replace(Trim(StrCategory), "'", "''") & " A/C'", MainCon)
                    If Rs.Read() Then
                        PurTaxCode = IIf(Rs.Item("cuscode") & "" = "", 0, Rs.Item("cuscode"))
                        Rs.Close()
                    Else
                        Rs.Close()
                        Save("Pur_Tax : " & Trim(StrCategory) & " A/C")
                        PurTaxCode = StrCuscode
                    End If

                    Rs = SKDATA("Select * from Customer where cusname='Sal_Ret : " & Replace(Trim(StrCategory), "'", "''") & " A/C'", MainCon)
                    If Rs.Read() Then
                        SalReturnCode = IIf(Rs.Item("cuscode") & "" = "", 0, Rs.Item("cuscode"))
                        Rs.Close()
                    Else
                        Rs.Close()
                        Save("Sal_Ret : " & Trim(StrCategory) & " A/C")
                        SalReturnCode = StrCuscode
                    End If
                    Rs = SKDATA("Select * from Customer where cusname='Sal_Ret_Tax : " & Replace(Trim(StrCategory), "'", "''") & " A/C'", MainCon)
                    If Rs.Read() Then
                        SalRetTaxCode = IIf(Rs.Item("cuscode") & "" = "", 0, Rs.Item("cuscode"))
                        Rs.Close()
                    Else
                        Rs.Close()
                        Save("Sal_Ret_Tax : " & Trim(StrCategory) & " A/C")
                        SalRetTaxCode = StrCuscode
                    End If
                    Rs = SKDATA("Select * from Customer where cusname='Pur_Ret : " & Replace(Trim(StrCategory), "'", "''") & " A/C'", MainCon)
                    If Rs.Read() Then
                        PurReturnCode = IIf(Rs.Item("cuscode") & "" = "", 0, Rs.Item("cuscode"))
                        Rs.Close()
                    Else
                        Rs.Close()
                        Save("Pur_Ret : " & Trim(StrCategory) & " A/C")
                        PurReturnCode = StrCuscode
                    End If
                    Rs = SKDATA("Select * from Customer where cusname='Pur_Ret_Tax : " & Replace(Trim(StrCategory), "'", "''") & " A/C'", MainCon)
                    If Rs.Read() Then
                        PurRetTaxCode = IIf(Rs.Item("cuscode") & "" = "", 0, Rs.Item("cuscode"))
                        Rs.Close()
                    Else
                        Rs.Close()
                        Save("Pur_Ret_Tax : " & Trim(StrCategory) & " A/C")
                        PurRetTaxCode = StrCuscode
                    End If

                    ' If any of the eight account codes is still 0, no category is created,
                    ' because every ledger column of the new Category row needs a real account.
                    If SalesCode = 0 Or SalTaxCode = 0 Or PurchaseCode = 0 Or PurTaxCode = 0 Or SalReturnCode = 0 Or SalRetTaxCode = 0 Or PurReturnCode = 0 Or PurRetTaxCode = 0 Then
                        ' The message shows the code this row would have received, built the same
                        ' way as CategoryCode below.
                        MsgBox("Invaild Account Code" & Mid(Trim("SSSS" & Counter), Len(Trim("SSSS" & Counter)) - 4) & "   " & StrCategory)
                        Continue For
                    End If

                    RsValidate = SKDATA("Select * from Category where categoryname='" & Replace(Trim(StrCategory), "'", "''") & "'", MainCon)
                    ' A category whose name already exists is left as it is, and its Inventory
                    ' rows are not restamped.
                    If RsValidate.Read = False Then
                        StrColumn = "CategoryName,"
                        StrInsert = "'" & UCase(Replace(Trim(StrCategory), "'", "''")) & "',"
                        StrColumn = StrColumn & "CategoryCode,"
                        ' The code is the last five characters of "SSSS" followed by Counter, e.g.
                        ' Counter 7 gives "SSSS7", 12 gives "SSS12" and 12345 gives "12345".
                        StrInsert = StrInsert & "'" & Mid(Trim("SSSS" & Counter), Len(Trim("SSSS" & Counter)) - 4) & "',"

                        StrColumn = StrColumn & "Tax,"
                        ' The same rounded rate is written to both Tax and PTax.
                        StrInsert = StrInsert & Val(taxpercent) & ","

                        StrColumn = StrColumn & "PTax,"
                        StrInsert = StrInsert & Val(taxpercent) & ","

                        StrColumn = StrColumn & "Active,"
                        StrInsert = StrInsert & "'Y',"

                        StrColumn = StrColumn & "Purity,"
                        StrInsert = StrInsert & "100,"

                        StrColumn = StrColumn & "SalesCode,"
                        StrInsert = StrInsert & Val(SalesCode) & ","

                        StrColumn = StrColumn & "SalTaxCode,"
                        StrInsert = StrInsert & Val(SalTaxCode) & ","

                        StrColumn = StrColumn & "PurchaseCode,"
                        StrInsert = StrInsert & Val(PurchaseCode) & ","

                        StrColumn = StrColumn & "PurTaxCode,"
                        StrInsert = StrInsert & Val(PurTaxCode) & ","

                        StrColumn = StrColumn & "SalReturnCode,"
                        StrInsert = StrInsert & Val(SalReturnCode) & ","

                        StrColumn = StrColumn & "SalRetTaxCode,"
                        StrInsert = StrInsert & Val(SalRetTaxCode) & ","

                        StrColumn = StrColumn & "PurReturnCode,"
                        StrInsert = StrInsert & Val(PurReturnCode) & ","

                        StrColumn = StrColumn & "PurRetTaxCode,"
                        StrInsert = StrInsert & Val(PurRetTaxCode) & ","

                        StrColumn = StrColumn & "SaleBillno,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "PurchaseBillNo,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "SaleReturnBillno,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "PurchaseReturnBillNo,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "ReceiptBillNo,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "IssueBillNo"
                        StrInsert = StrInsert & "0"

                        RsValidate.Close()

                        On Error GoTo SKError

                        ' Because the code comes from the row position rather than the data, an
                        ' existing Category with the same code is checked for and the row is
                        ' skipped if one is found.
                        RsValidate = SKDATA("Select * from Category where CategoryCode='" & Trim(Mid(Trim("SSSS" & Counter), Len(Trim("SSSS" & Counter)) - 4)) & "'", MainCon)
                        If RsValidate.Read Then
                            MsgBox("CategoryCode Already Exist  " & Mid(Trim("SSSS" & Counter), Len(Trim("SSSS" & Counter)) - 4) & "   " & StrCategory)
                            RsValidate.Close()
                            ' Jumps past the commit to the label at the end of this branch, so the
                            ' loop moves on to the next row with nothing written.
                            GoTo [Continue]
                        End If

                        If RsValidate.IsClosed = False Then RsValidate.Close()
                        StrCon = Nothing
                        ' A separate connection carries this row's transaction, so the Category
                        ' insert and the Inventory update below are committed or rolled back
                        ' together.
                        StrCon = New SqlClient.SqlConnection(MainStr)
                        StrCon.Open()

                        ' As in SubProduct, the command first runs a plain select whose reader is
                        ' closed so the connection has no open reader before the transaction
                        ' begins.
                        StrComband = New SqlClient.SqlCommand("Select * from sysobjects", StrCon)
                        RsValidate = StrComband.ExecuteReader
                        If RsValidate.IsClosed = False Then RsValidate.Close()
                        TrnSaction = StrCon.BeginTransaction
                        StrComband.Transaction = TrnSaction
                        StrComband.CommandText = "insert into Category(" & StrColumn & ") values (" & StrInsert & ")"
                        StrComband.ExecuteNonQuery()
                        ' The isnull comparisons match the isnull in the loading query, so
                        ' Inventory rows with a null code or tax are stamped as well when the pair
                        ' was read as ''.
                        StrComband.CommandText = "Update Inventory set Category='" & Mid(Trim("SSSS" & Counter), Len(Trim("SSSS" & Counter)) - 4) & "' where isnull(CategoryCode,'')='" & Replace(Trim(StrCode), "'", "''") & "' and isnull(Tax,'')='" & Replace(Trim(StrTax), "'", "''") & "'"
                        StrComband.ExecuteNonQuery()

SKError:
                        ' On failure the open transaction is rolled back and its connection closed
                        ' before the routine exits with ConversionData False; on success execution
                        ' falls through here with Err.Description empty.
                        If Trim(Err.Description) <> "" Then
                            MsgBox(Err.Description)
                            If TrnSaction IsNot Nothing Then TrnSaction.Rollback()
                            If StrCon IsNot Nothing Then StrCon.Close()
                            ConversionData = False
                            Exit Sub
                        End If
                        ' Commits this row's insert and update, then drops the transaction and
                        ' connection so the next row opens fresh ones.
                        TrnSaction.Commit()
                        TrnSaction = Nothing
                        StrCon.Close()
[Continue]:
                    Else
                        RsValidate.Close()
                    End If
                Next
                ' As in SubProduct, reaching the end sets the flag even when rows were skipped,
                ' and an empty grid leaves it unchanged.
                ConversionData = True
            End If
        End With
    End Sub

#Region "Footer Functions"
    ''' <summary>START runs the conversion chosen in CboConversion.</summary>
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        ' Indexes 0 to 12 each map to one routine; any other index, including -1 when nothing is
        ' selected, runs nothing.
        Select Case CboConversion.SelectedIndex
            Case 0 : JewelConversion()
            Case 1 : RateConversion()
            Case 2 : ProductDepartment()
            Case 3 : Brand()
            Case 4 : Product()
            Case 5 : SubProduct()
            Case 6 : CategoryConversion()
            Case 7 : Customer()
            Case 8 : Vendor()
            Case 9 : Customer1()
            Case 10 : CustomerPoints()
            Case 11 : Product1()
            Case 12 : MedicalRetailConversionFromMetro()
        End Select
    End Sub
    ''' <summary>
    ''' Exit does not close the form: it shows MainForm's picture, minimizes this form and calls
    ''' MainForm.ViewSet.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
#End Region
End Class
