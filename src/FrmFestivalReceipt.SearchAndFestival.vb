' Drives the keyboard workflow of a festival receipt form. Typing in TxtSearch turns the words
' into one LIKE pattern, queries customers that have an employee number, and lists them in
' DataSearch. Arrow, Enter and Escape keys move focus between the box and the list, and Enter on a
' row writes "Name`Code" into CmbParty and hands off to that combo's own key handler. ViewState,
' set once a row is committed, stops RowEnter from overwriting CmbParty. The festival and
' other-account combos load their lists on F1 and check the entry on Enter, and MsfSpecial prints
' or exports on key presses.
Imports System.Data.SqlClient

Partial Public Class FrmFestivalReceipt
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents DtpViewTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents MsfSpecial As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DataSearch As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

#Region "Combokey_Down"
    ''' <summary>
    ''' Enter checks the account before moving to TxtTDS. F1 reloads the list from AcHeadMaster
    ''' joined to the customer table in the database named by MAINDB, skipping rows flagged deleted
    ''' in either table.
    ''' </summary>
    Private Sub CboOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            ' An amount in TxtOthers needs a numeric code after the backtick. "RAMA`105" gives 105
            ' and passes. Text with no backtick is read whole, and Val of a name gives 0, which is
            ' rejected.
            If Val(TxtOthers.Text) <> 0 And Val(Trim(Mid(CboOthers.Text, InStr(Trim(CboOthers.Text), "`") + 1))) = 0 Then MsgBox("Invlid Other A/C Name") : Exit Sub
            TxtTDS.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CboOthers
                .Items.Clear()
                MainForm.StrSql = New SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName", TranCon)
                ' State is a ConnectionState value, so any nonzero state such as Open counts as
                ' True. The connection is closed before Open, which would otherwise throw on an
                ' already open connection.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read
                    ' Each entry is "Name`Code", the form the Enter check splits on; a blank name
                    ' adds an empty entry.
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "") & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode") & "")))
                    R = R + 1
                Loop
                ' R counts the rows read. With none, the combo stays cleared and focus does not
                ' move.
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Account Name Empty")
                    Exit Sub
                End If
            End With
        End If
    End Sub
#End Region
    Private Sub CboOthers_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub
#Region "Combo_IndexChanged"
    Private Sub CboOthers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
#End Region

#Region "TDS_Leave"
    Private Sub TxtTDS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTDS.Leave
        BackColorSk(sender, 0)
    End Sub
#End Region

#Region "TextChanged"
    Private Sub TxtTDS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTDS.TextChanged
    End Sub
    Private Sub TxtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged
    End Sub
#End Region

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub

    Private Sub MsfSpecial_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Escape hides the grid, Ctrl+P prints it, and F4 exports it to an .xls file that is then
    ''' opened in Excel.
    ''' </summary>
    Private Sub MsfSpecial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        With MsfSpecial
            If e.KeyCode = Keys.Escape Then
                .Visible = False
            ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
                Dim Title As String = ""
                Dim PrintDoc As Printing.PrintDocument = .PrintParameters.PrintDocument
                With PrintDoc.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
                Title = "COLLETORS ABSTRUCT REPORT " & Format(DtpView.Value, "dd/MMM/yyyy") & " - " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
                ' The footer's {0} and {1} are filled with the page number and page count. The
                ' flags show the setup, print and preview dialogs and stretch the last column.
                .PrintGrid("COLLETORS ABSTRUCT REPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Title, " " & vbTab & "Page {0} of {1}")
            ElseIf e.KeyCode = Keys.F4 Then
                Dim OpenFile As New SaveFileDialog, FName As String = ""
                OpenFile.Filter = "(*.xls)|*.xls"
                If OpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then
                    FName = OpenFile.FileName
                End If
                OpenFile.Dispose()
                ' Cancelling the dialog leaves FName empty, so nothing is written.
                If Trim(FName) = "" Then MsgBox("InValid File") : Exit Sub
                ' IncludeFixedCells writes the fixed header cells along with the data.
                .SaveExcel(FName, "COLLETORSABSTRUCTREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                Dim ExcelApp As Object
                ' CreateObject fails when Excel is not registered. The catch turns that into
                ' Nothing, so a message appears instead of an exception; the .xls file has already
                ' been saved by then.
                Try
                    ExcelApp = CreateObject("Excel.Application")
                Catch ex As Exception
                    ExcelApp = Nothing
                End Try
                If ExcelApp Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' Late binding opens the saved workbook and shows Excel to the user.
                ExcelApp.Workbooks.Open(FName)
                ExcelApp.Visible = True
            End If
        End With
    End Sub

    Private Sub TxtSearch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Every change reruns the customer query with a pattern built from the typed words.
    ''' </summary>
    Private Sub TxtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.TextChanged
        If TxtSearch.Text = "" Then
            TxtSearch.Text = ""
            DataSearch.Visible = False
            Exit Sub
        End If
        Dim i As Integer = 0
        Dim j As Integer
        Dim StrText As String = "", Strval As String = "", SearchText As String = ""
        Strval = ""
        ' Each space becomes a % wildcard. "RAM KU" gives "RAM% KU%", a prefix match, and the
        ' space stays in the next piece because j is set to the space itself. A leading space
        ' starts the pattern with %, so " RAM" gives "%RAM%" and matches anywhere.
        If Mid(TxtSearch.Text, 1, 1) = " " Then
            Strval = "%"
            j = 2
            For i = 2 To Len(TxtSearch.Text)
                If Mid(TxtSearch.Text, i, 1) = " " Then
                    Strval = Strval + Mid(TxtSearch.Text, j, i - j) + "%"
                    j = i
                End If
            Next i
            ' After the loop, i is one past the length, so Mid takes everything from the last
            ' space to the end.
            SearchText = Strval & Mid(TxtSearch.Text, j, i) & "%"
            StrText = " and (CusName like @Search or Cell like @Search or EmployeeNo like @Search)"
        Else
            j = 1
            For i = 1 To Len(TxtSearch.Text)
                If Mid(TxtSearch.Text, i, 1) = " " Then
                    Strval = Strval + Mid(TxtSearch.Text, j, i - j) + "%"
                    j = i
                End If
            Next i
            SearchText = Strval & Mid(TxtSearch.Text, j, i) & "%"
            StrText = " and (CusName like @Search or Cell like @Search or EmployeeNo like @Search)"
        End If
        Strval = ""
        ' Clearing DataSource first drops the previous results before the new set is bound.
        With DataSearch
            .Visible = True
            .Width = TxtSearch.Width
            .DataSource = Nothing
            .Refresh()
        End With
        ' A new connection from MainStr is opened and closed on every keystroke. The typed text
        ' reaches the query only through the @Search parameter.
        Dim CMaster As New SqlConnection
        CMaster.ConnectionString = MainStr
        CMaster.Open()
        ' Only customers not flagged deleted and with a non-blank EmployeeNo are listed. The Name
        ' and Code aliases are the column names that the DataSearch handlers read.
        Strval = "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and isnull(EmployeeNo,'')<>'' " & StrText & " Order by CusName"
        Dim Amaster As New SqlDataAdapter(Strval, CMaster)
        Amaster.SelectCommand.Parameters.AddWithValue("@Search", SearchText)
        Dim Mds As New DataSet
        Amaster.Fill(Mds, "SKSuperOutParty" & Node_Id)
        CMaster.Close()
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
            .DataSource = Mds.Tables("SKSuperOutParty" & Node_Id)
            .Refresh()
            ' Column 0 is Name and column 1 is Code, following the select order.
            .Columns.Item(0).Width = 475
            .Columns.Item(1).Width = .Columns.Item(1).MinimumWidth
        End With
        ' CmbParty mirrors the raw typed text until a row is picked.
        CmbParty.Text = TxtSearch.Text
    End Sub
    Private Sub TxtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearch.KeyDown
        ' Down enters the list at the Code cell of the first row, but only when RowCount exceeds
        ' one.
        If e.KeyCode = Keys.Down Then
            With DataSearch
                If .RowCount > 1 Then
                    .FirstDisplayedScrollingRowIndex = 0
                    .CurrentCell = .Item(1, 0) ' Code
                    .Refresh()
                    .Focus()
                End If
            End With
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            If Trim(TxtSearch.Text) <> "" Then
                If DataSearch.RowCount > 1 Then
                    ' Appending and then trimming a space fires TextChanged twice. The search
                    ' reruns and ends on the typed text, and the row count is checked again
                    ' against the fresh results.
                    TxtSearch.Text = TxtSearch.Text & " "
                    TxtSearch.Text = RTrim(TxtSearch.Text)
                    If DataSearch.RowCount > 1 Then
                        DataSearch.FirstDisplayedScrollingRowIndex = 0
                        DataSearch.CurrentCell = DataSearch.Item(1, 0) ' Code
                        DataSearch.Refresh()
                        DataSearch.Focus()
                        ' Passing the same Enter event on commits the first row at once, as if
                        ' Enter had been pressed in the list.
                        DataSearch_KeyDown(DataSearch, e)
                    End If
                Else
                End If

            End If
            Exit Sub
        End If
    End Sub
    Private Sub DataSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSearch.KeyDown
        ' Escape returns to the search box. Backspace or Left also puts the caret at the end of
        ' the text so typing resumes.
        If e.KeyCode = Keys.Escape Then
            TxtSearch.Focus() : Exit Sub
        ElseIf e.KeyCode = Keys.Back Or e.KeyCode = Keys.Left Then
            TxtSearch.Focus()
            TxtSearch.SelectionLength = 0
            TxtSearch.SelectionStart = Len(TxtSearch.Text)
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            If Val(DataSearch.CurrentRow.Index) < 0 Then Exit Sub
            CmbParty.Text = Trim(DataSearch("Name", DataSearch.CurrentRow.Index).Value & "") & "`" & Val(Trim(DataSearch("Code", DataSearch.CurrentRow.Index).Value & ""))
            CmbParty_KeyDown(CmbParty, e)
            BackColorSk(CmbParty, 0)
            TxtSearch.Text = ""
            TxtSearch.Visible = False
            DataSearch.Visible = False
            ' While ViewState is True, RowEnter no longer copies rows into CmbParty.
            ViewState = True
        End If
    End Sub
    Private Sub TxtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSearch.KeyPress
        ' Each typed character is upper-cased before it reaches the box.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Browsing the rows previews each customer in CmbParty and runs its index-changed handler,
    ''' until a row is committed.
    ''' </summary>
    Private Sub DataSearch_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataSearch.RowEnter
        If ViewState = True Then Exit Sub
        CmbParty.Text = Trim(DataSearch("Name", e.RowIndex).Value & "") & "`" & Val(Trim(DataSearch("Code", e.RowIndex).Value & ""))
        CmbParty_SelectedIndexChanged(CmbParty, e)
    End Sub
#Region "Enter"
    ''' <summary>
    ''' The Enter and Leave handlers call BackColorSk with 1 on entry and 0 on exit.
    ''' </summary>
    Private Sub CboFestival_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFestival.Enter
        BackColorSk(sender, 1)
    End Sub
#End Region
#Region "KeyDown"
    ''' <summary>
    ''' Enter accepts the festival only if FunctionMaster has a row with exactly that name that is
    ''' neither deleted nor inactive. F1 loads the distinct active names.
    ''' </summary>
    Private Sub CboFestival_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFestival.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboFestival.Text) = "" Then MsgBox("Invalid Festival Name") : Exit Sub
            ' Single quotes in the name are doubled so the string literal stays valid in the SQL
            ' text.
            Dim Rs As SqlDataReader = SKDATA("Select * from FunctionMaster where FunctionName='" & Replace(Trim(CboFestival.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' ", MainCon)
            If Rs.Read = False Then MsgBox("Invalid Festival Name") : Exit Sub
            TxtAmount.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboFestival = FillComboBoxNormal(CboFestival, "Select distinct FunctionName Name from FunctionMaster where isnull(de,'')<>'Y' and isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub
#End Region
#Region "Leave"
    Private Sub CboFestival_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFestival.Leave
        BackColorSk(sender, 0)
    End Sub

#End Region

    Private Sub ComboBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 fills the list with name and code pairs. Unlike CboFestival, this list does not filter on
    ''' Active, and Enter does nothing here.
    ''' </summary>
    Private Sub ComboBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
        ElseIf e.KeyCode = Keys.F1 Then
            ComboBox2 = FillComboBox1(ComboBox2, "Select distinct FunctionName Name,FunctionCode Code from FunctionMaster where isnull(de,'')<>'Y' Order by Name", MainCon, "", 1)
        End If
    End Sub
    Private Sub ComboBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
