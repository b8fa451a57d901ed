' When a bill row in C1FlexGrid3 is selected, the row's reference number, receipt/issue number,
' bill type, year control and date are written to SupSalPrint.txt under SKCurDir, and a view
' routine chosen by the row's type is called. C1FlexGrid1 is cleared first and then shown, or
' hidden with a message, depending on whether it holds rows afterwards. Entering a cell runs the
' same handler, and Escape closes both grids. cashview sets the shared Run flag to 1 only while
' CmdView_Click runs.
Partial Public Class FrmCashCounterReportS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays 0 except during the CmdView_Click call made from cashview.
    ''' </summary>
    Dim Run As Integer

    Private Sub C1FlexGrid3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1FlexGrid3.Click
        With C1FlexGrid3
            ' The detail grid is emptied before any early exit, so choosing a header row or an
            ' undated row leaves it blank. Setting Cols to 0 and then 6 removes the old columns
            ' and gives six fresh ones.
            C1FlexGrid1.Clear()
            C1FlexGrid1.Rows.Count = 0
            C1FlexGrid1.Cols.Count = 0
            C1FlexGrid1.Cols.Count = 6
            C1FlexGrid1.Left = 0
            ' Row 0 is the header. A value below 0 means no row is selected.
            If .Row <= 0 Then Exit Sub
            Dim Tmdate As String
            ' Column 2 must parse as a date. Otherwise nothing is written and no view is called.
            If IsDate(Trim(.Item(.Row, 2))) = True Then
                Tmdate = Trim(.Item(.Row, 2))
            Else
                Exit Sub
            End If
            ' Column 14 is compared trimmed and upper-cased. For SR, column 15 equal to "EX" picks
            ' ViewShowSR1, and any other value picks ViewShowSR. Any unlisted type calls no view,
            ' so the grid keeps zero rows.
            If UCase(Trim(.Item(.Row, 14))) = "SR" Then
                If UCase(Trim(.Item(.Row, 15))) = "EX" Then
                    ' Output mode truncates the file, so it holds only the latest selection. Val
                    ' turns " 0045 " into 45 and non-numeric text into 0. The padding ends every
                    ' label at 12 characters, e.g. "RefNo" plus 7 spaces or "YearControl" plus 1.
                    FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "RefNo" + Space(7) + ":" & Val(Trim(.Item(.Row, 9))))
                    PrintLine(1, "RecIssNo" + Space(4) + ":" & Val(Trim(.Item(.Row, 1))))
                    PrintLine(1, "BillType" + Space(4) + ":SR")
                    PrintLine(1, "YearControl" + Space(1) + ":" & Trim(.Item(.Row, 10)))
                    PrintLine(1, "BillDate" + Space(4) + ":" & Trim(Tmdate))
                    FileClose(1)
                    ViewShowSR1()
                Else
                    FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "RefNo" + Space(7) + ":" & Val(Trim(.Item(.Row, 9))))
                    PrintLine(1, "RecIssNo" + Space(4) + ":" & Val(Trim(.Item(.Row, 1))))
                    PrintLine(1, "BillType" + Space(4) + ":SR")
                    PrintLine(1, "YearControl" + Space(1) + ":" & Trim(.Item(.Row, 10)))
                    PrintLine(1, "BillDate" + Space(4) + ":" & Trim(Tmdate))
                    FileClose(1)
                    ViewShowSR()
                End If
            ElseIf UCase(Trim(.Item(.Row, 14))) = "CREDIT SALES" Then
                ' Credit, card and cash sales all call ViewShowS and differ only in the BillType
                ' line: CR, CARD or CASH.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" + Space(7) + ":" & Val(Trim(.Item(.Row, 9))))
                PrintLine(1, "RecIssNo" + Space(4) + ":" & Val(Trim(.Item(.Row, 1))))
                PrintLine(1, "BillType" + Space(4) + ":CR")
                PrintLine(1, "YearControl" + Space(1) + ":" & Trim(.Item(.Row, 10)))
                PrintLine(1, "BillDate" + Space(4) + ":" & Trim(Tmdate))
                FileClose(1)
                ViewShowS()
            ElseIf UCase(Trim(.Item(.Row, 14))) = "CARD SALES" Then
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" + Space(7) + ":" & Val(Trim(.Item(.Row, 9))))
                PrintLine(1, "RecIssNo" + Space(4) + ":" & Val(Trim(.Item(.Row, 1))))
                PrintLine(1, "BillType" + Space(4) + ":CARD")
                PrintLine(1, "YearControl" + Space(1) + ":" & Trim(.Item(.Row, 10)))
                PrintLine(1, "BillDate" + Space(4) + ":" & Trim(Tmdate))
                FileClose(1)
                ViewShowS()

            ElseIf UCase(Trim(.Item(.Row, 14))) = "CASH SALES" Then
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" + Space(7) + ":" & Val(Trim(.Item(.Row, 9))))
                PrintLine(1, "RecIssNo" + Space(4) + ":" & Val(Trim(.Item(.Row, 1))))
                PrintLine(1, "BillType" + Space(4) + ":CASH")
                PrintLine(1, "YearControl" + Space(1) + ":" & Trim(.Item(.Row, 10)))
                PrintLine(1, "BillDate" + Space(4) + ":" & Trim(Tmdate))
                FileClose(1)
                ViewShowS()
            End If
            ' Rows were set to 0 at the start, so a count below 1 means nothing was added after
            ' the reset.
            If C1FlexGrid1.Rows.Count < 1 Then
                MsgBox("No Record Found")
                C1FlexGrid1.Visible = False
            Else
                C1FlexGrid1.Row = 0
                ' Once there are more than two rows, the top three are frozen as fixed rows.
                If C1FlexGrid1.Rows.Count > 2 Then
                    C1FlexGrid1.Rows.Fixed = 3
                End If
                C1FlexGrid1.Visible = True
            End If
            C1FlexGrid3.Focus()
        End With
    End Sub

    Private Sub C1FlexGrid3_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1FlexGrid3.DoubleClick

    End Sub

    Private Sub C1FlexGrid3_EnterCell(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1FlexGrid3.EnterCell
        ' Moving between cells with the keyboard refreshes the detail grid, just as a click does.
        C1FlexGrid3_Click(C1FlexGrid3, SKClick)
    End Sub

    Private Sub C1FlexGrid3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1FlexGrid3.KeyDown
        ' Escape hides both grids and moves focus to C1FlexGrid2.
        If e.KeyCode = Keys.Escape Then
            C1FlexGrid3.Visible = False
            C1FlexGrid1.Visible = False
            C1FlexGrid2.Focus()
        End If
    End Sub
    Sub cashview()
        Run = 1
        Call CmdView_Click(CmdView, SKClick)
        Run = 0
    End Sub
End Class
