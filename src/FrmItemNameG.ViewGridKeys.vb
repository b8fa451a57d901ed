' Handles keystrokes on the Msf grid of the product list view. Escape hides the view frame and
' sets Entmode to 1. Ctrl+P prints the grid with preview, setup and print dialogs. F4 saves the
' grid as an .xls file and opens it in Excel. Enter copies the selected row into the entry
' controls, filling lookup combos, the vendor list and the rate boxes from database queries keyed
' by that row's codes, then sets Entmode to 2. Ctrl+O writes every row's SOrder back to SubProduct
' on two connections.
#Region "Option Statements"

Option Strict Off
Option Explicit On 
#End Region

#Region "Imports Statements"

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Data.SqlClient

#End Region

Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only one branch runs per keystroke, and Escape, Ctrl+P and F4 are tested before Enter and
    ''' Ctrl+O.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Entmode 1 marks leaving the list without picking a row; the Enter branch sets 2
            ' after loading one.
            Entmode = 1
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then

            ' The page settings are changed on the grid's own PrintDocument so that PrintGrid uses
            ' them. Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
            Dim PD As Printing.PrintDocument
            PD = Msf.PrintParameters.PrintDocument

            Dim PgSet As Printing.PageSettings = PD.DefaultPageSettings
            PgSet.Landscape = False
            ' PageSettings margins are in hundredths of an inch, so the left margin is half an
            ' inch and the others are one inch.
            PgSet.Margins.Left = 50
            PgSet.Margins.Top = 100
            PgSet.Margins.Bottom = 100
            PgSet.Margins.Right = 100
            ' Clearing PgSet only drops the local reference; the changes stay on
            ' PD.DefaultPageSettings.
            PgSet = Nothing

            Dim Str As String
            Str = "PRODUCT MASTER"
            ' The heading gets the current date as a two-digit day, abbreviated month and
            ' four-digit year.
            Str = Str & " As On " & VB.Now.ToString("dd/MMM/yyyy")

            ' The print flags are combined with Or. The footer's {0} and {1} are filled with the
            ' page number and page count.
            Msf.PrintGrid("PRODUCTMASTER", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Str, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then

            Dim SFG As New SaveFileDialog()
            Dim filename As String = ""
            SFG.Filter = "(*.xls)|*.xls"
            If SFG.ShowDialog() = DialogResult.OK Then
                filename = SFG.FileName
            End If
            ' The dialog is disposed before either exit path, so it is released whether the user
            ' chose a file or cancelled.
            SFG.Dispose()

            ' Cancelling leaves filename empty, so the user gets the message and nothing is
            ' written.
            If Trim(filename) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If

            ' The file is written before Excel is looked for, so the .xls stays on disk even when
            ' Excel cannot be started. IncludeFixedCells keeps the header rows.
            Msf.SaveExcel(filename, "PRODUCTMASTER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' Declaring ObjE as Object with Option Strict Off lets the Excel calls below bind at
            ' run time.
            Dim ObjE As Object
            Try
                ' CreateObject throws when the class cannot be created, and the Catch turns that
                ' into Nothing for the test below.
                ObjE = CreateObject("Excel.Application")
            Catch
                ObjE = Nothing
            End Try
            If (ObjE Is Nothing) Then
                MsgBox("It appears that Excel is not installed on this machine. " & _
                       "This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If

            ' The workbook is opened from the saved file and Excel is made visible, which leaves
            ' the application open for the user.
            ObjE.Workbooks.Open(filename)
            ObjE.Visible = True

        Else
            If e.KeyCode = Keys.Enter Then
                TxtStock.Text = ""
                With Msf

                    Dim R As Integer
                    ' R is the grid's current row, and every field below is read from it.
                    R = .Row

                    ' Metal is always set to the same name`code value, whatever the row holds.
                    CboMetal.Text = "OTHERS`O"
                    ' Each lookup combo is refilled with only the entries whose code matches the
                    ' row, and the first match is selected. Single quotes are doubled to keep the
                    ' value inside the SQL literal. Appending "" turns DBNull into an empty string
                    ' before Trim.
                    CboCategory = conset.FillComboBox1(CboCategory, "select CategoryName Name,CategoryCode Code from Category where categorycode='" & Trim(.Item(R, "category") & "").Replace("'", "''") & "'", conset.HeadMainCon, "", 0)
                    If CboCategory.Items.Count > 0 Then CboCategory.Text = CboCategory.Items(0)
                    CboUnit.Text = ""
                    ' UomCode is passed through Val, so a blank code becomes 0. If the lookup
                    ' finds nothing, the grid's own Unit text is used when it is not null.
                    CboUnit = conset.FillComboBoxNormal(CboUnit, "select Uom Name from UomMaster where UomCode=" & Val(Trim(.Item(R, "UomCode") & "")) & "", conset.HeadMainCon, "")
                    If CboUnit.Items.Count > 0 Then
                        CboUnit.Text = CboUnit.Items(0)
                    Else
                        If Not .Item(R, "Unit") Is DBNull.Value Then
                            CboUnit.Text = Trim(.Item(R, "Unit") & "")
                        End If
                    End If
                    CmbProductCounter = conset.FillComboBox1(CmbProductCounter, "select Counter Name,countercode Code from PCounter where countercode='" & Trim(.Item(R, "PCounter")).Replace("'", "''") & "'", conset.HeadMainCon, "", 0)
                    If CmbProductCounter.Items.Count > 0 Then CmbProductCounter.Text = CmbProductCounter.Items(0)

                    CboDivision = conset.FillComboBox1(CboDivision, "select Division Name,DivisionCode Code from Division where DivisionCode='" & Trim(.Item(R, "DivisionCode")).Replace("'", "''") & "'", conset.HeadMainCon, "", 0)
                    If CboDivision.Items.Count > 0 Then CboDivision.Text = CboDivision.Items(0)

                    CboDepartment = conset.FillComboBox1(CboDepartment, "select PDepartment Name,PDepartmentCode Code from PDepartment where PDepartmentCode='" & Trim(.Item(R, "PDepartmentCode")).Replace("'", "''") & "'", conset.HeadMainCon, "", 0)
                    If CboDepartment.Items.Count > 0 Then CboDepartment.Text = CboDepartment.Items(0)

                    CboProduct = conset.FillComboBoxNormal(CboProduct, "select ProName Name from Product where ProCode='" & Trim(.Item(R, "ProCode")).Replace("'", "''") & "'", conset.HeadMainCon, "")
                    If CboProduct.Items.Count > 0 Then CboProduct.Text = CboProduct.Items(0)

                    CboTagType = conset.FillComboBox1(CboTagType, "select Type Name,TagTypecode Code from TagType where TagTypecode='" & Trim(.Item(R, "TagType")).Replace("'", "''") & "'", conset.HeadMainCon, "", 0)
                    If CboTagType.Items.Count > 0 Then CboTagType.Text = CboTagType.Items(0)
                    TxtShName.Text = Trim(.Item(R, "SubShName"))
                    TxtSubProName.Text = Trim(.Item(R, "SubProName"))
                    TxtTamilName.Text = Trim(.Item(R, "SubProNameT") & "")
                    TxtEanCode.Text = Trim(.Item(R, "EanCode") & "")
                    TxtSubcode.Text = Trim(.Item(R, "SubCode"))
                    ' lblSubcode shows the numeric form of the code, so "0042" shows as 42.
                    lblSubcode.Text = Val(TxtSubcode.Text)
                    TxtProcode.Text = Val(.Item(R, "ProCode"))
                    TxtReOrdDays.Text = Val(.Item(R, "NoDaysReOrder") & "")
                    TxtDefaultWeight.Text = Val(.Item(R, "defaultWeight") & "")
                    ' When the trimmed, upper-cased company code equals this one value, the Pieces
                    ' box shows the Rate column instead of Pieces.
                    If UCase(Trim(conset.compcode)) = "SRR06" Then
                        TxtPieces.Text = Trim(.Item(R, "Rate") & "")
                    Else
                        TxtPieces.Text = Trim(.Item(R, "Pieces") & "")
                    End If

                    TxtAscending.Text = Trim(.Item(R, "SOrder") & "")
                    ' The same rule holds for each permission box here: it starts checked and is
                    ' cleared only when the trimmed column is exactly "N". DBNull or any other
                    ' value leaves it checked.
                    ChkSales.Checked = True
                    If Not .Item(R, "Sales") Is DBNull.Value Then
                        If Trim(.Item(R, "Sales")) = "N" Then ChkSales.Checked = False
                    End If
                    ChkSalesReturn.Checked = True
                    If Not .Item(R, "SalesReturn") Is DBNull.Value Then
                        If Trim(.Item(R, "SalesReturn")) = "N" Then ChkSalesReturn.Checked = False
                    End If
                    ChkPurchase.Checked = True
                    If Not .Item(R, "Purchase") Is DBNull.Value Then
                        If Trim(.Item(R, "Purchase")) = "N" Then ChkPurchase.Checked = False
                    End If
                    ChkPurchaseReturn.Checked = True
                    If Not .Item(R, "PurchaseReturn") Is DBNull.Value Then
                        If Trim(.Item(R, "PurchaseReturn")) = "N" Then ChkPurchaseReturn.Checked = False
                    End If

                    ChkIncentive.Checked = True
                    If Not .Item(R, "CustomerIncentive") Is DBNull.Value Then
                        If Trim(.Item(R, "CustomerIncentive")) = "N" Then ChkIncentive.Checked = False
                    End If

                    ' BulkRate works the other way round: it stays unchecked unless the column is
                    ' exactly "Y".
                    chkBulkRate.Checked = False
                    If Not .Item(R, "BulkRate") Is DBNull.Value Then
                        If Trim(.Item(R, "BulkRate")) = "Y" Then chkBulkRate.Checked = True
                    End If

                    ChkRate.Checked = True
                    If Not .Item(R, "RateEdit") Is DBNull.Value Then
                        If Trim(.Item(R, "RateEdit")) = "N" Then ChkRate.Checked = False
                    End If
                    ChkUnit.Checked = True
                    If Not .Item(R, "UnitEdit") Is DBNull.Value Then
                        If Trim(.Item(R, "UnitEdit")) = "N" Then ChkUnit.Checked = False
                    End If
                    ' Index 0 is the default choice and index 1 is picked for "N", so each of
                    ' these combos needs at least two items.
                    cbostone.Text = cbostone.Items(0)
                    If Trim(.Item(R, "Stone")) = "N" Then
                        cbostone.Text = cbostone.Items(1)
                    End If
                    CboActive.Text = CboActive.Items(0)
                    If Trim(.Item(R, "Active")) = "N" Then
                        CboActive.Text = CboActive.Items(1)
                    End If
                    CboTaged.Text = CboTaged.Items(0)
                    If Trim(.Item(R, "Taged") & "") = "N" Then
                        CboTaged.Text = CboTaged.Items(1)
                    End If
                    ' The bill-generation combos take the trimmed column text as it is, with no
                    ' lookup.
                    CboSalesBill.Text = Trim(.Item(R, "SaleBillGenerate"))
                    CboSalesReturnBill.Text = Trim(.Item(R, "SaleReturnBillGenerate"))
                    CboPurchaseBill.Text = Trim(.Item(R, "PurchaseBillGenerate"))

                    TxtFIFOGP.Text = Val(.Item(R, "FIFOGP") & "")

                    CboPurchaseReturnBill.Text = Trim(.Item(R, "PurchaseReturnBillGenerate"))
                    CboReceiptBill.Text = Trim(.Item(R, "ReceiptBillGenerate"))
                    CboIssueBill.Text = Trim(.Item(R, "IssueBillGenerate"))

                    ' The EAN combo is emptied here and refilled from RateMaster below.
                    TxtEanCode.Items.Clear()
                    With CmbParty
                        .Items.Clear()
                        .Text = ""
                        Dim I As Integer
                        ' Lists the customers linked to this SubCode through VendorProduct,
                        ' skipping links marked inactive and customers with de = 'Y', sorted by
                        ' name. Each item is name`code, and a blank name adds an empty item.
                        MainForm.StrSql = New SqlClient.SqlCommand("Select * from Customer where Cuscode in(Select Distinct CusCode from VendorProduct where SubCode=" & Val(TxtSubcode.Text) & " and isnull(Active,'')<>'N') and isnull(de,'')<>'Y' Order by Cusname ", conset.HeadMainCon)
                        ' Closing an already-open connection first keeps Open from failing. StrSql
                        ' and RSS are fields shared on MainForm.
                        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                        MainForm.StrSql.Connection.Open()
                        MainForm.StrSql.ExecuteNonQuery()
                        MainForm.RSS = MainForm.StrSql.ExecuteReader
                        I = 0
                        Do While MainForm.RSS.Read

                            .Items.Add(IIf(Trim(MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName") & "") & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode") & "")))
                            I = I + 1
                        Loop
                        If I > 0 Then .Text = .Items(0)
                    End With
                    Dim DR As SqlDataReader
                    ' Each RateMaster row for the SubCode, taken in Rno order, adds its EAN code.
                    ' The rate boxes are overwritten on every row, so they end up showing the last
                    ' row's values.
                    DR = conset.SKDATA("Select * from RateMaster where SubCode=" & Val(TxtSubcode.Text) & " and isnull(Active,'')<>'N' Order by Rno ", conset.HeadMainCon)
                    Do While DR.Read
                        TxtEanCode.Items.Add(Trim(DR.Item("eancode") & ""))
                        ' A zero or blank amount shows as an empty box; any other value is
                        ' formatted to two decimals, so 12.5 shows as 12.50.
                        TxtMRPR.Text = IIf(Val(DR.Item("Mrp") & "") = 0, "", Format(Val(DR.Item("Mrp") & ""), "0.00"))
                        TxtPurRateR.Text = IIf(Val(DR.Item("PurRate") & "") = 0, "", Format(Val(DR.Item("PurRate") & ""), "0.00"))
                        TxtSalRateR.Text = IIf(Val(DR.Item("SalRate") & "") = 0, "", Format(Val(DR.Item("SalRate") & ""), "0.00"))

                        TxtWholeSaleRate1R.Text = IIf(Val(DR.Item("WholeSale1") & "") = 0, "", Format(Val(DR.Item("WholeSale1") & ""), "0.00"))
                        TxtWholeSaleRate2R.Text = IIf(Val(DR.Item("WholeSale1") & "") = 0, "", Format(Val(DR.Item("WholeSale2") & ""), "0.00"))
                        TxtWholeSaleRate3R.Text = IIf(Val(DR.Item("WholeSale1") & "") = 0, "", Format(Val(DR.Item("WholeSale3") & ""), "0.00"))
                        TxtWholeSaleRate4R.Text = IIf(Val(DR.Item("WholeSale1") & "") = 0, "", Format(Val(DR.Item("WholeSale4") & ""), "0.00"))
                        TxtWholeSaleRate5R.Text = IIf(Val(DR.Item("WholeSale1") & "") = 0, "", Format(Val(DR.Item("WholeSale5") & ""), "0.00"))

                    Loop

                    ' Selecting the last EAN code matches the rate boxes, which also hold the last
                    ' row's values.
                    If TxtEanCode.Items.Count > 0 Then TxtEanCode.Text = TxtEanCode.Items(TxtEanCode.Items.Count - 1)

                    DR.Close()
                    TxtOpStk.Text = ""
                    ' Hides the grid and its frame, sets Entmode 2 for editing the loaded row, and
                    ' puts focus on the name box.
                    .Visible = False
                    FrameView.Visible = False
                    Entmode = 2
                    TxtSubProName.Focus()
                End With
            ElseIf e.KeyCode = Keys.O And e.Modifiers = Keys.Control Then
                ' Ctrl+O saves the display order currently shown in the grid's SOrder column.
                With Msf
                    Dim I As Integer
                    ' The loop starts after the fixed header rows, so only data rows are written.
                    For I = Msf.Rows.Fixed To Msf.Rows.Count - 1
                        ' Val turns a blank SOrder or SubCode into 0. The update runs on
                        ' HeadMainCon first, and the same statement runs on MainCon only when
                        ' SKCREATE returns True, so a row the first connection does not accept is
                        ' not written to the second.
                        If conset.SKCREATE("Update SubProduct set SOrder=" & Val(Trim(.Item(I, "SOrder") & "")) & " where SubCode=" & Val(Trim(.Item(I, "SubCode") & "")), conset.HeadMainCon) = True Then
                            conset.SKCREATE("Update SubProduct set SOrder=" & Val(Trim(.Item(I, "SOrder") & "")) & " where SubCode=" & Val(Trim(.Item(I, "SubCode") & "")), conset.MainCon)
                        End If
                    Next
                End With
            End If
        End If
    End Sub

End Class
