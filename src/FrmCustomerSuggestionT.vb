' Captures customer suggestion entries and lists, prints, exports or cancels saved ones. Entry
' moves by the Enter key from branch, through an optional last-entry date filter, to customer,
' cell number, transaction date, bill number and date, and then remarks, whose Enter calls Save to
' insert one CustomerSuggestion row in a transaction. Combo boxes hold text in the form Name`Code,
' and handlers read the number after the backtick, treating 0 as a typed name with no master
' record. A product search fills DataSearch from a joined product, rate and stock query and writes
' the picked row back into CmbSubProduct. Viewing loads a date range of rows into the Msf grid,
' whose keys cancel, print or export rows.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Resources
Imports System.Runtime.InteropServices
Public Class FrmCustomerSuggestionT
    ''' <summary>
    ''' Counts the customer rows read by the last party lookup. Only the Enter path of
    ''' CmbParty_KeyDown tests it, and it reports an invalid party when the count stays 0.
    ''' </summary>
    Dim R As Integer
    ''' <summary>
    ''' Puts the form back to its fixed size at the top-left corner each time it is activated, so a
    ''' user resize or move lasts only until the form regains focus.
    ''' </summary>
    Private Sub FrmCustomerSuggestionT_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Runs only on a real close. CmdExit minimizes instead, so the VFrmCustomerSuggestionT flag is
    ''' cleared here only when the form is actually closed.
    ''' </summary>
    Private Sub FrmCustomerSuggestionT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmCustomerSuggestionT = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Sets the same size as the Activated handler, fills the branch list and selects its first
    ''' entry, then clears the entry fields and starts the timer that flashes LblTrans.
    ''' </summary>
    Private Sub FrmCustomerSuggestionT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        With CboBranch
            ' When the DEFAULTBRANCHCODE parameter is 0, the active branches come sorted by name.
            ' Otherwise a union tags the default branch with Rno 1 and all others with Rno 2, so
            ' ordering by Rno puts the default first. For example, a parameter of 3 makes branch 3
            ' item 0, which the next lines select.
            CboBranch = FillComboBox1(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "", 1)
            If CboBranch.Items.Count > 0 Then
                .Text = .Items.Item(0)
                .Focus()
            Else
                MsgBox("Branch Name Empty")
            End If
        End With
        ' PerformClick runs CmdClear_Click, which empties the entry fields and moves focus back to
        ' CboBranch, so the branch is the first active field.
        CmdClear.PerformClick() : SkTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Highlights the party box and sends F4, so its drop-down list opens as soon as the box gets
    ''' focus.
    ''' </summary>
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{f4}")
    End Sub

    ''' <summary>
    ''' Enter looks up the chosen customer and shows its address. F1 reloads the party list,
    ''' filtered by LastEntryDate when ChkBillDate is ticked.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim RS As SqlDataReader
        Dim Str As String = ""
        Dim SDate As Date
        Dim STr1 As String
        If e.KeyCode = Keys.Enter Then
            ' Mid after InStr takes the text after the backtick: for RAVI`45, InStr gives 5 and
            ' Mid from 6 yields 45. With no backtick, InStr is 0, Mid returns the whole text and
            ' Val of a plain name is 0. A typed new name therefore skips the lookup and goes
            ' straight to the cell number.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                TxtCell.Focus()
            Else
                With LstName
                    .Items.Clear()
                    ' Items.Clear empties the rows, and Clear also drops the column headers, so
                    ' the list starts fresh before the single header column is added below.
                    .Clear()
                    RS = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
                    R = 0
                    While RS.Read
                        ' Clear inside the loop resets the list for each row read, so only the
                        ' last customer returned stays on screen. With a unique cuscode, that is
                        ' the single match.
                        .Clear()
                        ' The customer name becomes the list's only column header, 500 pixels
                        ' wide, and each address part below is added as a row under it.
                        .Columns.Add(IIf(RS("cusname") & "" = "", "", RS("cusname")), 500, HorizontalAlignment.Left)
                        STr1 = ""
                        ' Appending an empty string turns a DBNull column into an empty string, so
                        ' null and blank fields both count as empty and are left out of the list.
                        STr1 = IIf(RS("sof") & "" = "", "", RS("sof"))
                        If Trim(STr1) <> "" Then
                            .Items.Add(Trim(STr1))
                        End If
                        STr1 = ""
                        STr1 = IIf(RS("cof") & "" = "", "", RS("cof"))
                        If Trim(STr1) <> "" Then
                            .Items.Add(Trim(STr1))
                        End If
                        STr1 = ""
                        STr1 = IIf(RS("doorno") & "" = "", "", RS("doorno"))
                        If Trim(STr1) <> "" Then
                            .Items.Add(Trim(STr1))
                        End If
                        STr1 = ""
                        STr1 = IIf(RS("add1") & "" = "", "", RS("add1"))
                        If Trim(STr1) <> "" Then
                            .Items.Add(Trim(STr1))
                        End If
                        STr1 = ""
                        STr1 = IIf(RS("add2") & "" = "", "", RS("add2"))
                        If Trim(STr1) <> "" Then
                            .Items.Add(Trim(STr1))
                        End If
                        STr1 = ""
                        STr1 = IIf(RS("add3") & "" = "", "", RS("add3"))
                        If Trim(STr1) <> "" Then
                            .Items.Add(Trim(STr1))
                        End If
                        STr1 = ""
                        STr1 = IIf(RS("area") & "" = "", "", RS("area"))
                        If Trim(STr1) <> "" Then
                            .Items.Add(Trim(STr1))
                        End If
                        STr1 = ""
                        ' City and pincode share one line, separated by three spaces. Trim removes
                        ' the padding when either is blank, and the line is skipped only when both
                        ' are blank.
                        STr1 = IIf(RS("city") & "" = "", "", RS("city")) & "   " & IIf(RS("pincode") & "" = "", "", RS("pincode"))
                        If Trim(STr1) <> "" Then
                            .Items.Add(Trim(STr1))
                        End If
                        STr1 = ""
                        STr1 = IIf(RS("phone") & "" = "", "", RS("phone"))
                        If Trim(STr1) <> "" Then
                            .Items.Add(Trim(STr1))
                        End If
                        STr1 = ""
                        ' The cell number is also copied into TxtCell, and TxtCell is blanked when
                        ' the customer has none, so the next field starts with the stored number.
                        STr1 = IIf(RS("cell") & "" = "", "", RS("cell"))
                        If Trim(STr1) <> "" Then
                            .Items.Add(Trim(STr1))
                            TxtCell.Text = Trim(STr1)
                        Else
                            TxtCell.Text = ""
                        End If
                        R = R + 1
                    End While
                    ' R stays 0 only when cuscode matched nothing, and that is the only case
                    ' reported. Focus moves to the cell field either way.
                    If R = 0 Then
                        MsgBox("Party Name Invalid")
                    End If
                    RS.Close()
                    TxtCell.Focus()
                End With

            End If
        ElseIf e.KeyCode = Keys.F1 Then
            If ChkBillDate.Checked = True Then
                ' The range covers whole days: the From date starts at 00:00:00 and the To date
                ' ends at 23:59:59, so customers last entered at any time on either end day are
                ' listed.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and LastEntryDate between '" & Format(DtpFrBillDate.Value, "dd/MMM/yyyy") & " 00:00:00' and '" & Format(DtpToBillDate.Value, "dd/MMM/yyyy") & " 23:59:59' Order by CusName", MainCon, "", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            End If
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Shows the same address list as the Enter path of CmbParty_KeyDown whenever a different party
    ''' is picked. It leaves TxtCell alone and reports nothing when no customer row is found.
    ''' </summary>
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim RS As SqlDataReader
        Dim Str As String = ""
        Dim SDate As Date
        Dim STr1 As String

        ' A code of 0 means no customer record is selected, so the address list is left as it was.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then Exit Sub
        With LstName
            .Items.Clear()
            .Clear()
            RS = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            R = 0
            While RS.Read
                .Clear()
                .Columns.Add(IIf(RS("cusname") & "" = "", "", RS("cusname")), 500, HorizontalAlignment.Left)
                STr1 = ""
                STr1 = IIf(RS("sof") & "" = "", "", RS("sof"))
                If Trim(STr1) <> "" Then
                    .Items.Add(Trim(STr1))
                End If
                STr1 = ""
                STr1 = IIf(RS("cof") & "" = "", "", RS("cof"))
                If Trim(STr1) <> "" Then
                    .Items.Add(Trim(STr1))
                End If
                STr1 = ""
                STr1 = IIf(RS("doorno") & "" = "", "", RS("doorno"))
                If Trim(STr1) <> "" Then
                    .Items.Add(Trim(STr1))
                End If
                STr1 = ""
                STr1 = IIf(RS("add1") & "" = "", "", RS("add1"))
                If Trim(STr1) <> "" Then
                    .Items.Add(Trim(STr1))
                End If
                STr1 = ""
                STr1 = IIf(RS("add2") & "" = "", "", RS("add2"))
                If Trim(STr1) <> "" Then
                    .Items.Add(Trim(STr1))
                End If
                STr1 = ""
                STr1 = IIf(RS("add3") & "" = "", "", RS("add3"))
                If Trim(STr1) <> "" Then
                    .Items.Add(Trim(STr1))
                End If
                STr1 = ""
                STr1 = IIf(RS("area") & "" = "", "", RS("area"))
                If Trim(STr1) <> "" Then
                    .Items.Add(Trim(STr1))
                End If
                STr1 = ""
                STr1 = IIf(RS("city") & "" = "", "", RS("city")) & "   " & IIf(RS("pincode") & "" = "", "", RS("pincode"))
                If Trim(STr1) <> "" Then
                    .Items.Add(Trim(STr1))
                End If
                STr1 = ""
                STr1 = IIf(RS("phone") & "" = "", "", RS("phone"))
                If Trim(STr1) <> "" Then
                    .Items.Add(Trim(STr1))
                End If
                STr1 = ""
                STr1 = IIf(RS("cell") & "" = "", "", RS("cell"))
                If Trim(STr1) <> "" Then
                    .Items.Add(Trim(STr1))
                End If
                R = R + 1
            End While
            RS.Close()
        End With
    End Sub
    ''' <summary>
    ''' Sets the background of the control passed in, through late binding on Object. Pattern 1
    ''' gives aqua for the field with focus, 2 gives transparent, and any other value gives white.
    ''' The object must expose BackColor, or the assignment fails at run time.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.BackColor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.BackColor = Color.Transparent
        Else
            Str.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Minimizes rather than closes, so FormClosed does not run and the form keeps its field
    ''' values. MainForm.ViewSet is still called here.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Rejects a branch whose code after the backtick is 0 and keeps focus on the branch
            ' box. Otherwise focus moves to the date-filter check box.
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then
                MsgBox("Branch Name Invalid")
                CboBranch.Focus()
            Else
                ChkBillDate.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            With CboBranch
                ' F1 rebuilds the branch list with the same default-first query used at load and
                ' reselects its first item.
                CboBranch = FillComboBox1(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "", 1)
                If CboBranch.Items.Count > 0 Then
                    .Text = .Items.Item(0)
                    .Focus()
                Else
                    MsgBox("Branch Name Empty")
                End If
            End With
        End If

    End Sub

    Private Sub TxtCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown

        ' The ten-character minimum for the cell number applies only when a party is entered. With
        ' a blank party, any cell text passes, even empty.
        If e.KeyCode = Keys.Enter Then
            If Not Trim(CmbParty.Text) = "" Then
                If Len(Trim(TxtCell.Text)) < 10 Then
                    MsgBox("Invalid Cell No")
                    Exit Sub
                End If
            End If

            DtpTranDate.Focus()

        End If

    End Sub
    ''' <summary>
    ''' Entering the product box hands focus to TxtSearch, which is shown over it, so typed
    ''' characters drive the product search instead of the combo box.
    ''' </summary>
    Private Sub CmbSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbSubProduct.Enter
        BackColorSk(sender, 1)
        TxtSearch.Visible = True
        TxtSearch.Focus()
    End Sub

    ''' <summary>
    ''' Cycles LblTrans through four colour pairs on each tick: yellow becomes white with red text,
    ''' white becomes blue, blue becomes red, and any other colour, including the starting one,
    ''' becomes yellow.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If LblTrans.BackColor = Color.Yellow Then
            LblTrans.BackColor = Color.White
            LblTrans.ForeColor = Color.Red
        ElseIf LblTrans.BackColor = Color.White Then
            LblTrans.BackColor = Color.Blue
            LblTrans.ForeColor = Color.Yellow
        ElseIf LblTrans.BackColor = Color.Blue Then
            LblTrans.BackColor = Color.Red
            LblTrans.ForeColor = Color.White
        Else
            LblTrans.BackColor = Color.Yellow
            LblTrans.ForeColor = Color.Blue
        End If
        ' When MainForm's From date is later than its To date, the timer stops, a message is
        ' shown, and End terminates the whole application at once without raising form closing
        ' events.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' Down moves into the result grid, Escape abandons the search, and Enter picks a product.
    ''' Enter takes the first row already listed; if none, it tries an exact barcode match on the
    ''' rate table, then on the product table, then a product code, and passes the raw text on when
    ''' all of these fail.
    ''' </summary>
    Private Sub TxtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearch.KeyDown
        Dim str As String
        Dim S As SqlConnection
        Dim SDA As SqlDataAdapter
        Dim SDS As DataSet
        If e.KeyCode = Keys.Down Then
            With DataSearch
                ' The code treats a row count of 2 as one match and more than 2 as several, so
                ' moving into the grid needs a count above 1.
                If .RowCount > 1 Then
                    .FirstDisplayedScrollingRowIndex = 0
                    .CurrentCell = .Item(2, 0)
                    .Refresh()
                    .Focus()
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape sets the product to ALL, which has no code after a backtick, and hands on to
            ' CmbSubProduct_KeyDown with the shared E1 arguments.
            CmbSubProduct.Text = "ALL"
            TxtSearch.Visible = False
            CmbSubProduct_KeyDown(CmbSubProduct, E1)
        ElseIf e.KeyCode = Keys.Enter Then
            If Trim(TxtSearch.Text) = "" Then
                MsgBox("Invaid Item")
                Exit Sub
            End If
            If Not Trim(TxtSearch.Text) = "" Then
                ' When typing has already listed results, Enter selects from them instead of
                ' running the exact-match queries.
                If DataSearch.RowCount > 1 Then
                    ' Adding a space and then trimming it changes Text twice, and each change
                    ' raises TextChanged. The name search therefore reruns and the grid is
                    ' reloaded before its first row is taken.
                    TxtSearch.Text = TxtSearch.Text & " "
                    TxtSearch.Text = RTrim(TxtSearch.Text)
                    If (DataSearch.RowCount > 1) Then
                        DataSearch.FirstDisplayedScrollingRowIndex = 0
                        DataSearch.CurrentCell = DataSearch.Item(1, 0)
                        DataSearch.Refresh()
                        DataSearch.Focus()
                        ' Passing the same Enter arguments to DataSearch_KeyDown copies the
                        ' current row into CmbSubProduct and closes the search.
                        DataSearch_KeyDown(DataSearch, e)
                    End If
                    Exit Sub
                End If

                str = ""
                ' First exact lookup: the barcode held in RateMaster. Doubling single quotes keeps
                ' text containing an apostrophe inside the SQL string literal.
                str = " where R.EANCODE='" & Replace(TxtSearch.Text, "'", "''") & "' "

                With DataSearch
                    .Visible = True
                    ' The grid is placed at a fixed position and size over the lower part of the
                    ' form each time a search runs.
                    .Top = 205 : .Left = 0 : .Width = 990 : .Height = 475
                    .DataSource = Nothing
                    .Refresh()

                    ' Each lookup opens its own connection from MainStr and closes it once the
                    ' adapter has filled the DataSet, leaving MainCon untouched.
                    S = New SqlConnection
                    S.ConnectionString = MainStr
                    S.Open()

                    ' Stock is the net of InventoryTrans pieces: rows with RecIss R count as added
                    ' and all other rows as removed. For example, receipts of 10 and 4 with an
                    ' issue of 3 give 11. Left joins keep products with no rate or movement, and
                    ' isnull turns their missing sum into 0. InventoryTrans is read from the
                    ' database named by TRANDB.
                    SDA = New SqlDataAdapter("select 1 AS Nos,S.SubCode,SubProName,R.MRP,R.SalRate,isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0) Stock,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5 from subproduct S inner join Product P on P.Procode=S.Procode left join RateMaster R on R.Subcode=S.Subcode and R.ProCode=S.ProCode  and isnull(r.active,'')<>'N' Left join " & TRANDB & ".Dbo.InventoryTrans I on I.Subcode=S.Subcode and isnull(I.De,'')<>'Y' and R.MRP=I.MRP and R.EanCode=I.EanCode COLLATE Latin1_General_CI_AI " & str & " and isnull(r.de,'')<>'Y' and isnull(s.active,'')<>'N'  group by S.SubCode,SubProName,R.MRP,R.SalRate,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5  having isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0)<>9999999 order by subproname", S)
                    SDS = New DataSet
                    SDA.Fill(SDS, "SKSuperOpStkV1" & Node_Id)
                    S.Close()
                    With DataSearch.ColumnHeadersDefaultCellStyle
                        .Alignment = DataGridViewContentAlignment.TopLeft
                        .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                    End With
                    With DataSearch.DefaultCellStyle
                        .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                    End With

                    With DataSearch
                        .Visible = True
                        .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                        .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                        .DataSource = SDS.Tables("SKSuperOpStkV1" & Node_Id)
                        .Refresh()
                        ' The SELECT fixes the column order. Columns 0 Nos, 1 SubCode, 2
                        ' SubProName, 3 MRP, 4 SalRate, 5 Stock, 6 EanCode and 7 PurRate are
                        ' shown. Columns 8 ProCode, 9 Proname and 10 to 14 WholeSale1 to
                        ' WholeSale5 stay in the rows but are hidden. Changing the SELECT list
                        ' shifts these indexes.
                        .Columns(0).Width = 50
                        .Columns(1).Width = 75
                        .Columns(2).Width = 375
                        .Columns(3).Width = 75
                        .Columns(4).Width = 75
                        .Columns(5).Width = 100
                        .Columns(6).Width = 200
                        .Columns(7).Width = 100
                        .Columns(8).Visible = False
                        .Columns(9).Visible = False
                        .Columns(10).Visible = False
                        .Columns(11).Visible = False
                        .Columns(12).Visible = False
                        .Columns(13).Visible = False
                        .Columns(14).Visible = False

                    End With

                    ' Exactly one match is picked at once through DataSearch_KeyDown, and the grid
                    ' is hidden. Several matches leave the grid focused on the first row's name
                    ' cell for the user to choose.
                    If .RowCount = 2 Then
                        .FirstDisplayedScrollingRowIndex = 0
                        .CurrentCell = .Item(2, 0)
                        .Refresh()
                        .Focus()
                        DataSearch_KeyDown(DataSearch, e)
                        DataSearch.Visible = False
                    ElseIf .RowCount > 2 Then
                        .FirstDisplayedScrollingRowIndex = 0
                        .CurrentCell = .Item(2, 0)
                        .Refresh()
                        .Focus()
                    End If
                End With
                ' Second exact lookup, run only when the rate-table barcode found nothing: the
                ' barcode held on SubProduct itself.
                If DataSearch.RowCount <= 1 Then
                    str = ""
                    str = " where S.EANCODE='" & Replace(TxtSearch.Text, "'", "''") & "' "

                    With DataSearch
                        .Visible = True
                        .Top = 205 : .Left = 0 : .Width = 990 : .Height = 475
                        .DataSource = Nothing
                        .Refresh()

                        S = New SqlConnection
                        S.ConnectionString = MainStr
                        S.Open()

                        SDA = New SqlDataAdapter("select 1 AS Nos,S.SubCode,SubProName,R.MRP,R.SalRate,isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0) Stock,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5 from subproduct S inner join Product P on P.Procode=S.Procode left join RateMaster R on R.Subcode=S.Subcode and R.ProCode=S.ProCode   and isnull(r.active,'')<>'N' Left join " & TRANDB & ".Dbo.InventoryTrans I on I.Subcode=S.Subcode and isnull(I.De,'')<>'Y' and R.MRP=I.MRP and R.EanCode=I.EanCode COLLATE Latin1_General_CI_AI  " & str & " and isnull(r.de,'')<>'Y' and isnull(s.active,'')<>'N' group by S.SubCode,SubProName,R.MRP,R.SalRate,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5  having isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0)<>9999999  order by subproname", S)
                        SDS = New DataSet
                        SDA.Fill(SDS, "SKSuperOpStkV1" & Node_Id)
                        S.Close()
                        With DataSearch.ColumnHeadersDefaultCellStyle
                            .Alignment = DataGridViewContentAlignment.TopLeft
                            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                        End With
                        With DataSearch.DefaultCellStyle
                            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                        End With

                        With DataSearch
                            .Visible = True
                            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                            .DataSource = SDS.Tables("SKSuperOpStkV1" & Node_Id)
                            .Refresh()

                            .Columns(0).Width = 50
                            .Columns(1).Width = 75
                            .Columns(2).Width = 375
                            .Columns(3).Width = 75
                            .Columns(4).Width = 75
                            .Columns(5).Width = 100
                            .Columns(6).Width = 200
                            .Columns(7).Width = 100
                            .Columns(8).Visible = False
                            .Columns(9).Visible = False
                            .Columns(10).Visible = False
                            .Columns(11).Visible = False
                            .Columns(12).Visible = False
                            .Columns(13).Visible = False
                            .Columns(14).Visible = False

                        End With
                        If .RowCount = 2 Then
                            .FirstDisplayedScrollingRowIndex = 0
                            .CurrentCell = .Item(2, 0)
                            .Refresh()
                            .Focus()
                            DataSearch_KeyDown(DataSearch, e)
                            DataSearch.Visible = False
                        ElseIf .RowCount > 2 Then
                            .FirstDisplayedScrollingRowIndex = 0
                            .CurrentCell = .Item(2, 0)
                            .Refresh()
                            .Focus()
                        End If

                    End With

                End If

                ' Third lookup treats the text as a product code. It is tried only for text of up
                ' to nine characters with a positive numeric value, for example 1234 but not ABC
                ' or a 13-digit barcode.
                If DataSearch.RowCount <= 1 And Len(Trim(TxtSearch.Text)) <= 9 And Val(TxtSearch.Text) > 0 Then
                    str = ""
                    str = " where s.subCODE='" & Replace(TxtSearch.Text, "'", "''") & "' "

                    With DataSearch
                        .Visible = True
                        .Top = 205 : .Left = 0 : .Width = 990 : .Height = 475
                        .DataSource = Nothing
                        .Refresh()

                        S = New SqlConnection
                        S.ConnectionString = MainStr
                        S.Open()

                        SDA = New SqlDataAdapter("select 1 AS Nos,S.SubCode,SubProName,R.MRP,R.SalRate,isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0) Stock,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5 from subproduct S inner join Product P on P.Procode=S.Procode left join RateMaster R on R.Subcode=S.Subcode and R.ProCode=S.ProCode   and isnull(r.active,'')<>'N' Left join " & TRANDB & ".Dbo.InventoryTrans I on I.Subcode=S.Subcode and isnull(I.De,'')<>'Y' and R.MRP=I.MRP and R.EanCode=I.EanCode COLLATE Latin1_General_CI_AI  " & str & " and isnull(r.de,'')<>'Y' and isnull(s.active,'')<>'N' group by S.SubCode,SubProName,R.MRP,R.SalRate,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5  having isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0)<>9999999  order by subproname", S)
                        SDS = New DataSet
                        SDA.Fill(SDS, "SKSuperOpStkV1" & Node_Id)
                        S.Close()
                        With DataSearch.ColumnHeadersDefaultCellStyle
                            .Alignment = DataGridViewContentAlignment.TopLeft
                            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                        End With
                        With DataSearch.DefaultCellStyle
                            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                        End With

                        With DataSearch
                            .Visible = True
                            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                            .DataSource = SDS.Tables("SKSuperOpStkV1" & Node_Id)
                            .Refresh()
                            .Columns(0).Width = 50
                            .Columns(1).Width = 75
                            .Columns(2).Width = 375
                            .Columns(3).Width = 75
                            .Columns(4).Width = 75
                            .Columns(5).Width = 100
                            .Columns(6).Width = 200
                            .Columns(7).Width = 100
                            .Columns(8).Visible = False
                            .Columns(9).Visible = False
                            .Columns(10).Visible = False
                            .Columns(11).Visible = False
                            .Columns(12).Visible = False
                            .Columns(13).Visible = False
                            .Columns(14).Visible = False
                        End With

                        If .RowCount = 2 Then
                            .FirstDisplayedScrollingRowIndex = 0
                            .CurrentCell = .Item(2, 0)
                            .Refresh()
                            .Focus()
                            DataSearch_KeyDown(DataSearch, e)
                            DataSearch.Visible = False
                        ElseIf .RowCount > 2 Then
                            .FirstDisplayedScrollingRowIndex = 0
                            .CurrentCell = .Item(2, 0)
                            .Refresh()
                            .Focus()
                        End If

                    End With
                End If
                ' When all three lookups find nothing, the typed text itself goes into
                ' CmbSubProduct, and CmbSubProduct_KeyDown decides what to do with it.
                If DataSearch.RowCount <= 1 Then
                    CmbSubProduct.Text = TxtSearch.Text
                    TxtSearch.Text = ""
                    TxtSearch.Visible = False
                    DataSearch.Visible = False
                    CmbSubProduct_KeyDown(CmbSubProduct, E1)
                End If
            Else
                CmbSubProduct.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reruns the product name search on every change to TxtSearch, turning the typed words into
    ''' one LIKE pattern.
    ''' </summary>
    Private Sub TxtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.TextChanged
        Dim I As Integer
        Dim J As Integer
        Dim str As String
        Dim S As SqlConnection
        Dim SDA As SqlDataAdapter
        Dim SDS As DataSet
        ' Empty text or a lone asterisk clears the box and hides the grid, so no query runs for
        ' these inputs.
        If TxtSearch.Text = "" Or Trim(TxtSearch.Text) = "*" Then
            TxtSearch.Text = ""
            DataSearch.Visible = False
            Exit Sub
        End If
        str = ""
        ' A leading space starts the pattern with %, making it a contains match. For example, '
        ' PEN' becomes like '%PEN%'.
        If Mid(TxtSearch.Text, 1, 1) = " " Then
            str = "%"
            J = 2
            For I = 2 To Len(TxtSearch.Text)
                If Mid(TxtSearch.Text, I, 1) = " " Then
                    str = str & Mid(TxtSearch.Text, J, (I - J)) & "%"
                    J = I
                End If
            Next
            str = " where SubProname like '" & Replace(str & Mid(TxtSearch.Text, J, I), "'", "''") & "%'"
        Else
            J = 1
            For I = 1 To Len(TxtSearch.Text)
                If Mid(TxtSearch.Text, I, 1) = " " Then
                    str = str & Mid(TxtSearch.Text, J, (I - J)) & "%"
                    J = I
                End If
            Next I
            str = " where SubProname like '" & Replace(str & Mid(TxtSearch.Text, J, I), "'", "''") & "%'"
        End If

        With DataSearch
            .Visible = True
            .Top = 205 : .Left = 0 : .Width = 990 : .Height = 475
            .DataSource = Nothing
            .Refresh()

            S = New SqlConnection
            S.ConnectionString = MainStr
            S.Open()


            ' Uses the same product, rate and stock query as the exact lookups, filtered here by
            ' the name pattern instead.
            SDA = New SqlDataAdapter("select 1 AS Nos,S.SubCode,SubProName,R.MRP,R.SalRate,isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0) Stock,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5 from subproduct S inner join Product P on P.Procode=S.Procode  left join RateMaster R on R.Subcode=S.Subcode and R.ProCode=S.ProCode   and isnull(r.active,'')<>'N' Left join " & TRANDB & ".Dbo.InventoryTrans I on I.Subcode=S.Subcode and isnull(I.De,'')<>'Y' and R.MRP=I.MRP and R.EanCode=I.EanCode COLLATE Latin1_General_CI_AI   " & str & " and isnull(r.de,'')<>'Y' and isnull(s.active,'')<>'N'  group by S.SubCode,SubProName,R.MRP,R.SalRate,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5  having isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0)<>9999999  order by subproname", S)
            SDS = New DataSet
            SDA.Fill(SDS, "SKSuperEstimateV1" & Node_Id)
            S.Close()
            With DataSearch.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataSearch.DefaultCellStyle
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With DataSearch
                .Visible = True
                .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                .DataSource = SDS.Tables("SKSuperEstimateV1" & Node_Id)
                .Refresh()
                .Columns(0).Width = 50
                .Columns(1).Width = 75
                .Columns(2).Width = 375
                .Columns(3).Width = 75
                .Columns(4).Width = 75
                .Columns(5).Width = 100
                .Columns(6).Width = 200
                .Columns(7).Width = 100
                .Columns(8).Visible = False
                .Columns(9).Visible = False
                .Columns(10).Visible = False
                .Columns(11).Visible = False
                .Columns(12).Visible = False
                .Columns(13).Visible = False
                .Columns(14).Visible = False

            End With

        End With
    End Sub

    ''' <summary>
    ''' Converts each typed character to upper case before it reaches the box, so typed search text
    ''' is upper case.
    ''' </summary>
    Private Sub TxtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSearch.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Escape returns to the search box. Backspace or Left also returns there, with the caret at
    ''' the end for further typing. Enter takes the current row.
    ''' </summary>
    Private Sub DataSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSearch.KeyDown
        If e.KeyCode = Keys.Escape Then
            TxtSearch.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.Back Or e.KeyCode = Keys.Left Then
            TxtSearch.Focus()
            TxtSearch.SelectionLength = 0
            TxtSearch.SelectionStart = Len(TxtSearch.Text)
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            ' A negative row index means there is no usable row, so nothing is picked.
            If Val(DataSearch.CurrentRow.Index) < 0 Then Exit Sub
            If Val(DataSearch.CurrentRow.Index) < 0 Then Exit Sub
            ' Writes the row back as SubProName`SubCode, the same Name`Code form the other combo
            ' handlers parse, for example BLUE PEN`1234.
            CmbSubProduct.Text = Trim(DataSearch.Item("SubProName", DataSearch.CurrentRow.Index).Value & "") & "`" & Val(Trim(DataSearch.Item("SubCode", DataSearch.CurrentRow.Index).Value & ""))
            TxtSearch.Text = ""
            TxtSearch.Visible = False
            DataSearch.Visible = False
            ' The Enter arguments are forwarded, so the picked product is validated at once and
            ' focus moves on to pieces.
            CmbSubProduct_KeyDown(CmbSubProduct, e)
        End If
    End Sub

    ''' <summary>
    ''' Enter with no code after a backtick, such as ALL or an unmatched barcode, goes straight to
    ''' pieces. A text with a code is checked against SubProduct first.
    ''' </summary>
    Private Sub CmbSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CmbSubProduct.Text, InStr(Trim(CmbSubProduct.Text), "`") + 1))) = 0 Then
                TxtPieces.Focus()
            Else
                MainForm.StrSql = New SqlCommand("select * from SubProduct where subcode=" & Val(Trim(Mid(CmbSubProduct.Text, InStr(Trim(CmbSubProduct.Text), "`") + 1))), MainCon)
                ' State 0 is Closed. Closing any other state first lets Open succeed when MainCon
                ' was left open by earlier use.
                If Not MainForm.StrSql.Connection.State = 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader()
                ' If no row exists for the code, the product is rejected and focus stays on the
                ' product box.
                If MainForm.RSS.Read = False Then
                    MsgBox("SubProduct Name Invalid")
                    CmbSubProduct.Focus()
                Else
                    TxtPieces.Focus()
                End If
            End If


        End If
    End Sub

    Private Sub CmbSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPieces_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPieces.KeyDown
        ' Enter moves from pieces to the number of days.
        If e.KeyCode = Keys.Enter Then
            TxtNo_Days.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TxtPieces_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.TextChanged

    End Sub

    ''' <summary>
    ''' Empties pieces, days, search, cell and party, resets the transaction date to today and puts
    ''' focus back on the branch. Formatting Now as dd/MMM/yyyy and assigning the string back drops
    ''' the time of day.
    ''' </summary>
    Private Sub CmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClear.Click
        TxtPieces.Text = ""
        TxtNo_Days.Text = ""
        TxtSearch.Text = ""
        TxtCell.Text = ""
        CmbParty.Text = ""
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        CboBranch.Focus()

    End Sub


    ''' <summary>
    ''' Loads the non-deleted suggestions whose EntryDate lies in the DtpFrDate to DtpToDate range
    ''' into the Msf grid, ordered by entry date, product name and due date.
    ''' </summary>
    Private Sub FillDetails()

        Dim STr As String
        Dim SDA As SqlDataAdapter
        Dim SDS As DataSet
        Dim StrView As String = ""
        Dim I As Integer
        Dim S As New SqlConnection
        ' Reads through TranStr, the same database Save writes to, using its own connection that
        ' is closed right after the fill.
        S.ConnectionString = TranStr
        S.Open()
        StrView = "Select * from CustomerSuggestion where isnull(de,'')<>'Y' "
        ' Both bounds are date-only strings, so each means midnight. Save stores EntryDate without
        ' a time, so rows it wrote on the To date fall inside the range.
        StrView = StrView & " and EntryDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        StrView = StrView & " Order By EntryDate,SubProName,DueDate"
        SDA = New SqlDataAdapter(StrView, S)
        SDS = New DataSet
        SDA.Fill(SDS, "SKProductEnqView" & Node_Id)
        S.Close()

        With Msf
            .DataSource = Nothing
            .DataSource = SDS.Tables("SKProductEnqView" & Node_Id)
            .Refresh()
            ' Columns are shown or hidden by position in the table's own column order from SELECT
            ' *. Adding or moving a CustomerSuggestion column changes which fields appear.
            .Cols(0).Visible = False
            .Cols(1).Width = 75
            .Cols(2).Visible = False
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Width = 275
            .Cols(6).Width = 110
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(9).Width = 100
            .Cols(10).Width = 100
            .Cols(11).Width = 100

            ' Every column from 13 on is hidden, and column 12 keeps its default width.
            For I = 13 To .Cols.Count - 1

                .Cols(I).Visible = False
            Next

            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Enter with a positive day count sets the due date that many days after the transaction date,
    ''' for example 10 days after the 5th gives the 15th. A count of 0 or non-numeric text leaves
    ''' the due date unchanged. The handler then raises the OK handler with SKClick.
    ''' </summary>
    Private Sub TxtNo_Days_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNo_Days.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtNo_Days.Text) > 0 Then
                DtpDueDate.Value = Format(DateAdd(DateInterval.Day, Val(TxtNo_Days.Text), DtpTranDate.Value), "dd/MMM/yyyy")
            End If
            CmdOk_Click(CmdOk, SKClick)
            Exit Sub
        End If

    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click


    End Sub

    ''' <summary>
    ''' Shows the suggestions for the chosen date range.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        FillDetails()
    End Sub

    ''' <summary>
    ''' Delete cancels the selected row after asking for a reason, Ctrl+P previews a printout, and
    ''' F4 saves the grid as an Excel file and opens it in Excel.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim RepString As String
        Dim CellText As String
        Dim ReportSel As Integer
        Dim ExcelSheet As Object
        Dim FN As String
        Dim SD As SaveFileDialog
        If e.KeyCode = Keys.Delete Then
            RepString = ""
            RepString = InputBox("Enter the Reason", "")
            ' A reason needs at least five characters after trimming; anything shorter stops
            ' before the database is touched.
            If Len(Trim(RepString)) < 5 Then
                MsgBox("Invalid Reason")
                Exit Sub
            End If
            ' Cancelling is a soft delete keyed on the row's Rno. The row stays in
            ' CustomerSuggestion with Active N and De Y, which FillDetails filters out. It also
            ' records the reason, the user code from MainForm, the date, and an unpadded H:M:S
            ' time such as 9:5:3.
            If SKCREATE("Update CustomerSuggestion Set DelReason='" & Replace(Trim(RepString), "'", "''") & "',Active='N',De='Y',Destaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Rno=" & Val(Msf(Msf.Row, "Rno")), TranCon) Then
                ' The grid row is removed only when SKCREATE returns True. Otherwise the row
                ' stays, and FrmMsgBox shows a message using the shared MsgMessage, MsgTitle and
                ' MsgShow values.
                Msf.RemoveItem(Msf.Row)
            Else
                MsgMessage = "No Record Cancel"
                MsgTitle = "A.Raman"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
            End If

            Exit Sub
        ElseIf (e.KeyCode = Keys.P And e.Modifiers = Keys.Control) Then
            ' Prints the grid scaled to page width, with a preview dialog and a title that
            ' includes today's date.
            Msf.PrintGrid("CUSTOMER SUGGESTION", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, "PRODUCT ENQUIRY REPORT - " & Format(Now, "dd/MMM/yyyy"), "")
            Exit Sub
        ElseIf e.KeyCode = Keys.F4 Then
            SD = New SaveFileDialog
            FN = ""
            ' Only .xls is offered. Cancelling the dialog leaves FN empty, which is reported as an
            ' invalid file.
            SD.Filter = "(*.xls)|*.xls"
            If SD.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FN = SD.FileName
            End If
            SD.Dispose()
            If Trim(FN) = "" Then
                MsgBox("InValid File")
                Exit Sub
            Else
                ' The grid writes the file itself, fixed cells included, before Excel is looked
                ' for, so the file is kept even when Excel is missing.
                Msf.SaveExcel(FN, "CUSTOMER SUGGESTION", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                Try
                    ' CreateObject starts Excel through COM late binding. Any failure is caught
                    ' and treated as Excel not being installed.
                    ExcelSheet = CreateObject("Excel.Application")
                Catch ex As Exception
                    ExcelSheet = Nothing
                End Try
                If ExcelSheet Is Nothing Then

                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ExcelSheet.Workbooks.Open(FN)
                ExcelSheet.Visible = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Marks every typed character except an upper-case P as handled, so keystrokes don't act on
    ''' the grid. Delete, Ctrl+P and F4 are handled in Msf_KeyDown instead.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        If CStr(e.KeyChar) = "P" Or CStr(e.KeyChar) = "DELETE" Then Exit Sub
        e.Handled = True
    End Sub

    Private Sub TxtSearch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSearch.SelectedIndexChanged

    End Sub

    Private Sub ChkBillDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBillDate.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' When ticked, Enter goes on to the bill date range so the party list can be filtered. When
    ''' unticked, it loads every non-deleted customer and moves to the party box.
    ''' </summary>
    Private Sub ChkBillDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkBillDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If ChkBillDate.Checked = True Then
                DtpFrBillDate.Focus()
            Else
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' Order by CusName", MainCon, "", 1)
                CmbParty.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Leaving uses pattern 2, a transparent background, unlike the white used by the text fields.
    ''' </summary>
    Private Sub ChkBillDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBillDate.Leave
        BackColorSk(sender, 2)

    End Sub

    Private Sub ChkBillDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBillDate.CheckedChanged


    End Sub

    Private Sub DtpFrBillDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrBillDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToBillDate.Focus()
    End Sub

    ''' <summary>
    ''' With the box ticked, the party list is limited to customers whose LastEntryDate falls
    ''' between the two dates, whole days inclusive. Focus then goes to the party box either way.
    ''' </summary>
    Private Sub DtpToBillDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToBillDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If ChkBillDate.Checked = True Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and LastEntryDate between '" & Format(DtpFrBillDate.Value, "dd/MMM/yyyy") & " 00:00:00' and '" & Format(DtpToBillDate.Value, "dd/MMM/yyyy") & " 23:59:59' Order by CusName", MainCon, "", 1)
            End If
            CmbParty.Focus()
        End If

    End Sub

    Private Sub TxtCell_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCell.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves from the transaction date to the bill number.
    ''' </summary>
    Private Sub DtpTranDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtBillNo.Focus()
    End Sub

    Private Sub DtpTranDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged

    End Sub

    Private Sub TxtBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' A bill number leads on to its date. Without one, the bill date is skipped, and Save leaves
    ''' BillDate out of the insert.
    ''' </summary>
    Private Sub TxtBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBillNo.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            If Not Trim(TxtBillNo.Text) = "" Then DtpBillDate.Focus() Else TxtRemarks.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TxtBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter moves from the bill date to the remarks.
    ''' </summary>
    Private Sub DtpBillDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpBillDate.KeyDown
        If (e.KeyCode = Keys.Enter) Then : TxtRemarks.Focus() : Exit Sub
        End If
    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Remarks are required; a non-blank value on Enter triggers Save.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtRemarks.Text) = "" Then
                MsgBox("Invalid Remarks")
                Exit Sub
            Else
                Call Save()
            End If
        End If
    End Sub
    ''' <summary>
    ''' After the user confirms, inserts one CustomerSuggestion row from the entry fields inside a
    ''' transaction on its own TranStr connection. Column names and values are collected in two
    ''' parallel comma-separated strings, so each field added to one must be added to the other in
    ''' the same position.
    ''' </summary>
    Private Sub Save()
        Dim Insert_CommandStr As String
        Dim RS As SqlDataReader
        Dim ReturnValue As String
        Dim valu As String
        Dim StrField As String
        Dim StrValue As String
        Dim Scon As SqlConnection
        Dim STran As SqlTransaction
        Dim StrCommand As SqlCommand

        ' A branch without a numeric code after the backtick stops the save before any prompt.
        If Not Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <> 0 Then
            MsgBox("Branch Name Invalid")
            CboBranch.Focus()
            Exit Sub
        End If
        ReturnValue = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")

        If ReturnValue = vbYes Then
            StrField = "Remarks,"
            StrValue = "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
            StrField = StrField & "CusName,"
            ' With no customer code, the typed party text is stored upper-cased as CusName and
            ' CusCode is 0. With a code, the name is the text before the backtick; for example,
            ' RAVI`45 gives RAVI and 45.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                StrValue = StrValue & "'" & Replace(UCase(Trim(CmbParty.Text)), "'", "''") & "',"
            Else
                StrValue = StrValue & "'" & Replace(Trim(Mid(CmbParty.Text, 1, InStr(Trim(CmbParty.Text), "`") - 1)), "'", "''") & "',"
            End If
            StrField = StrField & "CusCode,"
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                StrValue = StrValue & "0,"
            Else
                StrValue = StrValue & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            End If
            StrField = StrField & "Cell,"
            StrValue = StrValue & "'" & Replace(Trim(TxtCell.Text), "'", "''") & "',"
            StrField = StrField & "EntryDate,"
            StrValue = StrValue & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrField = StrField & "BillNo,"
            StrValue = StrValue & "'" & Replace(Trim(TxtBillNo.Text), "'", "''") & "',"
            ' BillDate is written only when a bill number was entered; otherwise the column is
            ' left out of the insert.
            If Not Trim(TxtBillNo.Text) = "" Then
                StrField = StrField & "BillDate,"
                StrValue = StrValue & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
            End If


            StrField = StrField & "Active,"
            StrValue = StrValue & "'Y',"
            StrField = StrField & "Branch,"
            StrValue = StrValue & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

            StrField = StrField & "updated,"
            ' The update date is date-only, and the time is built as H:M:S without leading zeros,
            ' the same format Msf_KeyDown uses for cancellations.
            StrValue = StrValue & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrField = StrField & "upstaff,"
            StrValue = StrValue & Val(Trim(MainForm.lblusercode.Text)) & ","
            StrField = StrField & "uptime,"
            StrValue = StrValue & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrField = StrField & "edi,"
            StrValue = StrValue & "'N',"
            StrField = StrField & "de,"
            StrValue = StrValue & "'N',"


            ' From here on, any run-time error jumps to CreateItem, where a non-empty
            ' Err.Description selects the rollback path instead of the commit.
            On Error GoTo CreateItem
            ' The new EntryCode is one more than the current maximum, read on TranCon before the
            ' transaction starts. An empty table returns DBNull, which leaves scode1 at 1.
            RS = SKDATA("Select max(EntryCode) subcode from CustomerSuggestion", TranCon)
            Dim scode1 As Integer = 1
            While RS.Read
                If Not RS("subcode") Is System.DBNull.Value Then scode1 = RS("subcode") + 1
            End While
            If Not RS.IsClosed Then RS.Close()
            ' EntryCode is the last pair and carries no trailing comma, which closes both lists.
            StrField = StrField & "EntryCode"
            StrValue = StrValue & Val(scode1) & ""

            Scon = New SqlConnection(TranStr)
            Scon.Open()

            ' This query returns no rows because of its 1=2 condition. Its reader is closed before
            ' BeginTransaction, so the same command can be reused for the insert.
            StrCommand = New SqlCommand("Select * from sysobjects where 1=2", Scon)
            RS = StrCommand.ExecuteReader()
            If Not RS.IsClosed Then RS.Close()
            STran = Scon.BeginTransaction()
            StrCommand.Transaction = STran
            ' The insert runs inside STran and is committed at CreateItem only when no error was
            ' recorded.
            StrCommand.CommandText = "insert into CustomerSuggestion(" & StrField & ") values (" & StrValue & ")"
            StrCommand.ExecuteNonQuery()

' Reached both by falling through after a successful insert, when Err.Description is empty, and by
' an error jump. STran is checked for Nothing because an error before BeginTransaction leaves it
' unset.
CreateItem:
            If Not Trim(Err.Description) = "" Then
                MsgBox(Err.Description)
                If STran IsNot Nothing Then STran.Rollback()
            Else
                STran.Commit()
                ' On success, the new EntryCode is shown and CmdClear_Click resets the fields for
                ' the next entry.
                MsgBox("EntryCode = " & Val(scode1), MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "A.Raman")
                CmdClear_Click(CmdClear, SKClick)
            End If
            ' Scon may be Nothing when the error came before it was created. On Error GoTo 0 then
            ' switches the handler off.
            If Scon IsNot Nothing Then Scon.Dispose()
            On Error GoTo 0
        End If
    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    ''' <summary>
    ''' Enter moves from the From date to the To date.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If (e.KeyCode = Keys.Enter) Then : DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    ''' <summary>
    ''' Enter on the To date loads the list, as the View button does.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If (e.KeyCode = Keys.Enter) Then : FillDetails()
        End If
    End Sub
End Class
