' Handles keyboard shortcuts on the item grid of FrmItemNameG to edit SubProduct rows in place. F2
' edits the stored round-off value, and Ctrl copies the product code and category from the row
' above into both SubProduct and RateMaster. Right arrow and F1 open ComboBox1 over the grid as a
' picker for department, division, product or tag type. That picker takes its choices from SQL
' through FillComboBox1, and its Enter handler opens the dropdown as soon as the KeyDown code
' focuses it.
Imports System.Data.SqlClient
Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every key branch works on DataGridView1.CurrentRow, and the rows are keyed by the value in
    ''' their "Code" column.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape only hides Panel1 and sends nothing to the database.
            Panel1.Visible = False
        ElseIf e.KeyCode = Keys.F2 Then
            Dim RndOf As Double = 0
            Dim MyReader As SqlDataReader
            ' Val turns a blank or non-numeric code into 0. If no SubProduct row matches, RndOf
            ' stays 0, and that is what the input box offers.
            MyReader = SKDATA("select * from SubProduct where SubCode=" & Val(Trim(DataGridView1.Item("Code", DataGridView1.CurrentRow.Index).Value)) & "", HeadMainCon)
            If MyReader.Read Then
                ' Appending "" turns a DBNull column into an empty string, so Val returns 0
                ' instead of failing.
                RndOf = Val(Trim(MyReader.Item("RndOf") & ""))
            End If
            ' The reader is closed before SKCREATE runs its update on the same HeadMainCon
            ' connection.
            MyReader.Close()
            ' A cancelled or cleared input box leaves the stored value as it is. Transfered is
            ' reset on every update this screen makes.
            Dim RndOfText As String = InputBox("Enter Round Off Value", "R.Anand", RndOf)
            If Trim(RndOfText) = "" Then Exit Sub
            ' Val reads the leading number of the typed text, so "0.5abc" is stored as 0.5 and
            ' "abc" as 0. SKCREATE's Boolean result decides whether "Fail" is shown.
            If SKCREATE("Update SubProduct Set Transfered='',RndOf=" & Val(RndOfText) & " where SubCode=" & Val(Trim(DataGridView1.Item("Code", DataGridView1.CurrentRow.Index).Value)), HeadMainCon) = True Then
            Else
                MsgBox("Fail")
            End If
        ElseIf e.KeyCode = Keys.Right Then
            ' Right arrow works only from column 3 or 4, and the picker opens for the column to
            ' the right of the current cell.
            If DataGridView1.CurrentCell.ColumnIndex = 4 Or DataGridView1.CurrentCell.ColumnIndex = 3 Then
                With DataGridView1
                    Dim Str As String = ""
                    Dim Row As Integer
                    Dim Col As Integer
                    Dim rowindex As Integer
                    Row = .CurrentRow.Index
                    Col = .CurrentCell.ColumnIndex + 1
                    If Col = 3 Or Col = 4 Or Col = 5 Then
                    Else
                        Exit Sub
                    End If
                    ComboBox1.Visible = True
                    ComboBox1.Text = ""
                    ' rowindex is the row's position among the visible rows. With a row height of
                    ' 22, visible row 2 gives Top = 3 * 22 + 30 = 96. Past row 23 the offset is
                    ' the current column index plus 1, so row 24 in column 4 gives 25 * 22 + 4 + 1
                    ' = 555.
                    rowindex = Row - .FirstDisplayedCell.RowIndex
                    If rowindex <= 23 Then
                        ComboBox1.Top = (rowindex + 1) * .CurrentRow.Height + 30
                    Else
                        ComboBox1.Top = (rowindex + 1) * .CurrentRow.Height + .CurrentCellAddress.X + 1
                    End If
                    ComboBox1.Refresh()
                    If Col = 3 Then
                        ComboBox1.Left = 400
                        ComboBox1.Width = 200
                        ' The union puts the row's current department first (Sno 0), followed by
                        ' the other departments not marked Active = 'N' (Sno 1) in name order.
                        ComboBox1 = FillComboBox1(ComboBox1, "Select PDepartment Name,PDepartmentCode Code,0 Sno from PDepartment where PDepartmentcode=" & Val(Trim(.Item("PDepartmentCode", Row).Value & "")) & " union Select PDepartment Name,PDepartmentCode Code,1 Sno from PDepartment where PDepartmentCode<>" & Val(Trim(.Item("PDepartmentCode", Row).Value & "")) & " and isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, "", 1)
                        ' Preselecting item 0 shows the current value when it exists, otherwise
                        ' the first alternative.
                        If ComboBox1.Items.Count > 0 Then ComboBox1.Text = ComboBox1.Items.Item(0)
                        ComboBox1.Focus()
                        Exit Sub
                    ElseIf Col = 4 Then
                        ComboBox1.Left = 550
                        ComboBox1.Width = 400
                        ' Divisions are limited to the row's PDepartmentCode, with the row's
                        ' current division listed first.
                        ComboBox1 = FillComboBox1(ComboBox1, "Select Division Name,DivisionCode Code,0 Sno from Division where Divisioncode=" & Val(Trim(.Item("Divisioncode", Row).Value & "")) & " union Select Division Name,DivisionCode Code,1 Sno from Division where DivisionCode<>" & Val(Trim(.Item("Divisioncode", Row).Value & "")) & " and PDepartmentCode=" & Val(Trim(.Item("PDepartmentCode", Row).Value & "")) & "  and isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, "", 0)
                        If ComboBox1.Items.Count > 0 Then ComboBox1.Text = ComboBox1.Items.Item(0)
                        ComboBox1.Focus()
                        Exit Sub
                    ElseIf Col = 5 Then
                        ComboBox1.Left = 750
                        ComboBox1.Width = 250
                        ' Products are limited to the row's Divisioncode, with the row's current
                        ' ProCode listed first.
                        ComboBox1 = FillComboBox1(ComboBox1, "Select ProName Name,ProCode Code,0 Sno from Product where Procode=" & Val(Trim(.Item("ProCode", Row).Value & "")) & " union Select ProName Name,ProCode Code,1 Sno from Product where Procode<>" & Val(Trim(.Item("ProCode", Row).Value & "")) & "  and Divisioncode=" & Val(Trim(.Item("Divisioncode", Row).Value & "")) & " and isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, "", 1)
                        If ComboBox1.Items.Count > 0 Then ComboBox1.Text = ComboBox1.Items.Item(0)
                        ComboBox1.Focus()
                        Exit Sub
                    End If
                End With
            End If
        ElseIf e.KeyCode = Keys.ControlKey Then
            With DataGridView1
                ' Ctrl is acted on only in column 4 or 5 and never on row 0, because there is no
                ' row above it to copy from.
                If (.CurrentCell.ColumnIndex = 4 Or .CurrentCell.ColumnIndex = 5) AndAlso .CurrentCell.RowIndex > 0 Then
                    ' Replace doubles any single quote in Category so the SQL literal stays
                    ' intact. Transfered is cleared just as in the F2 update.
                    If SKCREATE("Update SubProduct set Transfered='',ProCode=" & Val(Trim(.Item("ProCode", .CurrentCell.RowIndex - 1).Value)) & ",Category='" & Replace(Trim(.Item("Category", .CurrentCell.RowIndex - 1).Value), "'", "''") & "' where subcode=" & Val(Trim(.Item("Code", .CurrentCell.RowIndex).Value)), HeadMainCon) = True Then
                        If SKCREATE("Update RateMaster set Transfered='',ProCode=" & Val(Trim(.Item("ProCode", .CurrentCell.RowIndex - 1).Value)) & " where subcode=" & Val(Trim(.Item("Code", .CurrentCell.RowIndex).Value)), HeadMainCon) = True Then
                            ' The grid cells are copied from the row above only after both the
                            ' SubProduct and RateMaster updates succeed, so the screen matches the
                            ' stored data.
                            .Item("SubDivision", .CurrentCell.RowIndex).Value = Trim(.Item("SubDivision", .CurrentCell.RowIndex - 1).Value)
                            .Item("ProCode", .CurrentCell.RowIndex).Value = Val(Trim(.Item("ProCode", .CurrentCell.RowIndex - 1).Value))
                            .Item("CategoryName", .CurrentCell.RowIndex).Value = Trim(.Item("CategoryName", .CurrentCell.RowIndex - 1).Value)
                            .Item("Category", .CurrentCell.RowIndex).Value = Trim(.Item("Category", .CurrentCell.RowIndex - 1).Value)
                        Else
                            ' SubProduct is put back to the row's own values so both tables agree.
                            SKCREATE("Update SubProduct set Transfered='',ProCode=" & Val(Trim(.Item("ProCode", .CurrentCell.RowIndex).Value & "")) & ",Category='" & Replace(Trim(.Item("Category", .CurrentCell.RowIndex).Value & ""), "'", "''") & "' where subcode=" & Val(Trim(.Item("Code", .CurrentCell.RowIndex).Value)), HeadMainCon)
                            ' The message appears after the revert attempt, whatever that attempt
                            ' returns.
                            MsgBox("Fail")
                        End If
                        ' Focus goes back to the grid whether or not the updates succeeded.
                        .Focus()
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 opens the picker on the current column itself. Its lists do not put the row's
            ' value first.
            With DataGridView1
                Dim Str As String = ""
                Dim Row As Integer
                Dim Col As Integer
                Dim rowindex As Integer
                Row = .CurrentRow.Index
                Col = .CurrentCell.ColumnIndex
                ' Column 48 can be reached only through F1; the Right-arrow path never targets it.
                If Col = 3 Or Col = 4 Or Col = 5 Or Col = 48 Then
                Else
                    Exit Sub
                End If
                ComboBox1.Visible = True
                ComboBox1.Text = ""
                rowindex = Row - .FirstDisplayedCell.RowIndex
                If rowindex <= 23 Then
                    ComboBox1.Top = (rowindex + 1) * .CurrentRow.Height + 30
                Else
                    ComboBox1.Top = (rowindex + 1) * .CurrentRow.Height + .CurrentCellAddress.X + 1
                End If
                ComboBox1.Refresh()
                If Col = 3 Then
                    ComboBox1.Left = 400
                    ComboBox1.Width = 200
                    ' Every row gets Sno 0, so active departments are ordered by name alone.
                    ComboBox1 = FillComboBox1(ComboBox1, "Select PDepartment Name,PDepartmentCode Code,0 Sno from PDepartment where isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, "", 1)
                    If ComboBox1.Items.Count > 0 Then ComboBox1.Text = ComboBox1.Items.Item(0)
                    ComboBox1.Focus()
                    Exit Sub
                ElseIf Col = 4 Then
                    ComboBox1.Left = 550
                    ComboBox1.Width = 400
                    ' Divisions are still filtered by the row's current PDepartmentCode, so
                    ' changing the department changes what this list offers.
                    ComboBox1 = FillComboBox1(ComboBox1, "Select Division Name,DivisionCode Code,0 Sno from Division where isnull(Active,'')<>'N'  and PDepartmentCode=" & Val(Trim(.Item("PDepartmentCode", Row).Value & "")) & "  Order By Sno,Name", HeadMainCon, "", 0)
                    If ComboBox1.Items.Count > 0 Then ComboBox1.Text = ComboBox1.Items.Item(0)
                    ComboBox1.Focus()
                    Exit Sub
                ElseIf Col = 5 Then
                    ComboBox1.Left = 750
                    ComboBox1.Width = 250
                    ' Products are filtered by the row's Divisioncode, read from the grid at the
                    ' time the key is pressed.
                    ComboBox1 = FillComboBox1(ComboBox1, "Select ProName Name,ProCode Code,0 Sno from Product where  isnull(Active,'')<>'N'  and Divisioncode=" & Val(Trim(.Item("Divisioncode", Row).Value & "")) & " Order By Sno,Name", HeadMainCon, "", 1)
                    If ComboBox1.Items.Count > 0 Then ComboBox1.Text = ComboBox1.Items.Item(0)
                    ComboBox1.Focus()
                    Exit Sub
                ElseIf Col = 48 Then
                    ComboBox1.Left = 785
                    ComboBox1.Width = 200
                    ' Only the tag type branch clears the existing items before filling.
                    ComboBox1.Items.Clear()
                    ComboBox1 = FillComboBox1(ComboBox1, "Select Type Name,TagTypeCode Code,1 Sno from TagType where isnull(Active,'')<>'N' Order By Sno,Name", HeadMainCon, "", 1)
                    If ComboBox1.Items.Count > 0 Then ComboBox1.Text = ComboBox1.Items.Item(0)
                    ComboBox1.Focus()
                    Exit Sub
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Every KeyDown path calls ComboBox1.Focus(), which raises this event, so the picker opens
    ''' already dropped down.
    ''' </summary>
    Private Sub ComboBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Enter
        BackColorSk(sender, 1)
        ' F4 is the standard Windows key that opens a combo box's list.
        SendKeys.Send("{f4}")
    End Sub
End Class
