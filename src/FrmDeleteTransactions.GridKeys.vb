' Handles keys pressed on the Msf grid of the delete-transactions form. Ctrl+P prints the grid
' under a title built from the branch and the date range. F4 saves the grid to an .xls file and
' opens it in Excel. Escape returns focus to the date entry. Space, Ctrl+A and Ctrl+R change the
' "Allow" mark for whole bill numbers and then call calc(), while rows marked "N" are never
' altered. F3 deletes and F11 resets numbering, each only after a confirmation, and each then
' reloads the grid through CmdView_Click.
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim TitleStr As String
            Dim Mbranch As String = ""
            ' The branch name is the combo text before the first backtick, so "MAIN`01" gives
            ' "MAIN"; an empty combo gives "ALL BRANCH".
            If Trim(CboBranch.Text) <> "" Then Mbranch = Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)) Else Mbranch = "ALL BRANCH"
            TitleStr = "SALES SUMMARY [" & Mbranch & "] Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            ' The two tabs push the "Page {0} of {1}" footer to the right, and the library fills
            ' in the page numbers.
            Msf.PrintGrid("SALESSUMMARY", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, TitleStr, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SaveFs As New SaveFileDialog()
            Dim FTP_PATH As String = ""
            SaveFs.Filter = "(*.xls)|*.xls"
            If SaveFs.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                FTP_PATH = SaveFs.FileName
            End If
            SaveFs.Dispose()
            ' A cancelled dialog leaves the path empty, so the method stops before anything is
            ' written.
            If Trim(FTP_PATH) = "" Then MsgBox("InValid File") : Exit Sub
            ' The file is written before Excel is checked, so the export still exists if Excel
            ' cannot be started; IncludeFixedCells keeps the header row.
            Msf.SaveExcel(FTP_PATH, "SALESSUMMARY", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim XlObj As Object
            'create instance of excel 
            Try
                ' Excel is bound late through COM. A failure to create it is caught and leaves
                ' Nothing, which the next check reports.
                XlObj = CreateObject("Excel.Application")
            Catch ex As Exception
                XlObj = Nothing
            End Try
            'check excel is installed or not
            If IsNothing(XlObj) Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If
            XlObj.Workbooks.Open(FTP_PATH)
            'make visible
            XlObj.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Clearing DataFind and setting EntMode to 1 puts the form back into entry state.
            DataFind = False : EntMode = 1
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.Space Then
            With Msf
                ' A row marked "N" is locked and cannot be toggled.
                If UCase(Trim(.Item(.Row, "Allow") & "")) = "N" Then MsgBox("Not Allowed", vbOKOnly) : Exit Sub
                ' The mark is applied to every row with the same bill. For example, if rows 3 and
                ' 5 both hold bill 101 and row 3 is blank, Space on row 3 marks both rows "Y",
                ' unless row 5 is "N".
                If UCase(Trim(.Item(.Row, "Allow") & "")) = "Y" Then
                    .Item(.Row, "Allow") = ""
                    ' The loop starts at 1 because row 0 is the header.
                    For R As Integer = 1 To .Rows.Count - 1
                        If UCase(Trim(.Item(R, "BillNo") & "")) = UCase(Trim(.Item(.Row, "BillNo") & "")) And UCase(Trim(.Item(R, "Allow") & "")) <> "N" Then .Item(R, "Allow") = ""
                    Next
                Else
                    .Item(.Row, "Allow") = "Y"
                    For R As Integer = 1 To .Rows.Count - 1
                        If UCase(Trim(.Item(R, "BillNo") & "")) = UCase(Trim(.Item(.Row, "BillNo") & "")) And UCase(Trim(.Item(R, "Allow") & "")) <> "N" Then .Item(R, "Allow") = "Y"
                    Next
                End If
                Call calc()
            End With
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With Msf
                For R As Integer = 1 To .Rows.Count - 1
                    ' Moving .Row makes the current-row lookups below use R, and the grid cursor
                    ' ends on the last row.
                    .Row = R
                    If UCase(Trim(.Item(.Row, "Allow") & "")) = "N" Then GoTo NEXTR
                    .Item(.Row, "Allow") = "Y"
                    For I As Integer = 1 To .Rows.Count - 1
                        If UCase(Trim(.Item(I, "BillNo") & "")) = UCase(Trim(.Item(.Row, "BillNo") & "")) And UCase(Trim(.Item(I, "Allow") & "")) <> "N" Then .Item(I, "Allow") = "Y"
                    Next
NEXTR:
                Next
                Call calc()
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With Msf
                For R As Integer = 1 To .Rows.Count - 1
                    .Row = R
                    If UCase(Trim(.Item(.Row, "Allow") & "")) = "N" Then GoTo NEXTR1
                    .Item(.Row, "Allow") = ""
                    For I As Integer = 1 To .Rows.Count - 1
                        If UCase(Trim(.Item(I, "BillNo") & "")) = UCase(Trim(.Item(.Row, "BillNo") & "")) And UCase(Trim(.Item(I, "Allow") & "")) <> "N" Then .Item(I, "Allow") = ""
                    Next
NEXTR1:
                Next
                Call calc()
            End With
        ElseIf e.KeyCode = Keys.F3 Then
            If MsgBox("Are You Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                ' DATADELETE runs only when DATACheck passes, and CmdView_Click then reloads the
                ' grid.
                Dim DeletOK As Boolean = DATACheck()
                If DeletOK Then DATADELETE() : Call CmdView_Click(CmdView, SKClick)
            End If
        ElseIf e.KeyCode = Keys.F11 Then
            If MsgBox("Are You Confirm ReSet", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                ' Company "SRR60" uses its own renumbering routine.
                If UCase(Trim(compcode)) = "SRR60" Then SRR60ReSetNo() Else ReSetNo()
                Call CmdView_Click(CmdView, SKClick)
            End If
        End If
    End Sub
End Class
