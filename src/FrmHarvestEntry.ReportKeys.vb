' Handles keys and clicks on the harvest outstanding grid MsfReport and on the branch combo.
' Escape hides the grid, Ctrl+P prints it and F4 saves it to an .xls file and opens it in Excel.
' For the company codes listed in the help text check, B opens a branch picker panel and T
' rewrites the Flag of the matching OutStanding rows. Both edits take their keys from the grid's
' current row and first refuse rows already marked as backed up (bckup='Y'). The help label text
' changes as focus and selection move.
Imports System.Data.SqlClient

Partial Public Class FrmHarvestEntry
    Inherits System.Windows.Forms.Form

    Private Sub MsfReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.Click
        ' Only the company codes in this list get the extra B and T hints. The same list gates the
        ' B and T handlers below, so it must stay in step with them.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" _
         Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" _
         Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" _
         Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "CPRKE" Or UCase(Trim(compcode)) = "HOANN" Then
            LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE   [B]  BRANCH EDIT   [T]  PB/JEWEL EDIT"
        Else
            LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE"
        End If
    End Sub

    Private Sub MsfReport_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Escape only hides the grid and leaves its data in place.
        If e.KeyCode = Keys.Escape Then
            MsfReport.Visible = False
        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim LnTitle As String
            LnTitle = ""
            LnTitle = "HARVEST OUTSTANDING REPORT FROM " & Format(DtpView.Value, "dd/MMM/yyyy") & " TO " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
            With MsfReport.PrintParameters.PrintDocument
                With .DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
            End With
            ' The two tabs put "Page {0} of {1}" in the third tab-separated section of the footer.
            ' The flags scale the grid to the page width and show the page setup and preview
            ' dialogs before printing.
            MsfReport.PrintGrid("HARVESTOUTSTANDINGREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, LnTitle, "" & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim CloseXls As New SaveFileDialog
            Dim strFilePath As String = ""
            Dim xlApp As Object
            With CloseXls
                .Filter = "(*.xls)|*.xls"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    strFilePath = CloseXls.FileName
                End If
                ' The dialog is disposed before the path is checked. A cancelled dialog leaves
                ' strFilePath empty and ends here with "InValid File".
                .Dispose()
                If Trim(strFilePath) = "" Then
                    MsgBox("InValid File")
                    Exit Sub
                End If
                ' The file is written before Excel is looked for, so it stays on disk even when
                ' Excel cannot be started.
                MsfReport.SaveExcel(strFilePath, "HARVESTOUTSTANDINGREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                Try
                    ' CreateObject is late bound. Any failure to create the Excel automation
                    ' object is caught and treated as "not installed".
                    xlApp = CreateObject("Excel.Application")
                Catch ex As Exception
                    xlApp = Nothing
                End Try
                If xlApp Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' Opens the saved file in the new Excel instance and makes it visible.
                xlApp.Workbooks.Open(strFilePath)
                xlApp.Visible = True
            End With
        ElseIf e.KeyCode = Keys.B Then
            ' The row keys below are read from grid columns such as RefNo and Node_Id, and branch
            ' edit is refused while the summary option is checked.
            If ChkSummary.Checked = True Then
                MsgBox("Allow Branch Edit in With Out Summary Option")
                Exit Sub
            End If
            Dim DtRsBack As SqlDataReader = Nothing
            Dim SqlBack As String = ""
            ' Matches the current row's Collection record on its full key. A hit means the record
            ' is flagged bckup='Y', and editing is refused. Text values have single quotes
            ' doubled, and RDate is formatted as dd/MMM/yyyy.
            SqlBack = "select * from Collection C where refno=" & Val(MsfReport(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Replace(Format(MsfReport(MsfReport.Row, "RDate"), "dd/MMM/yyyy"), "'", "''") & "' and cashcountercode='" & Replace(Trim(MsfReport(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport(MsfReport.Row, "Node_Id")), "'", "''") & "' and isnull(bckup,'')='Y'"
            DtRsBack = SKDATA(SqlBack, TranCon)
            If DtRsBack.Read = True Then
                DtRsBack.Close()
                MsgBox("Not Allow Edit Because This Data Transfered")
                Exit Sub
            End If
            DtRsBack.Close()
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" _
               Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" _
               Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" _
               Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "CPRKE" Or UCase(Trim(compcode)) = "HOANN" Then
                ' Shows the find panel at a fixed size and position, then loads CboFind with
                ' branches. A branch whose Active is null still counts as active, because isnull
                ' turns null into '', which is not 'N'.
                With PanelFind
                    .Visible = True
                    .Width = 523
                    .Height = 220
                    .Top = 78
                    .Left = 237
                    .Refresh()
                End With
                CboFind = FillComboBox1(CboFind, "Select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
                CboFind.Focus()
            End If
        ElseIf e.KeyCode = Keys.T Then
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" _
         Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" _
         Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" _
         Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "CPRKE" Or UCase(Trim(compcode)) = "HOANN" Then
                If ChkSummary.Checked = True Then
                    MsgBox("Allow Type Edit in With Out Summary Option")
                    Exit Sub
                End If
                ' Val returns 0 for blank or non-numeric text, so a missing user code stops the
                ' edit here.
                If Val(Trim(MainForm.lblusercode.Text)) = 0 Then
                    MsgBox("Invalid User")
                    Exit Sub
                End If
                Dim DtRsBack As SqlDataReader = Nothing
                Dim SqlBack As String = ""
                ' Same transferred check as the branch edit, but against OutStanding rows whose
                ' Flag is HARV.
                SqlBack = "select * from OutStanding C where isnull(Flag,'') in('HARV') and refno=" & Val(MsfReport(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Replace(Format(MsfReport(MsfReport.Row, "RDate"), "dd/MMM/yyyy"), "'", "''") & "' and cashcountercode='" & Replace(Trim(MsfReport(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport(MsfReport.Row, "Node_Id")), "'", "''") & "' and isnull(bckup,'')='Y'"
                DtRsBack = SKDATA(SqlBack, TranCon)
                If DtRsBack.Read = True Then
                    DtRsBack.Close()
                    MsgBox("Not Allow Edit Because This Data Transfered")
                    Exit Sub
                End If
                DtRsBack.Close()
                If MsgBox("Confirm UpDate", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
                    Dim logic As Boolean = False
                    Dim msgstr As String
                    Dim logic1 As String
                    ' AbortRetryIgnore (2) plus OkCancel (1) gives 3, which is YesNoCancel. The
                    ' dialog therefore shows Yes, No and Cancel, and its result is compared with
                    ' vbYes and vbNo below.
                    logic1 = MsgBox("PB [YES]   JEWEL [NO]   EXIT [CANCEL]", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "J.Doe")
                    ' Yes stores Flag 'PB' and No stores an empty Flag. Cancel leaves the rows
                    ' unchanged.
                    If logic1 = vbYes Then
                        logic1 = "PB"
                    ElseIf logic1 = vbNo Then
                        logic1 = ""
                    Else
                        Exit Sub
                    End If
                    ' Records the row's previous PB column value as the reason text for the
                    ' change.
                    msgstr = "Type Change : " & Trim(MsfReport(MsfReport.Row, "PB") & "")
                    ' Changes every HARV row with the current row's keys. The old flag is lost
                    ' after this, so the same rows cannot be matched again. Transfered is cleared
                    ' and Edi, EdiStaff and EdiTime are stamped. EdiTime is not zero-padded, so 9
                    ' h 5 m 3 s is stored as 9:5:3.
                    If SKCREATE("Update OutStanding set Flag='" & Trim(logic1) & "',Transfered='',DelReason='" & Replace(Trim(msgstr), "'", "''") & "',Edi='Y',EdiStaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Flag,'') in('HARV') and refno=" & Val(MsfReport(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Replace(Format(MsfReport(MsfReport.Row, "RDate"), "dd/MMM/yyyy"), "'", "''") & "' and cashcountercode='" & Replace(Trim(MsfReport(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport(MsfReport.Row, "Node_Id")), "'", "''") & "' ", TranCon) Then logic = True
                    If logic = True Then
                        MsgBox("UpDate Success")
                        ' Re-runs the summary command so the grid is reloaded without the rows
                        ' that just changed flag.
                        cmdSummary_Click(cmdSummary, SKClick)
                    Else
                        MsgBox("Fail")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub MsfReport_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.RowColChange
        ' Any cell move resets the help to the short list, even for the company codes that allow B
        ' and T.
        LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE"
    End Sub

    Private Sub CboBranchV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Enter
        ' Gives the combo its entry background through BackColorSk before showing the combo's own
        ' key hints.
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

End Class
