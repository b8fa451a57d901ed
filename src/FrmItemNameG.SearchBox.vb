' Looks up sub-products for the item form and shows matches in the DataSearch grid, which is
' positioned, styled and filled the same way by every search. Typing in TxtSearch runs a name
' pattern search on each change. Enter runs up to three exact lookups in order: the RateMaster EAN
' code, the subproduct EAN code, then the subproduct code. A single exact match is passed on to
' DataSearch_KeyDown as if the user had picked it. The remaining handlers move focus through the
' reorder days, division and product inputs, refilling each combo from the database on the way.
Imports System.Data.SqlClient

Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    Private Sub TxtSearch_Enter(sender As Object, e As EventArgs) Handles TxtSearch.Enter
        ' Enter handlers pass 1 and the Leave handlers below pass 0, so the same helper marks both
        ' focus states.
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Down moves into the results grid. Escape hands the text to CboSubProduct and runs cmdRun.
    ''' Enter either picks the first row of an existing name search or runs exact code lookups, each
    ''' used only when the one before it found nothing.
    ''' </summary>
    Private Sub TxtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearch.KeyDown


        Dim Filt As String

        If e.KeyCode = Keys.Down Then
            With DataSearch
                ' The grid checks read a count of 1 as no results and 2 as one match, so RowCount
                ' is taken as one more than the number of data rows.
                If .RowCount > 1 Then
                    .FirstDisplayedScrollingRowIndex = 0
                    .CurrentCell = .Item(2, 0)
                    .Refresh()
                    .Focus()
                End If
            End With

        ElseIf e.KeyCode = Keys.Enter Then

            ' Blank input does nothing. This also keeps Val from reading whitespace as 0 and
            ' sending it into the name branch below.
            If Trim(TxtSearch.Text) = "" Then Exit Sub
            ' Val reads leading digits only, so "SHIRT" gives 0 and is treated as a name, while
            ' "8901234" or "12A" count as numbers and go to the code lookups.
            If Val(TxtSearch.Text) <= 0 Then
                If Trim(TxtSearch.Text) <> "" Then
                    If DataSearch.RowCount > 1 Then
                        ' Each Text assignment raises TextChanged, which re-runs the name search.
                        ' The net effect is that trailing spaces are dropped and the grid is
                        ' reloaded before the first row is selected.
                        TxtSearch.Text = TxtSearch.Text & " "
                        TxtSearch.Text = RTrim(TxtSearch.Text)
                        If DataSearch.RowCount > 1 Then
                            DataSearch.FirstDisplayedScrollingRowIndex = 0
                            DataSearch.CurrentCell = DataSearch.Item(2, 0)
                            DataSearch.Refresh()
                            DataSearch.Focus()
                            ' The Enter key is forwarded so the grid handler acts on the first row
                            ' just as if the user had pressed Enter there.
                            DataSearch_KeyDown(DataSearch, e)
                        End If
                        ' A name search that has results never reaches the code lookups. A name
                        ' search with no results falls through and is tried as a code.
                        Exit Sub
                    End If
                End If
            End If

            ' The first lookup matches the EAN code stored on the rate row, so every matching row
            ' carries the MRP and rates that belong to that barcode.
            Filt = " where R.EANCODE=@Search "


            With DataSearch
                .Visible = True
                .Left = 10
                .Top = 80
                .Width = 960
                .Height = 500
                ' The old data source is cleared before the fill, so a failed query leaves an
                ' empty grid rather than stale rows.
                .DataSource = Nothing
                .Refresh()
            End With

            Dim CN5 As New SqlConnection : CN5.ConnectionString = HeadMainStr : CN5.Open()
            ' Grouping by every rate column gives one row per sub-product and rate entry. Stock
            ' adds pieces where RecIss is 'R' and subtracts all other rows, so 10 received and 3
            ' issued gives 7. Inventory rows must also match the rate row's MRP and EAN code. The
            ' transaction database name is spliced into the SQL text, while the search value goes
            ' in as a parameter.
            Dim da5 As New SqlDataAdapter("select S.Active,S.SubCode,SubProName,R.MRP,R.SalRate,isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0) Stock,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5,S.Sales,S.Purchase from subproduct S inner join Product P on P.Procode=S.Procode left join RateMaster R on R.Subcode=S.Subcode and isnull(r.active,'')<>'N' Left join " & TRANDB & ".Dbo.InventoryTrans I on I.Subcode=S.Subcode and isnull(I.De,'')<>'Y' and R.MRP=I.MRP and R.EanCode=I.EanCode COLLATE Latin1_General_CI_AI " & Filt & " and isnull(r.de,'')<>'Y' group by S.SubCode,SubProName,R.MRP,R.SalRate,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5,S.Active,S.Sales,S.Purchase  having isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0)<>9999999 order by subproname", CN5)
            da5.SelectCommand.Parameters.AddWithValue("@Search", TxtSearch.Text)

            Dim ds5 As New DataSet
            ' The table name includes Node_Id. It is looked up by the same name when bound below,
            ' so the two strings must stay identical.
            da5.Fill(ds5, "SKSuperInvV1" & Node_Id)
            CN5.Close()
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
                .DataSource = (ds5.Tables("SKSuperInvV1" & Node_Id))
                .Refresh()
                ' Column indexes follow the SELECT order: 0 Active, 1 SubCode, 2 SubProName, 4
                ' SalRate. These are the only visible columns, so reordering the SELECT list means
                ' changing these indexes too.
                .Columns(0).Width = 50
                .Columns(1).Width = 75
                .Columns(2).Width = 375
                .Columns(3).Visible = False
                .Columns(4).Width = 75

                .Columns(5).Visible = False
                .Columns(6).Visible = False
                .Columns(7).Visible = False
                .Columns(8).Visible = False
                .Columns(9).Visible = False
                .Columns(10).Visible = False
                .Columns(11).Visible = False
                .Columns(12).Visible = False
                .Columns(13).Visible = False
                .Columns(14).Visible = False
                .Columns(15).Visible = False
                .Columns(16).Visible = False

            End With
            With DataSearch
                ' One match is chosen straight away and the grid is hidden. More than one leaves
                ' the grid focused on the first name cell, column 2, so the user can choose.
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
            ' A count of 0 or 1 means the rate-level barcode found nothing, so the same query is
            ' retried against the EAN code held on the subproduct itself.
            If DataSearch.RowCount <= 1 Then


                ' Only the WHERE column changes. The joins, grouping and grid layout are identical
                ' to the first lookup.
                Filt = " where S.EANCODE=@Search "


                With DataSearch
                    .Visible = True
                    .Left = 10
                    .Top = 80
                    .Width = 960
                    .Height = 500
                    .DataSource = Nothing
                    .Refresh()
                End With

                Dim CN1 As New SqlConnection : CN1.ConnectionString = HeadMainStr : CN1.Open()
                Dim da1 As New SqlDataAdapter("select S.Active,S.SubCode,SubProName,R.MRP,R.SalRate,isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0) Stock,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5,S.Sales,S.Purchase from subproduct S inner join Product P on P.Procode=S.Procode left join RateMaster R on R.Subcode=S.Subcode and isnull(r.active,'')<>'N' Left join " & TRANDB & ".Dbo.InventoryTrans I on I.Subcode=S.Subcode and isnull(I.De,'')<>'Y' and R.MRP=I.MRP and R.EanCode=I.EanCode COLLATE Latin1_General_CI_AI  " & Filt & " and isnull(r.de,'')<>'Y' group by S.SubCode,SubProName,R.MRP,R.SalRate,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5,S.Active,S.Sales,S.Purchase  having isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0)<>9999999  order by subproname", CN1)
                da1.SelectCommand.Parameters.AddWithValue("@Search", TxtSearch.Text)

                Dim ds1 As New DataSet
                da1.Fill(ds1, "SKSuperInvV1" & Node_Id)
                CN1.Close()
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
                    .DataSource = (ds1.Tables("SKSuperInvV1" & Node_Id))
                    .Refresh()
                    .Columns(0).Width = 50
                    .Columns(1).Width = 75
                    .Columns(2).Width = 375
                    .Columns(3).Visible = False
                    .Columns(4).Width = 75

                    .Columns(5).Visible = False
                    .Columns(6).Visible = False
                    .Columns(7).Visible = False
                    .Columns(8).Visible = False
                    .Columns(9).Visible = False
                    .Columns(10).Visible = False
                    .Columns(11).Visible = False
                    .Columns(12).Visible = False
                    .Columns(13).Visible = False
                    .Columns(14).Visible = False
                    .Columns(15).Visible = False
                    .Columns(16).Visible = False

                End With
                With DataSearch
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

            ' The subcode lookup runs only when both barcode lookups failed and the text is
            ' numeric with at most 9 characters. A 13-digit barcode such as "8901234567890"
            ' therefore skips it.
            If DataSearch.RowCount <= 1 And Len(Trim(TxtSearch.Text)) <= 9 And Val(TxtSearch.Text) > 0 Then

                ' The whole text is sent as the parameter, so untrimmed text such as " 25" is
                ' compared as it stands.
                Filt = " where s.subCODE=@Search "


                With DataSearch
                    .Visible = True
                    .Left = 10
                    .Top = 80
                    .Width = 960
                    .Height = 500
                    .DataSource = Nothing
                    .Refresh()
                End With

                Dim cn As New SqlConnection : cn.ConnectionString = HeadMainStr : cn.Open()
                Dim da As New SqlDataAdapter("select S.Active,S.SubCode,SubProName,R.MRP,R.SalRate,isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0) Stock,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5,S.Sales,S.Purchase from subproduct S inner join Product P on P.Procode=S.Procode left join RateMaster R on R.Subcode=S.Subcode and isnull(r.active,'')<>'N' Left join " & TRANDB & ".Dbo.InventoryTrans I on I.Subcode=S.Subcode and isnull(I.De,'')<>'Y' and R.MRP=I.MRP and R.EanCode=I.EanCode COLLATE Latin1_General_CI_AI  " & Filt & " and isnull(r.de,'')<>'Y' group by S.SubCode,SubProName,R.MRP,R.SalRate,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5,S.Active,S.Sales,S.Purchase  having isnull(sum(case when I.RecIss ='R' then I.pieces else -I.pieces end),0)<>9999999  order by subproname", cn)
                da.SelectCommand.Parameters.AddWithValue("@Search", TxtSearch.Text)
                Dim ds As New DataSet
                da.Fill(ds, "SKSuperInvV1" & Node_Id)
                cn.Close()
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
                    .DataSource = (ds.Tables("SKSuperInvV1" & Node_Id))
                    .Refresh()
                    .Columns(0).Width = 50
                    .Columns(1).Width = 75
                    .Columns(2).Width = 375
                    .Columns(3).Visible = False
                    .Columns(4).Width = 75

                    .Columns(5).Visible = False
                    .Columns(6).Visible = False
                    .Columns(7).Visible = False
                    .Columns(8).Visible = False
                    .Columns(9).Visible = False
                    .Columns(10).Visible = False
                    .Columns(11).Visible = False
                    .Columns(12).Visible = False
                    .Columns(13).Visible = False
                    .Columns(14).Visible = False
                    .Columns(15).Visible = False
                    .Columns(16).Visible = False

                End With
                With DataSearch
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

        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape gives up on the grid and lets the run command work from the typed text in the
            ' sub-product combo.
            CboSubProduct.Text = TxtSearch.Text
            cmdRun_Click(cmdRun, SKClick)
        End If
    End Sub

    ''' <summary>
    ''' Runs a LIKE search on SubProName after every change to the text. Each space becomes a
    ''' wildcard, and a leading space switches from a starts-with match to a contains match.
    ''' </summary>
    Private Sub TxtSearch_TextChanged(sender As Object, e As EventArgs) Handles TxtSearch.TextChanged
        Dim Filt As String
        Dim Pattern As String
        Dim K, I, Q As Integer

        ' A lone "*" is cleared. Setting Text to "" raises this handler again, and that call exits
        ' at this same check.
        If TxtSearch.Text = "" Or Trim(TxtSearch.Text) = "*" Then
            TxtSearch.Text = ""
            DataSearch.Visible = False
            Exit Sub
        End If

        Filt = ""
        ' Leading space: the pattern starts with %. For " red" the loop finds no further spaces,
        ' so the pattern becomes "%red%" and matches "red" anywhere in the name.
        If Mid(TxtSearch.Text, 1, 1) = " " Then
            Filt = "%"
            K = 2
            For I = 2 To Len(TxtSearch.Text)
                If Mid(TxtSearch.Text, I, 1) = " " Then
                    ' The word before each space is appended with a trailing %. K is set to the
                    ' space itself, so the next segment keeps its leading space.
                    Filt = Filt + Mid(TxtSearch.Text, K, I - K) + "%"
                    K = I
                End If
            Next I
            Pattern = Filt + Mid(TxtSearch.Text, K, I) & "%"
            Filt = " where SubProname like @Pattern"
        Else
            ' Without a leading space the pattern anchors at the start. "red shirt" becomes "red%"
            ' and then "red% shirt%", which matches "red shirt" and "red cotton shirt" but not
            ' "dark red shirt".
            K = 1
            For I = 1 To Len(TxtSearch.Text)
                If Mid(TxtSearch.Text, I, 1) = " " Then
                    Filt = Filt + Mid(TxtSearch.Text, K, I - K) + "%"
                    K = I
                End If
            Next I
            Pattern = Filt + Mid(TxtSearch.Text, K, I) & "%"
            Filt = " where SubProname like @Pattern"
        End If

        With DataSearch
            .Visible = True
            .Left = 10
            .Top = 80
            .Width = 960
            .Height = 500
            .DataSource = Nothing
            .Refresh()
        End With

        Dim CN5 As New SqlConnection : CN5.ConnectionString = HeadMainStr : CN5.Open()
        ' This query has no inventory join and returns 0 as Stock. It keeps the same 17 columns in
        ' the same order, so the column widths and hiding below line up with the code lookups.
        Dim da5 As New SqlDataAdapter("select S.Active,S.SubCode,SubProName,R.MRP,R.SalRate,0 Stock,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5,S.Sales,S.Purchase from subproduct S inner join Product P on P.Procode=S.Procode  left join RateMaster R on R.Subcode=S.Subcode  and isnull(r.active,'')<>'N' " & Filt & " and isnull(r.de,'')<>'Y' group by S.SubCode,SubProName,R.MRP,R.SalRate,R.EanCode,R.PurRate,S.ProCode,Proname,R.WholeSale1,R.WholeSale2,R.WholeSale3,R.WholeSale4,R.WholeSale5,S.Active,S.Sales,S.Purchase order by subproname", CN5)
        da5.SelectCommand.Parameters.AddWithValue("@Pattern", Pattern)

        Dim ds5 As New DataSet
        ' This table name differs from the one used by the Enter lookups. The binding below must
        ' use the same string.
        da5.Fill(ds5, "SKSuperInvV" & Node_Id)
        CN5.Close()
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
            .DataSource = (ds5.Tables("SKSuperInvV" & Node_Id))
            .Refresh()
            .Columns(0).Width = 50
            .Columns(1).Width = 75
            .Columns(2).Width = 375
            .Columns(3).Visible = False
            .Columns(4).Width = 75

            .Columns(5).Visible = False
            .Columns(6).Visible = False
            .Columns(7).Visible = False
            .Columns(8).Visible = False
            .Columns(9).Visible = False
            .Columns(10).Visible = False
            .Columns(11).Visible = False
            .Columns(12).Visible = False
            .Columns(13).Visible = False
            .Columns(14).Visible = False
            .Columns(15).Visible = False
            .Columns(16).Visible = False

        End With

    End Sub



    Private Sub TxtReOrdDays_Enter(sender As Object, e As EventArgs) Handles TxtReOrdDays.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the division combo. In add mode it first narrows the divisions to the
    ''' department currently selected.
    ''' </summary>
    Private Sub TxtReOrdDays_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtReOrdDays.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Entmode = 1 Then
                ' The department code is read from the text after the backtick, so "Mens`12" gives
                ' 12. Text without a backtick is read whole by Val, which for a plain name gives
                ' 0.
                CboDivision = conset.FillComboBox1(CboDivision, "select Distinct Division Name,Divisioncode Code from Division where isnull(Active,'')<>'N' and PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & " order by Division", HeadMainCon, "", 1)
                If CboDivision.Items.Count > 0 Then CboDivision.Text = CboDivision.Items(0)
            End If
            CboDivision.Focus()
            ' F4 is sent to the focused combo so its list opens right away.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtReOrdDays_Leave(sender As Object, e As EventArgs) Handles TxtReOrdDays.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtReOrdDays_TextChanged(sender As Object, e As EventArgs) Handles TxtReOrdDays.TextChanged

    End Sub

    Private Sub CboDivision_Enter(sender As Object, e As EventArgs) Handles CboDivision.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter checks the division against its department and moves on to the product. F1 reloads
    ''' every active division. F3 opens the division form in add mode.
    ''' </summary>
    Private Sub CboDivision_KeyDown(sender As Object, e As KeyEventArgs) Handles CboDivision.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code after the backtick must be non-zero, so a typed name without a code is
            ' rejected here.
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) = 0 Then MsgBox("Invalid Division") : Exit Sub
            ' The department combo is refilled with the one department that owns the chosen
            ' division. Selecting its first item keeps the two combos consistent before the check
            ' below.
            CboDepartment = conset.FillComboBox1(CboDepartment, "Select PDepartment Name,PDepartmentCode Code from PDepartment where PDepartmentcode =(select top 1 PDepartmentCode from Division where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ")", HeadMainCon, "", 1)
            If CboDepartment.Items.Count > 0 Then CboDepartment.Text = CboDepartment.Items(0)

            ' Confirms that the division is active and belongs to the department just selected.
            ' Both codes are parsed from the combo text the same way.
            Dim RX As SqlDataReader = SKDATA("select * from Division where isnull(Active,'')<>'N' and divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & " and PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & " ", HeadMainCon)
            If Not RX.Read Then MsgBox("Mismatch Division") : Exit Sub
            If Entmode = 1 Then
                'ADD-MODE
                CboProduct = conset.FillComboBox1(CboProduct, "select ProName Name from Product where isnull(Active,'')<>'N' order by ProName", HeadMainCon, "", 1)
                If CboProduct.Items.Count > 0 Then CboProduct.Text = CboProduct.Items(0)
                ' When only one product exists, it is accepted without showing the list by
                ' forwarding this same Enter key to the product handler.
                If CboProduct.Items.Count = 1 Then CboProduct_KeyDown(CboProduct, e) : Exit Sub
            End If
            CboProduct.Focus()
            SendKeys.Send("{F4}")
            Exit Sub
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 drops the department filter, so every active division is listed.
            CboDivision = conset.FillComboBox1(CboDivision, "select Distinct Division Name,Divisioncode Code from Division where isnull(Active,'')<>'N' order by Division", HeadMainCon, "", 1)
            If CboDivision.Items.Count > 0 Then CboDivision.Text = CboDivision.Items(0)
            SendKeys.Send("{F4}")
            Exit Sub
        ElseIf e.KeyCode = Keys.F3 Then
            ' ReturnSet1 is set before the division form opens. The VFrmDivision flag keeps that
            ' form from being shown a second time while it is already open.
            CboDivision.Focus() : ReturnSet1 = "TEXTILEITEM" : MainForm.Picture1.Visible = False : MainForm.VISIBLES()
            If Not VFrmDivision Then FrmDivision.Show()
            VFrmDivision = True : FrmDivision.WindowState = FormWindowState.Normal : FrmDivision.CmdAdd_Click(FrmDivision.CmdAdd, SKClick)
            Exit Sub
        End If
    End Sub

    Private Sub CboDivision_Leave(sender As Object, e As EventArgs) Handles CboDivision.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub CboDivision_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboDivision.SelectedIndexChanged

    End Sub

    Private Sub TxtSearch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TxtSearch.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Shows the ItemName of the row being entered in LblItem and clears the label first, so the
    ''' label is left blank for rows that are skipped.
    ''' </summary>
    Private Sub DataGridView1_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.RowEnter
        With DataGridView1
            LblItem.Text = "" : LblItem.Refresh()
            ' The last index is skipped, which matches the grid's trailing extra row.
            If e.RowIndex >= .RowCount - 1 Then Exit Sub
            ' Appending "" turns a null cell value into an empty string before Trim.
            LblItem.Text = Trim(.Item("ItemName", e.RowIndex).Value & "")
            LblItem.Refresh()
        End With
    End Sub
End Class
