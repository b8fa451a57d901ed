' Converts rows from source tables into product master tables. Each routine loads a distinct list
' into a DataSet over its own short-lived connection, binds it to the DataProduct grid, then walks
' the grid rows while showing progress in SkPrgBar and Label1. Rates go into RateMaster,
' department pairs into PDepartment, brand codes into TagType and sub-categories into Product; the
' last three also write each newly assigned code back onto the matching Inventory rows. Row values
' are built into the shared StrColumn and StrInsert strings and run as literal SQL on
' conset.MainCon. The shared ConversionData flag ends True after a full pass over a non-empty
' list, False when a routine stops on an Err description, and is left unchanged when the list is
' empty.
Partial Public Class FrmConversion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one RateMaster row per distinct RateTest line that has an EAN code, and copies that
    ''' EAN onto the SubProduct row with the same item code.
    ''' </summary>
    Private Sub RateConversion()
        Dim ODBCAdp As SqlClient.SqlDataAdapter
        Dim objDataSet As DataSet
        ' MNTCON is used only to fill the DataSet and is closed right after, so the row loop
        ' depends only on conset.MainCon.
        Dim MNTCON As New SqlClient.SqlConnection
        MNTCON.ConnectionString = conset.MainStr
        MNTCON.Open()
        ' Write Date.
        Rs = conset.SKDATA("SELECT GETDATE() FROM CODE WITH (NOLOCK)", conset.MainCon)
        Rs.Close()
        ' The query always returns 0 as mid_pur_Rate, so every RateMaster row gets PurRate 0.00.
        ' Sorting by item code and then EAN means that when an item has several EANs, the
        ' SubProduct update for the largest EAN runs last and is the one that stays.
        ODBCAdp = New SqlClient.SqlDataAdapter("Select distinct 0 mid_pur_Rate,mid_eancode,mid_max_rate,mid_mrp,mid_item_code from RateTest where isnull(mid_eancode,'')<>'' order by mid_item_code,mid_eancode", MNTCON)
        objDataSet = New DataSet
        ODBCAdp.Fill(objDataSet, "SKSuperConversion" & conset.Node_Id)
        MNTCON.Close()
        With DataProduct
            ' Rebinding the grid replaces whatever list an earlier routine left in it; from here
            ' on, rows are read through the grid cells, not from the DataSet.
            .DataSource = objDataSet.Tables("SKSuperConversion" & conset.Node_Id)
            .Refresh()
        End With
        Dim i As Integer
        Dim AccCode As Long
        Dim LineSetRs As SqlClient.SqlDataReader
        With DataProduct
            If .Rows.Count > 0 Then
                ' Value is set to i, which runs from 0 to Count-1, so the bar stops one step short
                ' of Maximum.
                SkPrgBar.Maximum = .Rows.Count
                ' i starts at 0 because a freshly declared Integer is 0, so the loop covers every
                ' grid row.
                For i = i To .Rows.Count - 1
                    SkPrgBar.Value = i
                    SkPrgBar.Refresh()
                    ' With 250 rows and i = 10, the label reads "Rate Processing 250 - 10 = 240".
                    Label1.Text = "Rate Processing " & .Rows.Count & " - " & i & " = " & .Rows.Count - i
                    Label1.Refresh()
                    AccCode = 0
                    ' The item code goes through Val, so the SQL text always gets a plain number.
                    ' If no SubProduct row matches, AccCode stays 0 and the rate row is stored
                    ' with Procode 0.
                    LineSetRs = conset.SKDATA("Select * from SubProduct where SubCode=" & Val(.Item("mid_item_code", i).Value), conset.MainCon)
                    If LineSetRs.Read Then
                        AccCode = Val(Trim(LineSetRs.Item("Procode") & ""))
                    End If
                    LineSetRs.Close()

                    ' StrColumn and StrInsert are rebuilt from scratch for every row. Each column
                    ' name must be paired with its value in the same order, or the insert puts
                    ' values in the wrong columns.
                    StrColumn = "Procode,"
                    StrInsert = Val(AccCode) & ","

                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(.Item("mid_item_code", i).Value) & ","

                    StrColumn = StrColumn & "Active,"
                    StrInsert = StrInsert & "'Y',"

                    StrColumn = StrColumn & "EanCode,"
                    ' Single quotes are doubled so that an EAN containing an apostrophe stays
                    ' inside its SQL string literal.
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item("mid_eancode", i).Value & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "MRP,"
                    ' Format(Val(x & ""), "0.00") turns a null cell into 0.00 and 12.5 into 12.50.
                    ' mid_max_rate feeds MRP, while mid_mrp feeds SalRate.
                    StrInsert = StrInsert & Format(Val(.Item("mid_max_rate", i).Value & ""), "0.00") & ","

                    StrColumn = StrColumn & "SalRate,"
                    StrInsert = StrInsert & Format(Val(.Item("mid_mrp", i).Value & ""), "0.00") & ","

                    StrColumn = StrColumn & "PurRate,"
                    StrInsert = StrInsert & Format(Val(.Item("mid_pur_Rate", i).Value & ""), "0.00") & ","

                    StrColumn = StrColumn & "WholeSale1,"
                    ' WholeSale1 through WholeSale5 all take the same mid_mrp value as SalRate.
                    StrInsert = StrInsert & Format(Val(.Item("mid_mrp", i).Value & ""), "0.00") & ","

                    StrColumn = StrColumn & "WholeSale2,"
                    StrInsert = StrInsert & Format(Val(.Item("mid_mrp", i).Value & ""), "0.00") & ","

                    StrColumn = StrColumn & "WholeSale3,"
                    StrInsert = StrInsert & Format(Val(.Item("mid_mrp", i).Value & ""), "0.00") & ","

                    StrColumn = StrColumn & "WholeSale4,"
                    StrInsert = StrInsert & Format(Val(.Item("mid_mrp", i).Value & ""), "0.00") & ","


                    StrColumn = StrColumn & "WholeSale5,"
                    StrInsert = StrInsert & Format(Val(.Item("mid_mrp", i).Value & ""), "0.00") & ","

                    StrColumn = StrColumn & "MRPPer,"
                    ' All seven percentage columns are written as 0.00.
                    StrInsert = StrInsert & Format(Val(0), "0.00") & ","

                    StrColumn = StrColumn & "SalRatePer,"
                    StrInsert = StrInsert & Format(Val(0), "0.00") & ","

                    StrColumn = StrColumn & "WholeSale1Per,"
                    StrInsert = StrInsert & Format(Val(0), "0.00") & ","

                    StrColumn = StrColumn & "WholeSale2Per,"
                    StrInsert = StrInsert & Format(Val(0), "0.00") & ","

                    StrColumn = StrColumn & "WholeSale3Per,"
                    StrInsert = StrInsert & Format(Val(0), "0.00") & ","

                    StrColumn = StrColumn & "WholeSale4Per,"
                    StrInsert = StrInsert & Format(Val(0), "0.00") & ","

                    StrColumn = StrColumn & "WholeSale5Per,"
                    StrInsert = StrInsert & Format(Val(0), "0.00") & ","

                    StrColumn = StrColumn & "IntLineSet,"
                    ' IntLineSet is written as the text 1.00.
                    StrInsert = StrInsert & Format(Val(1), "0.00") & ","

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & 0 & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & 0 & ","

                    StrColumn = StrColumn & "YearControl,"
                    ' YearControl is the fixed literal 1112 for every row.
                    StrInsert = StrInsert & "'" & "1112" & "',"

                    StrColumn = StrColumn & "updated,"
                    ' updated holds the date as text such as 05/Mar/2024, while uptime joins hour,
                    ' minute and second without padding, so 9:05:03 is stored as 9:5:3.
                    StrInsert = StrInsert & "'" & (Now.ToString("dd/MMM/yyyy")) & "',"

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "upstaff,"
                    ' Here upstaff is the numeric Val of the user code label, unquoted; the other
                    ' routines store it as a quoted string.
                    StrInsert = StrInsert & Val(Trim(MainForm.lblusercode.Text)) & ","

                    StrColumn = StrColumn & "de"
                    StrInsert = StrInsert & "'N'"

ERRH:
                    On Error GoTo 0
                    ' A throwaway reader is opened and closed on MainCon so that no reader is open
                    ' when the same command object runs the insert and update below.
                    MainForm.StrSqlT = New SqlClient.SqlCommand("Select * from sysobjects", conset.MainCon)
                    LineSetRs = MainForm.StrSqlT.ExecuteReader
                    If LineSetRs.IsClosed = False Then LineSetRs.Close()
                    ' Every grid row produces its own insert, so an item with three EANs gets
                    ' three RateMaster rows.
                    MainForm.StrSqlT.CommandText = "insert into RateMaster(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' The SubProduct EAN is overwritten for each row of the same item code, so the
                    ' last row processed decides the stored EAN.
                    If Trim(.Item("mid_eancode", i).Value & "") <> "" Then
                        MainForm.StrSqlT.CommandText = "Update SubProduct set EanCode='" & Replace(Trim(.Item("mid_eancode", i).Value & ""), "'", "''") & "' where subcode=" & Val(.Item("mid_item_code", i).Value)
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                    ' If the Err object holds a description, it is shown, the flag is cleared and
                    ' the remaining rows are not processed.
                    If Trim(Err.Description) <> "" Then
                        MsgBox(Err.Description)
                        ConversionData = False
                        Exit Sub
                    End If
                Next
                ' Set only after the loop finishes; an empty list leaves ConversionData as it was.
                ConversionData = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Creates a PDepartment row for each distinct Inventory category and department code pair that
    ''' is not already stored, then stamps the new code onto the Inventory rows with that pair.
    ''' </summary>
    Private Sub ProductDepartment()
        Dim strDep As String
        Dim STRPDep As String
        Dim ODBCAdp As SqlClient.SqlDataAdapter
        Dim objDataSet As DataSet
        Dim MNTCON As New SqlClient.SqlConnection
        MNTCON.ConnectionString = conset.MainStr
        MNTCON.Open()
        ' Write Date.
        Rs = conset.SKDATA("SELECT GETDATE() FROM CODE WITH (NOLOCK)", conset.MainCon)
        Rs.Close()
        ' A pair with either part blank is skipped inside the loop, so such Inventory rows keep
        ' their existing PDepartmentCode.
        ODBCAdp = New SqlClient.SqlDataAdapter("Select distinct category,departmentcode from inventory order by category", MNTCON)
        objDataSet = New DataSet
        ODBCAdp.Fill(objDataSet, "SKSuperConversion" & conset.Node_Id)
        MNTCON.Close()
        With DataProduct
            .DataSource = objDataSet.Tables("SKSuperConversion" & conset.Node_Id)
            .Refresh()
        End With
        Dim i As Integer
        With DataProduct
            If .Rows.Count > 0 Then
                SkPrgBar.Maximum = .Rows.Count
                For i = i To .Rows.Count - 1
                    SkPrgBar.Value = i
                    SkPrgBar.Refresh()
                    Label1.Text = "PDepartment " & "Processing " & .Rows.Count & " - " & i & " = " & .Rows.Count - i
                    Label1.Refresh()
                    strDep = Trim(.Item("category", i).Value & "")
                    STRPDep = Trim(.Item("departmentcode", i).Value & "")
                    If Trim(strDep) = "" Or Trim(STRPDep) = "" Then GoTo SKIP
                    ' The lookup matches both the department and the category; an existing pair is
                    ' left alone, and its Inventory rows are not updated.
                    Rs = conset.SKDATA("Select * from PDepartment where PDepartment='" & Replace(Trim(STRPDep), "'", "''") & "' and Category='" & Replace(Trim(strDep), "'", "''") & "'", conset.MainCon)
                    If Rs.Read = False Then
                        StrColumn = "PDepartment,"
                        ' Both values are stored upper-cased and trimmed, with quotes doubled.
                        StrInsert = "'" & Replace(UCase(Trim(STRPDep)), "'", "''") & "',"
                        StrColumn = StrColumn & "Category,"
                        StrInsert = StrInsert & "'" & Replace(UCase(Trim(strDep)), "'", "''") & "',"
                        StrColumn = StrColumn & "Active,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & (Now.ToString("dd/MMM/yyyy")) & "',"
                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "upstaff"
                        StrInsert = StrInsert & "'" & Replace(Trim(MainForm.lblusercode.Text), "'", "''") & "'"
Error_Handler:
                        On Error GoTo 0
                        ' The lookup reader must be closed here, on the insert path, before a new
                        ' reader is opened on the same connection.
                        Rs.Close()
                        Dim SKSQLC As SqlClient.SqlCommand
                        SKSQLC = New SqlClient.SqlCommand("Select * from sysobjects", conset.MainCon)
                        Rs = SKSQLC.ExecuteReader
                        If Rs.IsClosed = False Then Rs.Close()
                        ' The new code is the current maximum plus one, computed inside the
                        ' insert; with an existing maximum of 7, the new row gets 8.
                        SKSQLC.CommandText = "insert into PDepartment(" & StrColumn & ",PDepartmentCode) values (" & StrInsert & ",(select isnull(max(PDepartmentCode),0)+1 from PDepartment with (nolock)))"
                        SKSQLC.ExecuteNonQuery()
                        ' This takes the table maximum as the code just inserted, so it must run
                        ' straight after the insert. In the example above, the matching Inventory
                        ' rows get 8.
                        SKSQLC.CommandText = "Update Inventory set PDepartmentCode=(select isnull(max(PDepartmentCode),0) from PDepartment with (nolock)) where departmentcode='" & Replace(Trim(STRPDep), "'", "''") & "' and category='" & Replace(Trim(strDep), "'", "''") & "'"
                        SKSQLC.ExecuteNonQuery()
                        If Trim(Err.Description) <> "" Then
                            MsgBox(Err.Description)
                            ConversionData = False
                            Exit Sub
                        End If
                    Else
                        ' Rows that already exist only need their lookup reader closed.
                        Rs.Close()
                    End If
SKIP:
                Next
                ' Reached only when every row was handled without the Err check stopping the loop.
                ConversionData = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' Registers each distinct Inventory BrandCode as a TagType and writes the new TagTypeCode back
    ''' to the Inventory rows with that brand.
    ''' </summary>
    Private Sub Brand()
        Dim strBrand As String
        Dim ODBCAdp As SqlClient.SqlDataAdapter
        Dim objDataSet As DataSet
        Dim MNTCON As New SqlClient.SqlConnection
        MNTCON.ConnectionString = conset.MainStr
        MNTCON.Open()
        ' Write Date.
        Rs = conset.SKDATA("SELECT GETDATE() FROM CODE WITH (NOLOCK)", conset.MainCon)
        Rs.Close()
        ' Blank brand codes are skipped in the loop, and codes containing an apostrophe are
        ' reported rather than converted.
        ODBCAdp = New SqlClient.SqlDataAdapter("Select distinct BrandCode from inventory order by BrandCode", MNTCON)
        objDataSet = New DataSet
        ODBCAdp.Fill(objDataSet, "SKSuperConversion" & conset.Node_Id)
        MNTCON.Close()
        With DataProduct
            .DataSource = objDataSet.Tables("SKSuperConversion" & conset.Node_Id)
            .Refresh()
        End With
        Dim i As Integer
        With DataProduct
            If .Rows.Count > 0 Then
                SkPrgBar.Maximum = .Rows.Count
                For i = i To .Rows.Count - 1
                    SkPrgBar.Value = i
                    SkPrgBar.Refresh()
                    Label1.Text = "Brand " & "Processing " & .Rows.Count & " - " & i & " = " & .Rows.Count - i
                    Label1.Refresh()
                    strBrand = Trim(.Item("BrandCode", i).Value & "")
                    If Trim(strBrand) = "" Then GoTo SKIP
                    ' Brands with a quote are left out, so the SQL below can embed strBrand
                    ' without doubling quotes. A message box appears for each one, and the loop
                    ' then carries on.
                    If InStr(Trim(strBrand), "'", CompareMethod.Text) > 0 Then
                        MsgBox("This Brand Not Transfer " & strBrand & " Kindly Add Manual in Brand")
                    Else
                        ' An existing Type match means the brand is skipped, and its Inventory
                        ' rows keep their TagTypeCode.
                        Rs = conset.SKDATA("Select * from TagType where Type='" & Trim(strBrand) & "' ", conset.MainCon)
                        If Rs.Read = False Then
                            StrColumn = "Type,"
                            StrInsert = "'" & UCase(Trim(strBrand)) & "',"
                            StrColumn = StrColumn & "Active,"
                            StrInsert = StrInsert & "'Y',"
                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & (Now.ToString("dd/MMM/yyyy")) & "',"
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "upstaff"
                            StrInsert = StrInsert & "'" & Replace(Trim(MainForm.lblusercode.Text), "'", "''") & "'"
Error_Handler:
                            On Error GoTo 0
                            Rs.Close()
                            Dim SKSQLC As SqlClient.SqlCommand
                            SKSQLC = New SqlClient.SqlCommand("Select * from sysobjects", conset.MainCon)
                            Rs = SKSQLC.ExecuteReader
                            If Rs.IsClosed = False Then Rs.Close()
                            ' TagTypeCode is the current maximum plus one. For example, with 12
                            ' existing types, the new brand gets 13.
                            SKSQLC.CommandText = "insert into TagType(" & StrColumn & ",TagTypeCode) values (" & StrInsert & ",(select isnull(max(TagTypeCode),0)+1 from TagType with (nolock)))"
                            SKSQLC.ExecuteNonQuery()
                            ' This depends on the row just inserted holding the highest
                            ' TagTypeCode, so it must follow the insert directly.
                            SKSQLC.CommandText = "Update Inventory set TagTypeCode=(select isnull(max(TagTypeCode),0) from TagType with (nolock)) where BrandCode='" & Trim(strBrand) & "'"
                            SKSQLC.ExecuteNonQuery()
                            If Trim(Err.Description) <> "" Then
                                MsgBox(Err.Description)
                                ConversionData = False
                                Exit Sub
                            End If
                        Else
                            Rs.Close()
                        End If
                    End If
SKIP:
                Next
                ' Reached only when every brand row finishes without the Err check stopping the
                ' loop.
                ConversionData = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' Creates a Product for each distinct Inventory sub-category that has no Product of that name
    ''' yet, and writes the new ProCode onto that sub-category's Inventory rows.
    ''' </summary>
    Private Sub Product()
        Dim StrCat As String
        Dim strSubCat As String
        Dim ODBCAdp As SqlClient.SqlDataAdapter
        Dim objDataSet As DataSet
        Dim MNTCON As New SqlClient.SqlConnection
        MNTCON.ConnectionString = conset.MainStr
        MNTCON.Open()
        ' Write Date.
        Rs = conset.SKDATA("SELECT GETDATE() FROM CODE WITH (NOLOCK)", conset.MainCon)
        Rs.Close()
        ' One sub-category can appear once for each category it is listed under. Since the Product
        ' lookup is by name only, the stored Category comes from whichever of those rows creates
        ' the Product.
        ODBCAdp = New SqlClient.SqlDataAdapter("Select distinct SubCategoryCode,Category from inventory order by SubCategoryCode", MNTCON)
        objDataSet = New DataSet
        ODBCAdp.Fill(objDataSet, "SKSuperConversion" & conset.Node_Id)
        MNTCON.Close()
        With DataProduct
            .DataSource = objDataSet.Tables("SKSuperConversion" & conset.Node_Id)
            .Refresh()
        End With
        Dim i As Integer
        'INVENTORY START
        With DataProduct
            If .Rows.Count > 0 Then
                SkPrgBar.Maximum = .Rows.Count
                For i = i To .Rows.Count - 1
                    SkPrgBar.Value = i
                    SkPrgBar.Refresh()
                    Label1.Text = "Product " & "Processing " & .Rows.Count & " - " & i & " = " & .Rows.Count - i
                    Label1.Refresh()
                    strSubCat = Trim(.Item("SubCategoryCode", i).Value & "")
                    StrCat = Trim(.Item("Category", i).Value & "")
                    ' Only a blank sub-category is skipped; a blank Category is still inserted as
                    ' an empty string.
                    If Trim(strSubCat) = "" Then GoTo SKIP

                    ' The name lookup uses the trimmed value as read, while the insert stores it
                    ' upper-cased.
                    Rs = conset.SKDATA("Select * from Product where ProName='" & Replace(Trim(strSubCat), "'", "''") & "' ", conset.MainCon)
                    If Rs.Read = False Then
                        StrColumn = "Proname,"
                        StrInsert = "'" & Replace(UCase(Trim(strSubCat)), "'", "''") & "',"
                        StrColumn = StrColumn & "shname,"
                        ' The short name is the first ten characters, upper-cased. For example,
                        ' SOFT DRINKS CANS becomes SOFT DRINK. Quotes are doubled after the cut,
                        ' so an apostrophe counts as one of the ten.
                        StrInsert = StrInsert & "'" & Replace(UCase(Mid(Trim(strSubCat), 1, 10)), "'", "''") & "',"
                        StrColumn = StrColumn & "subpro,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "Category,"
                        ' The category is stored trimmed but not upper-cased, unlike the product
                        ' names.
                        StrInsert = StrInsert & "'" & Replace(StrCat, "'", "''") & "',"

                        StrColumn = StrColumn & "PCounter,"
                        StrInsert = StrInsert & 0 & ","
                        StrColumn = StrColumn & "Taged,"
                        StrInsert = StrInsert & "'Y'" & ","
                        StrColumn = StrColumn & "Tax,"
                        StrInsert = StrInsert & "'Y'" & ","
                        StrColumn = StrColumn & "metal,"
                        StrInsert = StrInsert & "'O'" & ","
                        StrColumn = StrColumn & "Active,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "tagno,"
                        StrInsert = StrInsert & 0 & ","
                        StrColumn = StrColumn & "tagpre,"
                        StrInsert = StrInsert & "'" & "" & "',"
                        StrColumn = StrColumn & "Purity,"
                        ' Every new Product gets the same fixed defaults: purity 100, zero
                        ' counters and weights, metal O, and bill generation G for each bill type.
                        StrInsert = StrInsert & 100 & ","
                        StrColumn = StrColumn & "defaultweight,"
                        StrInsert = StrInsert & 0 & ","
                        StrColumn = StrColumn & "pieces,"
                        StrInsert = StrInsert & 0 & ","
                        StrColumn = StrColumn & "fifogp,"
                        StrInsert = StrInsert & 0 & ","
                        StrColumn = StrColumn & "stone,"
                        StrInsert = StrInsert & "'N'" & ","

                        StrColumn = StrColumn & "SaleBillGenerate,"
                        StrInsert = StrInsert & "'G'" & ","
                        StrColumn = StrColumn & "purchaseBillGenerate,"
                        StrInsert = StrInsert & "'G'" & ","
                        StrColumn = StrColumn & "SaleReturnBillGenerate,"
                        StrInsert = StrInsert & "'G'" & ","
                        StrColumn = StrColumn & "purchaseReturnBillGenerate,"
                        StrInsert = StrInsert & "'G'" & ","
                        StrColumn = StrColumn & "ReceiptBillGenerate,"
                        StrInsert = StrInsert & "'G'" & ","
                        StrColumn = StrColumn & "IssueBillGenerate"
                        StrInsert = StrInsert & "'G'"

Error_Handler:
                        On Error GoTo 0
                        Rs.Close()
                        Dim SKSQLC As SqlClient.SqlCommand
                        SKSQLC = New SqlClient.SqlCommand("Select * from sysobjects", conset.MainCon)
                        Rs = SKSQLC.ExecuteReader
                        If Rs.IsClosed = False Then Rs.Close()
                        ' The insert and update run inside the MAINS transaction, so whether they
                        ' last depends on how that transaction is ended.
                        SKSQLC.Transaction = MAINS
                        ' ProCode is the current maximum plus one, so the Inventory update below
                        ' must run right after it to pick up the same value.
                        SKSQLC.CommandText = "insert into Product(" & StrColumn & ",ProCode) values (" & StrInsert & ",(select isnull(max(ProCode),0)+1 from Product with (nolock)))"
                        SKSQLC.ExecuteNonQuery()
                        ' Every Inventory row with this sub-category gets the new ProCode,
                        ' whatever its Category.
                        SKSQLC.CommandText = "Update Inventory set Procode=(select isnull(max(Procode),0) from Product with (nolock)) where SubCategoryCode='" & Replace(Trim(strSubCat), "'", "''") & "'"
                        SKSQLC.ExecuteNonQuery()
                        If Trim(Err.Description) <> "" Then
                            MsgBox(Err.Description)
                            ConversionData = False
                            Exit Sub
                        End If
                    Else
                        Rs.Close()
                    End If
SKIP:
                Next
                ' Set only after a full pass; the Err check may already have exited with
                ' ConversionData False.
                ConversionData = True
            End If
        End With
        'INVENTORY END
    End Sub

End Class
