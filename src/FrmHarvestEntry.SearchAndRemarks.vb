' Drives the customer lookup and the remarks entry of the harvest entry form. Typing in TxtSearch
' builds a SQL LIKE pattern and reloads DataSearch with matching customers. The arrow and Enter
' keys move focus into that grid, and Enter there writes the chosen "Name`Code" into CmbParty,
' passes the key on to CmbParty_KeyDown and moves to TxtAmount. ViewState is shared between the
' grid's row-enter preview and the final choice. Enter in TxtRemarks then rebuilds LstAdd as one
' posting line against the HARVESTSALES account read from paramcontrol, recalculates, and passes
' the key on to TxtDiscount_KeyDown.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows.Forms
Imports System.Data
Imports ADODB
Partial Public Class FrmHarvestEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every change of the search text, including the changes the code itself makes during
    ''' Enter handling and after a pick. Empty text hides the grid; any other text builds a pattern
    ''' and reloads the grid.
    ''' </summary>
    Private Sub TxtSearch_TextChanged(sender As Object, e As EventArgs) Handles TxtSearch.TextChanged
        Dim A As Integer = 0
        Dim StartPos As Integer
        Dim IncVar As String
        Dim Pattern As String = ""
        Dim MyAdapt As SqlDataAdapter
        Dim Mydata As DataSet
        Dim qrystr As String = ""
        Dim MyCon As SqlConnection
        If TxtSearch.Text = "" Then
            TxtSearch.Text = ""
            DataSearch.Visible = False
        Else


            IncVar = ""

            ' A leading space switches to match-anywhere: the pattern gets a leading "%" and
            ' scanning starts at the second character.
            If Mid(TxtSearch.Text, 1, 1) = " " Then
                '*********LIKE ANYWHERE
                IncVar = "%"
                StartPos = 2
                For A = 2 To Len(TxtSearch.Text)
                    If Mid(TxtSearch.Text, A, 1) = " " Then
                        ' Each space closes a segment: the text from StartPos up to the space is
                        ' appended with "%". StartPos is then set to the space itself, so the next
                        ' segment starts with that space. Tracing " AB CD", IncVar becomes "%AB%"
                        ' and the tail gives Pattern "%AB% CD%".
                        IncVar = IncVar + Mid(TxtSearch.Text, StartPos, (A - StartPos)) + "%"
                        StartPos = A
                    End If
                Next
                ' After the loop A is one past the text length, which is always enough to take the
                ' rest of the text from StartPos.
                Pattern = IncVar + Mid(TxtSearch.Text, StartPos, A) & "%"
                ' The same @Pat pattern is tested against the name, the cell number and the
                ' employee number.
                IncVar = " and (CusName like @Pat" & _
                         " or Cell like @Pat" & _
                         " or EmployeeNo like @Pat)"
            Else
                '*********LIKE STARTWITH
                StartPos = 1
                ' Same scan with no leading "%", so a match must begin at the start of the field.
                ' For "AB CD" the pattern is "AB% CD%".
                For A = 1 To Len(TxtSearch.Text)
                    If Mid(TxtSearch.Text, A, 1) = " " Then
                        IncVar = IncVar + Mid(TxtSearch.Text, StartPos, (A - StartPos)) + "%"
                        StartPos = A

                    End If
                Next
                Pattern = IncVar + Mid(TxtSearch.Text, StartPos, A) & "%"
                IncVar = " and (CusName like @Pat" & _
                         " or Cell like @Pat" & _
                         " or EmployeeNo like @Pat)"
            End If


            qrystr = ""
            With DataSearch

                .Visible = True
                .Width = TxtSearch.Width


                .DataSource = Nothing
                .Refresh()
                MyCon = New SqlConnection
                MyCon.ConnectionString = conset.MainStr
                MyCon.Open()
                ' Lists only customers not flagged de='Y' and with a non-empty EmployeeNo, ordered
                ' by name. The typed text reaches SQL only through the @Pat parameter.
                qrystr = "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and isnull(EmployeeNo,'')<>'' " & IncVar & " Order by CusName"
                MyAdapt = New SqlDataAdapter(qrystr, MyCon)
                MyAdapt.SelectCommand.Parameters.AddWithValue("@Pat", Pattern)
                Mydata = New DataSet

                ' The table name includes the node id and is read back by the same name when the
                ' grid is bound below.
                MyAdapt.Fill(Mydata, "SKSuperOutParty" & conset.Node_Id)
                MyAdapt.Dispose()
                MyCon.Dispose()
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
                    .DataSource = Mydata.Tables("SKSuperOutParty" & conset.Node_Id)
                    .Refresh()
                    ' Column 0 holds the name and column 1 the code, following the order of the
                    ' select list.
                    .Columns(0).Width = 475
                    .Columns(1).Width = .Columns(1).MinimumWidth
                End With
                ' Copies the raw search text into CmbParty until a row is chosen.
                CmbParty.Text = TxtSearch.Text
            End With
        End If
    End Sub
    ''' <summary>
    ''' Down arrow moves into the results, while Enter jumps to the first row and selects it at
    ''' once.
    ''' </summary>
    Private Sub TxtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearch.KeyDown
        If e.KeyCode = Keys.Down Then
            With DataSearch
                If .RowCount > 1 Then
                    .FirstDisplayedScrollingRowIndex = 0
                    .CurrentCell = .Item(1, 0)
                    .Refresh()
                    .Focus()
                End If
            End With
        ElseIf e.KeyCode = Keys.Enter Then
            If Trim(TxtSearch.Text) <> "" Then
                If DataSearch.RowCount > 1 Then
                    ' Adding a space and then trimming it changes the text twice, so TextChanged
                    ' runs the search again before the first row is selected.
                    TxtSearch.Text = TxtSearch.Text + " "
                    TxtSearch.Text = RTrim(TxtSearch.Text)
                    If DataSearch.RowCount > 1 Then
                        DataSearch.FirstDisplayedScrollingRowIndex = 0
                        DataSearch.CurrentCell = DataSearch.Item(1, 0)
                        DataSearch.Refresh()
                        DataSearch.Focus()
                        ' Passes on the same Enter event, so the first row is taken as the choice
                        ' just as if Enter had been pressed in the grid.
                        DataSearch_KeyDown(DataSearch, e)
                    End If
                Else
                End If
            Else

            End If
        End If
    End Sub
    Private Sub DataSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles DataSearch.KeyDown
        If e.KeyCode = Keys.Escape Then
            TxtSearch.Focus()
        ElseIf e.KeyCode = Keys.Back Or e.KeyCode = Keys.Left Then
            TxtSearch.Focus()
            TxtSearch.SelectionLength = 0
            TxtSearch.SelectionStart = Len(TxtSearch.Text)
        ElseIf e.KeyCode = Keys.Enter Then
            If Val(DataSearch.CurrentRow.Index) < 0 Then Exit Sub

            ' CmbParty gets "Name`Code", with the code reduced to its numeric value by Val; for
            ' example "RAMU" and "0042" give "RAMU`42". CmbParty_KeyDown then receives the same
            ' Enter event.
            CmbParty.Text = Trim(DataSearch.Item("Name", DataSearch.CurrentRow.Index).Value & "") & "`" & Val(Trim(DataSearch.Item("Code", DataSearch.CurrentRow.Index).Value & ""))
            CmbParty_KeyDown(CmbParty, e)
            BackColorSk(CmbParty, 0)
            ' Clearing the text raises TextChanged, and its empty branch hides the grid.
            TxtSearch.Text = ""
            TxtSearch.Visible = False
            DataSearch.Visible = False
            TxtAmount.Focus()
            ' Once this is True, DataSearch_RowEnter no longer overwrites CmbParty after the
            ' choice.
            ViewState = True
        End If
    End Sub
    Private Sub TxtSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSearch.KeyPress
        ' Upper-cases each typed character before it reaches the box.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub DataSearch_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataSearch.RowEnter
        ' Until a choice is made, moving through the rows previews each row in CmbParty in the
        ' same "Name`Code" form.
        If ViewState = False Then
            CmbParty.Text = Trim(DataSearch.Item("Name", e.RowIndex).Value & "") & "`" & Val(Trim(DataSearch.Item("Code", e.RowIndex).Value & ""))
        End If
    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE REMARKS"
        ' Selects all existing text so that typing replaces it.
        TxtRemarks.SelectionStart = 0
        TxtRemarks.SelectionLength = Len(TxtRemarks.Text)
    End Sub
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown

        ' Enter turns the current entry into one posting line in LstAdd; F1 loads earlier remarks
        ' as choices.
        If e.KeyCode = Keys.Enter Then
            Dim L1 As Double = 0
            Dim Sqlquery As String = System.String.Empty
            Dim DR As SqlDataReader
            With LstAdd
                ' Clear removes both items and columns, so the columns are added again each time;
                ' zero widths hide PartyCode, Flag and R/I.
                .Clear()

                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
                .Columns.Add("Amount", 105, HorizontalAlignment.Right)
                .Columns.Add("Flag", 0, HorizontalAlignment.Right)
                .Columns.Add("R/I", 0, HorizontalAlignment.Right)
                .Columns.Add("Name", 100, HorizontalAlignment.Left)
                .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
                .Columns.Add("ChqNo", 100, HorizontalAlignment.Left)
                .Columns.Add("ChqDate", 100, HorizontalAlignment.Left)
            End With
            ' A zero or non-numeric amount stops here and leaves LstAdd with headers only.
            If Val(TxtAmount.Text) = 0 Then

                Exit Sub
            End If

            Sqlquery = String.Empty
            L1 = 0
            Sqlquery = "select * from paramcontrol where paramcode='HARVESTSALES'"
            DR = conset.SKDATA(Sqlquery, conset.MainCon)
            ' The account code comes from ParamLong of the HARVESTSALES row; a missing row or a
            ' null value leaves it at 0.
            If DR.Read Then
                If DR.Item("paramlong") IsNot DBNull.Value Then
                    L1 = DR.Item("ParamLong")
                End If
            End If
            If Val(L1) = 0 Then
                MsgBox("Please Fill ParamControl Set HARVESTSALES Account Code")
                TxtBal.Focus()
                Exit Sub
            End If
            With LstAdd
                ' The list was cleared above, so this single row is numbered 1.
                .Items.Add(.Items.Count + 1)
                ' The number passed to SubItems.Add is only the starting text and is overwritten
                ' at once. After Nos, the sub-items follow the column order: account code, amount,
                ' "HI", "I", the CboColl text as Name, remarks, then an empty cheque number and
                ' date.
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(L1)
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                .Items(.Items.Count - 1).SubItems.Add(2).Text = "HI"
                .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(7).Text = ""
                ' calc() runs after the row exists; the discount is then cleared and
                ' TxtDiscount_KeyDown receives the same Enter event.
                calc()
                TxtDiscount.Text = ""
                TxtDiscount_KeyDown(TxtDiscount, e)
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' Passes a query for distinct remarks from Outstanding rows flagged HARV and not
            ' marked de='Y', and assigns the returned control back to TxtRemarks.
            TxtRemarks = conset.FillComboBoxNormal(TxtRemarks, "Select Distinct Remarks Name from Outstanding where isnull(de,'')<>'Y' and isnull(Flag,'') in('HARV') Order by Name", conset.TranCon, "")
        End If
    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        ' Pairs with the call in TxtRemarks_Enter, passing 0 where that passes 1.
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TxtRemarks.SelectedIndexChanged

    End Sub
End Class
