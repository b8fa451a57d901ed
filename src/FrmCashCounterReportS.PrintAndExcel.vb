' Handles keyboard shortcuts on the cash counter grid: Ctrl+P prints it and F4 exports it to an
' Excel file. Ctrl+P works only when the audit box is ticked. The user then picks either a laser
' print through the grid's own print dialogs or a plain-text printout, which is written to
' CashReport.txt and sent to the printer by a batch file. Both print paths first refuse to print
' if a separate offline server still has untransferred sales or collection rows, or if branch
' receipts are still pending up to the To date. The field StrStr1 is appended to the offline
' queries as extra filter text.
Imports System.Data.SqlClient
Partial Public Class FrmCashCounterReportS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Concatenated directly after each offline check's WHERE clause, so it must be empty or text
    ''' that continues that clause.
    ''' </summary>
    Dim StrStr1 As String

    Private Sub C1FlexGrid2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1FlexGrid2.KeyDown
        Dim Cnt As Integer
        Dim Cont As String = ""
        Dim Temp() As String
        Dim Amt, TotAmt As Double
        ' Indices 0 to 5 are available; Temp holds the pending-receipts query text and, later, the
        ' three padded columns of each printed line.
        ReDim Temp(5)
        Dim RSTTMP As ADODB.Recordset
        Dim SQLCNP As SqlClient.SqlDataReader
        ' Modifiers must equal exactly Control, so Ctrl+Shift+P does not trigger printing.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            If ChkAudit.Checked = False Then
                MsgBox("Kindly Check Audit")
                Exit Sub
            End If
            ' DefaultButton2 makes No the default, so pressing Enter chooses the plain-text
            ' printout.
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then
                Dim RsTemp As New ADODB.Recordset
                Dim ConTmp As ADODB.Connection
                ' Runs only when OFFLINESERVER names another server; it is skipped when the value
                ' is "Y", blank, or the same as server.
                If Not ((UCase(Trim(OFFLINESERVER)) = "Y") Or (Trim(OFFLINESERVER) = "") Or (Trim(OFFLINESERVER) = Trim(server))) Then
                    ConTmp = SKADODBConnection(Trim(TRANDB), Trim(OFFLINESERVER))
                    If RsTemp.State Then RsTemp.Close()
                    ' BOF being False means at least one row not flagged de='Y' exists; a row in
                    ' any of the four tables stops the print.
                    RsTemp = SKDATAADODB("select * from Sales with (nolock) where isnull(de,'')<>'Y' " & StrStr1, ConTmp)
                    If RsTemp.BOF = False Then
                        If RsTemp.State Then RsTemp.Close()
                        MsgBox("Offline DataTransfer Pending")
                        Exit Sub
                    End If
                    If RsTemp.State Then RsTemp.Close()
                    RsTemp = SKDATAADODB("select * from SalesTmp with (nolock)  where isnull(de,'')<>'Y' " & StrStr1, ConTmp)
                    If RsTemp.BOF = False Then
                        If RsTemp.State Then RsTemp.Close()
                        MsgBox("Offline DataTransfer Pending")
                        Exit Sub
                    End If
                    If RsTemp.State Then RsTemp.Close()
                    RsTemp = SKDATAADODB("select * from Collection with (nolock)  where isnull(de,'')<>'Y' " & StrStr1, ConTmp)
                    If RsTemp.BOF = False Then
                        If RsTemp.State Then RsTemp.Close()
                        MsgBox("Offline DataTransfer Pending")
                        Exit Sub
                    End If
                    If RsTemp.State Then RsTemp.Close()
                    RsTemp = SKDATAADODB("select * from collectionTmp with (nolock)  where isnull(de,'')<>'Y' " & StrStr1, ConTmp)
                    If RsTemp.BOF = False Then
                        If RsTemp.State Then RsTemp.Close()
                        MsgBox("Offline DataTransfer Pending")
                        Exit Sub
                    End If
                    If RsTemp.State Then RsTemp.Close()
                End If
                ' Looks for received entries (RecIss='R') for the default branch, dated up to the
                ' To date, that are not yet marked Recd.
                Temp(0) = "Select * from BranchInventoryTrans I where isnull(i.de,'')<>'Y' and I.Trandate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and isnull(Recd,'')<>'Y' and branch=" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & " "
                SQLCNP = SKDATA(Temp(0), TranCon)
                ' Read returns True as soon as one row exists; the reader is closed on both
                ' branches before moving on.
                If SQLCNP.Read Then
                    SQLCNP.Close()
                    MsgBox("Branch Receipts is Pending")
                    Exit Sub
                End If
                SQLCNP.Close()
                If UCase(Trim(OFFLINESERVER)) = "Y" Then
                    Cont = "CASH COUNTER REPORT - OFFLINE [" & Trim(DefaultBranchName) & "]"
                Else
                    Cont = "CASH COUNTER REPORT [" & Trim(DefaultBranchName) & "]"
                End If
                ' Produces a title such as "CASH COUNTER REPORT [branch] from - to", with both
                ' dates in dd/MMM/yyyy form.
                Cont = Cont & " " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                ' The flags show the preview, page setup and print dialogs. The footer places page
                ' number and page count into {0} and {1}, after two tabs.
                C1FlexGrid2.PrintGrid("CASHCOUNTERREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Cont, vbTab & vbTab & "Page {0} of {1}")
            Else
                ' Opening file number 1 for Output truncates any earlier CashReport.txt.
                FileOpen(1, SKCurDir & "\CashReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                If UCase(Trim(OFFLINESERVER)) = "Y" Then
                    Cont = "CASH COUNTER REPORT - OFFLINE"
                Else
                    Cont = "CASH COUNTER REPORT"
                End If
                ' Heading text is wrapped in ESC control sequences, which pass unchanged to the
                ' printer.
                PrintLine(1, "" & Chr(27) & "! " & Trim(Cont) & Chr(27) & "!" & Chr(1) & "")
                ' Only the From date is printed, followed by the current time of day.
                Cont = "Date: " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " " & System.DateTime.Now.ToLongTimeString
                PrintLine(1, "" & Chr(27) & "!" & Chr(14) & "" & Cont & "")
                PrintLine(1, "" & "" & "")
                Amt = 0 : TotAmt = 0
                With C1FlexGrid2
                    ' Starts at row 1 to skip the header row. Column 2 acts as a marker: "."
                    ' starts a section and "*" draws a separator. Other rows print their three
                    ' cells.
                    For Cnt = 1 To .Rows.Count - 1
                        If .Item(Cnt, 2) = "." Then
                            ' Each line is 20 + 12 + 12 = 44 characters. LSet pads or cuts on the
                            ' right and RSet pads on the left, so the Credit and Debit columns
                            ' come out right-aligned.
                            Temp(0) = LSet("Details", 20)
                            Temp(1) = RSet("Credit", 12)
                            Temp(2) = RSet("Debit", 12)
                            ' For a "." row, column 0 holds the section title, which is printed
                            ' above the column headings.
                            PrintLine(1, "" & Trim(.Item(Cnt, 0)) & "")
                            Cont = "----------------------------------------------"
                            PrintLine(1, "" & Cont & "")
                            PrintLine(1, "" & Chr(27) & "!" & Chr(14) & "" & Temp(0) & Temp(1) & Temp(2) & "")
                            Cont = "----------------------------------------------"
                            PrintLine(1, "" & Cont & "")
                        ElseIf .Item(Cnt, 2) = "*" Then
                            Cont = "----------------------------------------------"
                            PrintLine(1, "" & Cont & "")
                        ElseIf Mid(UCase(Trim(.Item(Cnt, 0))), 1, 5) = "TOTAL" Then
                            Cont = "----------------------------------------------"
                            PrintLine(1, "" & Cont & "")
                            Temp(0) = LSet(Trim(.Item(Cnt, 0)), 20)
                            Temp(1) = RSet(Trim(.Item(Cnt, 1)), 12)
                            Temp(2) = RSet(Trim(.Item(Cnt, 2)), 12)
                            ' Val of "12.50" gives 12.5, and non-numeric text gives 0. Total rows
                            ' are added into the running sums as well.
                            TotAmt = TotAmt + Val(.Item(Cnt, 2))
                            Amt = Amt + Val(.Item(Cnt, 1))
                            PrintLine(1, "" & Chr(27) & "!" & Chr(14) & "" & Temp(0) & Temp(1) & Temp(2) & "")
                        Else
                            Temp(0) = LSet(Trim(.Item(Cnt, 0)), 20)
                            Temp(1) = RSet(Trim(.Item(Cnt, 1)), 12)
                            Temp(2) = RSet(Trim(.Item(Cnt, 2)), 12)
                            TotAmt = TotAmt + Val(.Item(Cnt, 2))
                            Amt = Amt + Val(.Item(Cnt, 1))
                            PrintLine(1, "" & Chr(27) & "!" & Chr(14) & "" & Temp(0) & Temp(1) & Temp(2) & "")
                        End If
                    Next
                End With
                ' After the closing separator come blank and "." lines, then a final ESC sequence,
                ' before the file is closed.
                Cont = "----------------------------------------------"
                PrintLine(1, "" & Cont & "")
                PrintLine(1, "" & " " & "")
                PrintLine(1, "" & " " & "")
                PrintLine(1, "" & "." & "")
                PrintLine(1, "" & " " & "")
                PrintLine(1, "" & "." & "")
                PrintLine(1, "" & Chr(27) & Chr(105) & "")
                FileClose(1)
                ' The batch file is written only if it is missing, so an existing one is reused
                ' unchanged. It types the report to the PRN device.
                If Dir(SKCurDir & "\CashReport.Bat", FileAttribute.Normal) = "" Then
                    FileOpen(1, SKCurDir & "\CashReport.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "type """ & SKCurDir & "\CashReport.txt"">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If

                Dim ConTmp As ADODB.Connection
                RSTTMP = New ADODB.Recordset
                ' The offline and receipt checks run again after the text file is written. A
                ' failure jumps to Ext instead of sending anything to the printer.
                If Not ((UCase(Trim(OFFLINESERVER)) = "Y") Or (Trim(OFFLINESERVER) = "") Or (Trim(OFFLINESERVER) = Trim(server))) Then
                    ConTmp = SKADODBConnection(Trim(TRANDB), Trim(OFFLINESERVER))
                    If RSTTMP.State Then RSTTMP.Close()
                    RSTTMP = SKDATAADODB("select * from Sales with (nolock) where isnull(de,'')<>'Y' " & StrStr1, ConTmp)
                    If RSTTMP.BOF = False Then
                        If RSTTMP.State Then RSTTMP.Close()
                        MsgBox("Offline DataTransfer Pending")
                        GoTo Ext
                    End If
                    If RSTTMP.State Then RSTTMP.Close()
                    RSTTMP = SKDATAADODB("select * from SalesTmp with (nolock)  where isnull(de,'')<>'Y' " & StrStr1, ConTmp)
                    If RSTTMP.BOF = False Then
                        If RSTTMP.State Then RSTTMP.Close()
                        MsgBox("Offline DataTransfer Pending")
                        GoTo Ext
                    End If
                    If RSTTMP.State Then RSTTMP.Close()
                    RSTTMP = SKDATAADODB("select * from Collection with (nolock)  where isnull(de,'')<>'Y' " & StrStr1, ConTmp)
                    If RSTTMP.BOF = False Then
                        If RSTTMP.State Then RSTTMP.Close()
                        MsgBox("Offline DataTransfer Pending")
                        GoTo Ext
                    End If
                    If RSTTMP.State Then RSTTMP.Close()
                    RSTTMP = SKDATAADODB("select * from collectionTmp with (nolock)  where isnull(de,'')<>'Y' " & StrStr1, ConTmp)
                    If RSTTMP.BOF = False Then
                        If RSTTMP.State Then RSTTMP.Close()
                        MsgBox("Offline DataTransfer Pending")
                        GoTo Ext
                    End If
                    If RSTTMP.State Then RSTTMP.Close()
                End If
                Temp(0) = "Select * from BranchInventoryTrans I where isnull(i.de,'')<>'Y' and I.Trandate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and isnull(Recd,'')<>'Y' and branch=" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & " "
                SQLCNP = SKDATA(Temp(0), TranCon)
                If SQLCNP.Read Then
                    SQLCNP.Close()
                    MsgBox("Branch Receipts is Pending")
                Else
                    SQLCNP.Close()
                    ' Shell returns without waiting for the batch to finish. The MsgBox holds the
                    ' code until the user dismisses it, and only then is the file emptied at Ext.
                    Shell("""" & SKCurDir & "\CashReport.Bat""", vbMinimizedFocus)
                    MsgBox("Print Over")
                End If
Ext:
                FileOpen(1, SKCurDir & "\CashReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                FileClose(1)
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 saves the grid as an .xls file and then opens it in Excel.
            Dim SVFD As New SaveFileDialog, SVFS As String = ""
            SVFD.Filter = "(*.xls)|*.xls"
            If SVFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                SVFS = SVFD.FileName
            End If
            SVFD.Dispose()
            ' Cancelling the dialog leaves SVFS empty, which is reported as an invalid file.
            If Trim(SVFS) = "" Then
                MsgBox("InValid File") : Exit Sub
            End If
            ' IncludeFixedCells also writes the grid's fixed header rows and columns into the
            ' sheet.
            C1FlexGrid2.SaveExcel(SVFS, "CASHCOUNTERREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim apxl As Object
            ' CreateObject throws when Excel's automation class is not registered; catching the
            ' error turns that case into Nothing.
            Try
                apxl = CreateObject("Excel.Application")
            Catch ex As Exception
                apxl = Nothing
            End Try
            If apxl Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' These are late-bound calls on Object. The workbook is opened and Excel is made
            ' visible, and the instance is left running for the user.
            apxl.Workbooks.Open(SVFS)
            apxl.Visible = True
        End If
    End Sub
End Class
