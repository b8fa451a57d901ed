' Handles the grid's in-place picker for changing a sub-product's department, division, product
' and tag type, plus the sub-product selector box. F1 on grid column 3, 4, 5 or 48 places
' ComboBox1 over the current row and fills it from the matching master table. Enter splits the
' chosen "Name`Code" entry and writes the code to SubProduct, clearing Transfered. Only when that
' update reports success does it put the name in the cell and the code in a companion column. A
' division save goes straight on to the product list, a product save moves to the next row and
' reopens the picker there, and Escape hides the picker without saving.
Imports SBDal

Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entries are read as "Name`Code": text before the backtick is the name shown in the cell, and
    ''' the number after it is the code sent to the database. For example, "Abc`12" on column 3
    ''' writes PDepartmentCode=12 and puts "Abc" in the cell.
    ''' </summary>
    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        Dim RsTemp, RsTemp3 As SqlClient.SqlDataReader
        Dim temgroup As String
        Dim I, J, T As Integer
        Dim NewRowIndex As String
        ' Escape writes nothing, so the cell keeps its old value.
        If e.KeyCode = Keys.Escape Then
            ComboBox1.Visible = False
            DataGridView1.Focus()
        End If
        If e.KeyCode = Keys.Enter Then
            With DataGridView1

                If .CurrentCell.ColumnIndex = 3 Then
                    ' Without a backtick, AndAlso stops before the update runs, so Enter does
                    ' nothing and the picker stays open.
                    If InStr(Trim(ComboBox1.Text), "`") > 0 AndAlso conset.SKCREATE("Update SubProduct set Transfered='',PDepartmentCode=" & Val(Trim(Mid(Trim(ComboBox1.Text), InStr(Trim(ComboBox1.Text), "`") + 1))) & " where subcode=" & Val(Trim(.Item("Code", .CurrentCell.RowIndex).Value)), HeadMainCon) = True Then
                        .CurrentCell.Value = Trim(Mid(Trim(ComboBox1.Text), 1, InStr(Trim(ComboBox1.Text), "`") - 1))
                        .Item("PDepartmentCode", .CurrentCell.RowIndex).Value = Val(Trim(Mid(Trim(ComboBox1.Text), InStr(Trim(ComboBox1.Text), "`") + 1)))
                        ComboBox1.Visible = False
                        ' Moves to the department column of the next row, ready for the next F1.
                        .CurrentCell = .Item(3, .CurrentCell.RowIndex + 1)
                        .Refresh()
                        .Focus()
                    End If
                ElseIf .CurrentCell.ColumnIndex = 4 Then
                    If InStr(Trim(ComboBox1.Text), "`") > 0 AndAlso conset.SKCREATE("Update SubProduct set Transfered='',DivisionCode=" & Val(Trim(Mid(Trim(ComboBox1.Text), InStr(Trim(ComboBox1.Text), "`") + 1))) & " where subcode=" & Val(Trim(.Item("Code", .CurrentCell.RowIndex).Value)), HeadMainCon) = True Then
                        .CurrentCell.Value = Trim(Mid(Trim(ComboBox1.Text), 1, InStr(Trim(ComboBox1.Text), "`") - 1))
                        .Item("DivisionCode", .CurrentCell.RowIndex).Value = Trim(Mid(Trim(ComboBox1.Text), InStr(Trim(ComboBox1.Text), "`") + 1))
                        ' A new division can make the row's product invalid, so the picker stays
                        ' open on the SubDivision cell and is refilled with products instead of
                        ' being hidden.
                        .CurrentCell = .Item("SubDivision", .CurrentCell.RowIndex)
                        ComboBox1.Text = ""
                        ComboBox1.Left = 750
                        ComboBox1.Width = 250
                        ' Sno 0 tags the row's current product and Sno 1 the other active products
                        ' of the division just stored at the line above. Ordering by Sno, then
                        ' Name, keeps the current product first, and it is preselected below. An
                        ' empty code cell gives Val 0.
                        ComboBox1 = conset.FillComboBox1(ComboBox1, "Select ProName Name,ProCode Code,0 Sno from Product where Procode=" & Val(Trim(.Item("ProCode", .CurrentCell.RowIndex).Value & "")) & " union Select ProName Name,ProCode Code,1 Sno from Product where Procode<>" & Val(Trim(.Item("ProCode", .CurrentCell.RowIndex).Value & "")) & "  and isnull(Active,'')<>'N'  and Divisioncode=" & Val(Trim(.Item("Divisioncode", .CurrentCell.RowIndex).Value & "")) & " Order By Sno,Name", HeadMainCon, , 1)
                        If ComboBox1.Items.Count > 0 Then ComboBox1.Text = (ComboBox1.Items(0))
                        ComboBox1.Focus()
                    End If
                ElseIf .CurrentCell.ColumnIndex = 5 Then
                    ' The chosen product's Category is read before any write, so SubProduct gets
                    ' ProCode and Category in one update.
                    RsTemp3 = SKDATA("Select * from Product where Procode=" & Val(Trim(Mid(Trim(ComboBox1.Text), InStr(Trim(ComboBox1.Text), "`") + 1))), conset.HeadMainCon)
                    If RsTemp3.Read Then
                        temgroup = RsTemp3.Item("Category") & ""
                    End If
                    RsTemp3.Close()
                    ' If no Product row matches, temgroup stays Nothing and Trim returns an empty
                    ' string, so the message shows and nothing is saved.
                    If Trim(temgroup) = "" Then
                        MsgBox("Invalid SubDivision Setting Kindly ReSet SubDivision in SubDivision Mster")
                        Exit Sub
                    End If
                    ' Single quotes in the category are doubled so the text stays one SQL string
                    ' literal.
                    If InStr(Trim(ComboBox1.Text), "`") > 0 AndAlso conset.SKCREATE("Update SubProduct set Transfered='',ProCode=" & Val(Trim(Mid(Trim(ComboBox1.Text), InStr(Trim(ComboBox1.Text), "`") + 1))) & ",Category='" & Replace(Trim(temgroup), "'", "''") & "' where subcode=" & Val(Trim(.Item("Code", .CurrentCell.RowIndex).Value)), HeadMainCon) = True Then
                        ' RateMaster is updated only after SubProduct succeeds; if it fails,
                        ' SubProduct is put back and Fail is shown.
                        If conset.SKCREATE("Update RateMaster set Transfered='',ProCode=" & Val(Trim(Mid(Trim(ComboBox1.Text), InStr(Trim(ComboBox1.Text), "`") + 1))) & " where subcode=" & Val(Trim(.Item("Code", .CurrentCell.RowIndex).Value)), HeadMainCon) = True Then
                            .CurrentCell.Value = Trim(Mid(Trim(ComboBox1.Text), 1, InStr(Trim(ComboBox1.Text), "`") - 1))
                            .Item("ProCode", .CurrentCell.RowIndex).Value = (Trim(Mid(Trim(ComboBox1.Text), InStr(Trim(ComboBox1.Text), "`") + 1)))
                            ComboBox1.Visible = False
                            ' The cursor lands on the division column of the next row. The block
                            ' below then reopens the picker for that cell, and since J is 4 there,
                            ' the division list is shown.
                            .CurrentCell = .Item(4, .CurrentCell.RowIndex + 1)
                            .Refresh()
                            .Focus()
                            With DataGridView1
                                NewRowIndex = ""
                                I = .CurrentRow.Index
                                J = .CurrentCell.ColumnIndex
                                If J = 3 Or J = 4 Or J = 5 Then
                                Else
                                    Exit Sub
                                End If
                                ComboBox1.Visible = True
                                ComboBox1.Text = ""
                                ' T is the row's offset from the first visible row. With a row
                                ' height of 22 and T = 2, Top = 3 * 22 + 30 = 96, which puts the
                                ' picker just under the row.
                                T = I - .FirstDisplayedCell.RowIndex
                                If T <= 23 Then
                                    ComboBox1.Top = ((T + 1) * .CurrentRow.Height) + 30
                                Else
                                    ' For offsets above 23, the fixed 30 is replaced by
                                    ' CurrentCellAddress.X + 1, which is the current column index
                                    ' plus one.
                                    ComboBox1.Top = ((T + 1) * .CurrentRow.Height) + .CurrentCellAddress.X + 1
                                End If
                                ComboBox1.Refresh()
                                If J = 3 Then
                                    ComboBox1.Left = 400
                                    ComboBox1.Width = 200
                                    ' The row's current department is listed first (Sno 0),
                                    ' followed by the other active departments.
                                    ComboBox1 = conset.FillComboBox1(ComboBox1, "Select PDepartment Name,PDepartmentCode Code,0 Sno from PDepartment where PDepartmentcode=" & Val(Trim(.Item("PDepartmentCode", I).Value & "")) & " union Select PDepartment Name,PDepartmentCode Code,1 Sno from PDepartment where PDepartmentCode<>" & Val(Trim(.Item("PDepartmentCode", I).Value & "")) & " and isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, , 1)
                                    If ComboBox1.Items.Count > 0 Then ComboBox1.Text = (ComboBox1.Items(0))
                                    ComboBox1.Focus()
                                    Exit Sub
                                ElseIf J = 4 Then
                                    ComboBox1.Left = 550
                                    ComboBox1.Width = 400
                                    ' Only divisions of the row's department are offered, with the
                                    ' row's current division first.
                                    ComboBox1 = conset.FillComboBox1(ComboBox1, "Select Division Name,DivisionCode Code,0 Sno from Division where Divisioncode=" & Val(Trim(.Item("Divisioncode", I).Value & "")) & " union Select Division Name,DivisionCode Code,1 Sno from Division where DivisionCode<>" & Val(Trim(.Item("Divisioncode", I).Value & "")) & "  and PDepartmentCode=" & Val(Trim(.Item("PDepartmentCode", I).Value & "")) & " and isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, , 0)
                                    If ComboBox1.Items.Count > 0 Then ComboBox1.Text = (ComboBox1.Items(0))
                                    ComboBox1.Focus()
                                    Exit Sub
                                ElseIf J = 5 Then
                                    ComboBox1.Left = 750
                                    ComboBox1.Width = 250
                                    ComboBox1 = conset.FillComboBox1(ComboBox1, "Select ProName Name,ProCode Code,0 Sno from Product where Procode=" & Val(Trim(.Item("ProCode", I).Value & "")) & " union Select ProName Name,ProCode Code,1 Sno from Product where Procode<>" & Val(Trim(.Item("ProCode", I).Value & "")) & "  and Divisioncode=" & Val(Trim(.Item("Divisioncode", I).Value & "")) & " and isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, , 1)
                                    If ComboBox1.Items.Count > 0 Then ComboBox1.Text = (ComboBox1.Items(0))
                                    ComboBox1.Focus()
                                    Exit Sub
                                End If
                            End With
                        Else
                            ' SubProduct is put back to the row's own values so both tables agree.
                            conset.SKCREATE("Update SubProduct set Transfered='',ProCode=" & Val(Trim(.Item("ProCode", .CurrentCell.RowIndex).Value & "")) & ",Category='" & Replace(Trim(.Item("Category", .CurrentCell.RowIndex).Value & ""), "'", "''") & "' where subcode=" & Val(Trim(.Item("Code", .CurrentCell.RowIndex).Value)), HeadMainCon)
                            MsgBox("Fail")
                        End If
                    End If
                ElseIf .CurrentCell.ColumnIndex = 48 Then
                    ' The chosen code is stored in SubProduct.TagType. The grid then takes the
                    ' code into its BrandCode column, moves to Brand and hides the picker.
                    If InStr(Trim(ComboBox1.Text), "`") > 0 AndAlso conset.SKCREATE("Update SubProduct set Transfered='',TagType=" & Val(Trim(Mid(Trim(ComboBox1.Text), InStr(Trim(ComboBox1.Text), "`") + 1))) & " where subcode=" & Val(Trim(.Item("Code", .CurrentCell.RowIndex).Value)), HeadMainCon) = True Then
                        .CurrentCell.Value = Trim(Mid(Trim(ComboBox1.Text), 1, InStr(Trim(ComboBox1.Text), "`") - 1))
                        .Item("BrandCode", .CurrentCell.RowIndex).Value = Trim(Mid(Trim(ComboBox1.Text), InStr(Trim(ComboBox1.Text), "`") + 1))
                        .CurrentCell = .Item("Brand", .CurrentCell.RowIndex)
                        ComboBox1.Text = ""
                        ComboBox1.Visible = False
                        DataGridView1.Focus()
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            With DataGridView1
                NewRowIndex = ""
                I = .CurrentRow.Index
                J = .CurrentCell.ColumnIndex
                ' The picker opens only on columns 3, 4, 5 and 48; every other column leaves here.
                If J = 3 Or J = 4 Or J = 5 Or J = 48 Then
                Else
                    Exit Sub
                End If
                ComboBox1.Visible = True
                ComboBox1.Text = ""
                ' Uses the same placement rule as the reopen after a product save, so the picker
                ' lines up with the current row.
                T = I - .FirstDisplayedCell.RowIndex
                If T <= 23 Then
                    ComboBox1.Top = ((T + 1) * .CurrentRow.Height) + 30
                Else
                    ComboBox1.Top = ((T + 1) * .CurrentRow.Height) + .CurrentCellAddress.X + 1
                End If
                ComboBox1.Refresh()
                If J = 3 Then
                    ComboBox1.Left = 400
                    ComboBox1.Width = 200
                    ComboBox1.Text = ""
                    ' Every department row gets Sno 0, so the list is just active departments by
                    ' name, with no current-first entry.
                    ComboBox1 = conset.FillComboBox1(ComboBox1, "Select PDepartment Name,PDepartmentCode Code,0 Sno from PDepartment where isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, , 1)
                    If ComboBox1.Items.Count > 0 Then ComboBox1.Text = (ComboBox1.Items(0))
                    ComboBox1.Focus()
                    Exit Sub
                ElseIf J = 4 Then
                    ComboBox1.Left = 550
                    ComboBox1.Width = 400
                    ComboBox1.Text = ""
                    ' The division list depends on the row's PDepartmentCode. An empty department
                    ' cell gives code 0, which normally matches no division and leaves the list
                    ' empty.
                    ComboBox1 = conset.FillComboBox1(ComboBox1, "Select Division Name,DivisionCode Code,0 Sno from Division where isnull(Active,'')<>'N'  and PDepartmentCode=" & Val(Trim(.Item("PDepartmentCode", I).Value & "")) & " Order By Sno,Name", HeadMainCon, , 0)
                    If ComboBox1.Items.Count > 0 Then ComboBox1.Text = (ComboBox1.Items(0))
                    ComboBox1.Focus()
                    Exit Sub
                ElseIf J = 5 Then
                    ComboBox1.Left = 750
                    ComboBox1.Width = 250
                    ' Old entries are cleared before the refill, so the products from another
                    ' row's division do not linger.
                    ComboBox1.Items.Clear()
                    ComboBox1 = conset.FillComboBox1(ComboBox1, "Select ProName Name,ProCode Code,0 Sno from Product where Procode=" & Val(Trim(.Item("ProCode", I).Value & "")) & " union Select ProName Name,ProCode Code,1 Sno from Product where Procode<>" & Val(Trim(.Item("ProCode", I).Value & "")) & "  and Divisioncode=" & Val(Trim(.Item("Divisioncode", I).Value & "")) & " and isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, , 1)
                    If ComboBox1.Items.Count > 0 Then ComboBox1.Text = (ComboBox1.Items(0))
                    ComboBox1.Focus()
                    Exit Sub
                ElseIf J = 48 Then
                    ComboBox1.Left = 785
                    ComboBox1.Width = 200
                    ComboBox1.Items.Clear()
                    ' Every tag type gets Sno 1, so the list is all active tag types by name. The
                    ' first one is preselected.
                    ComboBox1 = conset.FillComboBox1(ComboBox1, "Select Type Name,TagTypeCode Code,1 Sno from TagType where isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, , 1)
                    If ComboBox1.Items.Count > 0 Then ComboBox1.Text = (ComboBox1.Items(0))
                    ComboBox1.Focus()
                    Exit Sub
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Enter runs the same code as clicking cmdRun. F1 reloads the box with all active sub-products
    ''' sorted by name.
    ''' </summary>
    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown

        Dim RsTemp As SqlClient.SqlDataReader

        If e.KeyCode = Keys.Enter Then
            cmdRun_Click(cmdRun, SKClick)
        ElseIf e.KeyCode = Keys.F1 Then
            CboSubProduct = conset.FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where isnull(Active,'')<>'N'  ORDER BY SUBPRONAME", HeadMainCon, , 1)
            Exit Sub
        End If
    End Sub

    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter

        ' BackColorSk highlights the box on entry.
        BackColorSk(sender, 1)
        TxtSearch.Visible = True
        ' Focus moves to TxtSearch at once, carrying the name part of the current entry; for
        ' example, "Abc`7" puts "Abc" in the search box. Without a backtick, TxtSearch keeps
        ' whatever text it had.
        If InStr(Trim(CboSubProduct.Text), "`") > 0 Then TxtSearch.Text = Trim(Mid(Trim(CboSubProduct.Text), 1, InStr(Trim(CboSubProduct.Text), "`") - 1))
        TxtSearch.Focus()
    End Sub

End Class
