' Lists customer birthdays and wedding anniversaries whose day and month fall between the two
' picker dates, ignoring the year, and shows them in the Msf grid grouped by type. The Show click
' rebuilds two working tables, named SKBdate and SKWdate plus Node_Id, through SKCLEAR, SKCREATE
' and SKDATA. It trims the boundary months, unions the two tables and streams the rows into the
' grid. The key handler prints or exports whatever the grid currently holds, so Show must run
' first.
Imports C1.Win.C1FlexGrid

Partial Public Class frmCustomerDob
    Inherits System.Windows.Forms.Form

    Private Sub CmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdShow.Click
        ' SELECT ... INTO creates the named table, so SKCLEAR is called on that same name before
        ' SKCREATE runs the statement.
        Call SKCLEAR("SKBdate" & Node_Id, MainCon)
        Dim str As String
        Dim rsSK As SqlClient.SqlDataReader
        ' Rows pass if their month lies between the two months, or, when the start month is later
        ' than the end month, if the month is at or after the start or at or before the end. For
        ' example, 15 Nov to 10 Feb keeps months 11, 12, 1 and 2. Rows with de = 'Y' are left out,
        ' and a null de counts as blank.
        str = "select cd.Rno,CD.DateOfBirth,PersonName CusName,Person,cd.Cuscode,C.Phone,C.Cell,C.EMAIL,C.Area,C.Sof into SKBdate" & Node_Id _
        & " from customerdetails CD inner join customer C on c.cuscode=cd.cuscode where (month(CD.DateOfBirth) between '" _
        & DtpFrDate.Value.ToString("MM") & "' and '" & DtpToDate.Value.ToString("MM") & "' or ('" & DtpFrDate.Value.ToString("MM") & "' > '" & DtpToDate.Value.ToString("MM") _
        & "' and (month(CD.DateOfBirth) >= '" & DtpFrDate.Value.ToString("MM") & "' or month(CD.DateOfBirth) <= '" & DtpToDate.Value.ToString("MM") & "'))) and isnull(cd.de,'')<>'Y' "
        Call SKCREATE(str, MainCon)
        ' The month filter keeps whole boundary months, so these deletes drop days before the
        ' start day in the start month and after the end day in the end month. With a start of 15
        ' Nov, a 3 Nov birthday is removed.
        str = "Delete from SKBdate" & Node_Id & " where month(DateOfBirth)='" & DtpFrDate.Value.ToString("MM") _
        & "' and day(DateOfBirth)<" & DtpFrDate.Value.ToString("dd") & ""
        rsSK = SKDATA(str, MainCon)
        str = "Delete from SKBdate" & Node_Id & " where month(DateOfBirth)='" & DtpToDate.Value.ToString("MM") _
        & "' and day(DateOfBirth)>" & DtpToDate.Value.ToString("dd") & ""
        rsSK = SKDATA(str, MainCon)


        Call SKCLEAR("SKWdate" & Node_Id, MainCon)
        ' WeddingDate is aliased as DateOfBirth so the boundary deletes and the union below can
        ' use one column name for both tables.
        str = "Select cd.Rno,WeddingDate DateOfBirth,PersonName CusName,Person,cd.Cuscode,C.Phone,C.Cell,C.EMAIL,C.Area,C.Sof into SKWdate" & Node_Id _
        & " from customerdetails CD inner join customer C on c.cuscode=cd.cuscode where (month(WeddingDate) between '" & _
        DtpFrDate.Value.ToString("MM") & "' and '" & DtpToDate.Value.ToString("MM") & "' or ('" & DtpFrDate.Value.ToString("MM") & "' > '" & DtpToDate.Value.ToString("MM") _
        & "' and (month(WeddingDate) >= '" & DtpFrDate.Value.ToString("MM") & "' or month(WeddingDate) <= '" & DtpToDate.Value.ToString("MM") & "'))) and isnull(cd.de,'')<>'Y' "
        Call SKCREATE(str, MainCon)
        str = "Delete from SKWdate" & Node_Id & " where month(DateOfBirth)='" & DtpFrDate.Value.ToString("MM") _
        & "' and day(DateOfBirth)<" & DtpFrDate.Value.ToString("dd") & ""
        rsSK = SKDATA(str, MainCon)
        str = "Delete from SKWdate" & Node_Id & " where month(DateOfBirth)='" & DtpToDate.Value.ToString("MM") _
        & "' and day(DateOfBirth)>" & DtpToDate.Value.ToString("dd") & ""
        rsSK = SKDATA(str, MainCon)


        ' Each row is tagged with its list name in BW. Ordering by BW puts the birth group before
        ' the wedding group, and each group is sorted by full date, so the year still affects the
        ' order.
        str = "select 'Wedding Date' BW,Rno,DateOfBirth,CusName,Person,Cuscode,Phone,Cell,EMAIL,Area,Sof from SKWdate" & Node_Id & " Union "
        str += " select 'Birth Date' BW,Rno,DateOfBirth,CusName,Person,Cuscode,Phone,Cell,EMAIL,Area,Sof from SKBdate" & Node_Id & " order by BW,DateOfBirth"

        rsSK = SKDATA(str, MainCon)

        Dim tmp As String
        ' The start value matches neither label, so the first record always opens a heading row.
        tmp = "XXXXXXXXXXX"
        With Msf
            Dim Style4 As Font
            Style4 = New Font("BebasNeue-Bold", 16, FontStyle.Bold)

            Dim SS1 As CellStyle
            SS1 = Nothing
            SS1 = .Styles.Add("Yellow")
            SS1.BackColor = Color.Yellow

            Dim CS1 As CellStyle
            CS1 = Nothing
            CS1 = .Styles.Add("bigFont")

            CS1.Font = Style4
            CS1.ForeColor = Color.Blue
            CS1.BackColor = Color.Yellow

            ' Rows.Count is set to zero, so the caption row is added as an ordinary row, not a
            ' fixed one.
            .Clear()
            .Rows.Count = 0
            .Cols.Count = 6

            .Rows.Count += 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "Name"
            .Item(.Row, 2) = "Sof"
            .Item(.Row, 3) = "Cell"
            .Item(.Row, 4) = "Area"
            .Item(.Row, 5) = "Date"

            r = 0
            Dim cnt As Integer
            Do While rsSK.Read
                ' When BW changes, its label is written into all six cells with the bigFont style.
                ' Row merging then joins those equal cells into one 30-pixel banner.
                If UCase(Trim(tmp)) <> UCase(Trim(rsSK("BW") & "")) Then
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    For cnt = 0 To .Cols.Count - 1
                        .Item(.Row, cnt) = UCase(Trim(rsSK("BW") & ""))
                        .SetCellStyle(.Row, cnt, CS1)
                    Next cnt
                    .Cols(0).TextAlign = TextAlignEnum.CenterCenter
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                    ' cnt also drives the column loop above, so it is reset here to restart serial
                    ' numbers at 1 in each group.
                    cnt = 0
                    tmp = UCase(Trim(rsSK("BW") & ""))
                End If
                cnt += 1
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = cnt
                .Item(.Row, 1) = Trim(rsSK("CusName") & "")
                .Item(.Row, 2) = Trim(rsSK("Sof") & "")
                .Item(.Row, 3) = Trim(rsSK("Cell") & "")
                .Item(.Row, 4) = Trim(rsSK("Area") & "")
                ' A blank date shows as empty. Any other date is formatted as dd/MMM/yyyy.
                .Item(.Row, 5) = IIf((rsSK("DateOfBirth") & "") = "", "", CDate(rsSK("DateOfBirth")).ToString("dd/MMM/yyyy"))
                r += 1
            Loop
            .AutoSizeCols()
        End With

    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim H1, H2 As String
        ' Ctrl+P shows setup, print and preview dialogs, with the date range in the header.
        ' PrintGrid fills the {0} and {1} page placeholders.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            H1 = "" : H2 = ""
            H1 = "CUSTOMER CELEBRATION" & " " & DtpFrDate.Text & " - " & DtpToDate.Text
            Msf.PrintGrid("CUSTOMER CELEBRATION", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog Or PrintGridFlags.ShowPreviewDialog, H1, vbTab & vbTab & "Page {0} of {1}")
        End If
        ' F4 saves the grid to a chosen .xls file, including fixed cells. If the dialog is
        ' cancelled, the empty path stops here.
        If e.KeyCode = Keys.F4 Then
            Dim sfd As New SaveFileDialog(), i As String = ""
            sfd.Filter = "(*.xls)|*.xls"
            If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                i = sfd.FileName
            End If
            Call sfd.Dispose()
            If Trim(i) = "" Then MsgBox("InValid File") : Exit Sub
            Msf.SaveExcel(i, "CUSTOMERCELEBRATION", FileFlags.IncludeFixedCells)
            Dim lobj As Object = Nothing
            Try
                ' Excel is started by late-bound COM. If it cannot be created, the saved file
                ' stays on disk, and only the step that opens it is skipped.
                lobj = CreateObject("Excel.Application", "")
            Catch ex As Exception
                lobj = Nothing
            End Try

            If lobj Is Nothing Then MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub

            lobj.Workbooks.Open(i)
            lobj.Visible = True
        End If
    End Sub


End Class
