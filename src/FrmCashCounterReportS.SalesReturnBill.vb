' Builds an on-screen view of one sales return bill in C1FlexGrid1. ViewShowSR first reads a
' reference number, return bill number, printer name, year-control value and return date from the
' first five lines of SupSalPrint.txt. It then queries the matching SalesReturn rows through
' TranCon and appends a date row, a bill number row, a column header, one row per item and a
' totals row. Finally it looks up the bill's customer through MainCon and appends the code, name
' and address lines below. Rows are only appended, so anything already in the grid stays above the
' new bill.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmCashCounterReportS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the grid for the bill named in SupSalPrint.txt, so that file must exist and hold the
    ''' five lines in the order read below.
    ''' </summary>
    Private Sub ViewShowSR()
        Dim srbillno As Double
        Dim strshow As String = "", x As Integer
        '                             ITEMNAME  qty    mrp     rate    amount
        Dim vcol(5) As String, dataread As SqlDataReader = Nothing, ff As Double = 0, printer As String = ""


        Dim strselect As String = "", rdate As Date = Nothing
        ' Running totals for the item loop: TVQty sums whole pieces, tcount counts item rows, Tamt
        ' sums positive totals, TVAT sums the size of negative totals, and tmrpamt sums pieces
        ' times MRP.
        Dim TVQty, Tamt, tmrpamt, TVAT, Amt As Double
        Dim tcount As Double
        tmrpamt = 0
        TVQty = 0
        tcount = 0
        Tamt = 0
        Amt = 0
        tmrpamt = 0
        TVQty = 0
        tcount = 0
        Tamt = 0
        TVAT = 0
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))

        x = 0
        strselect = ""
        While (Not EOF(1))
            x = x + 1
            ' Each line is expected as "label:value", and only the text after the first colon is
            ' kept; lines after the fifth are read but ignored.
            ap = LineInput(1)
            If x = 1 Then
                ' With no colon, InStr returns 0, so Mid starts at 1 and the whole line is used.
                ' The text is converted to Double here, so a non-numeric value throws.
                ff = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf x = 2 Then
                srbillno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf x = 3 Then
                printer = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf x = 4 Then
                strselect = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf x = 5 Then
                Dim s As Date
                s = Mid(ap, InStr(1, ap, ":") + 1)

                ' Formatting to dd/MMM/yyyy and parsing back drops any time part, leaving a
                ' date-only value for the queries to compare against.
                rdate = CDate(s.ToString("dd/MMM/yyyy"))
            End If
        End While
        FileClose(1)

        With C1FlexGrid1
            Dim cs As CellStyle = Nothing, cs2 As CellStyle = Nothing, cs1 As CellStyle = Nothing

            .Width = 575
            ' Column 0 is hidden. Columns 1 to 5 hold product name, pieces, MRP, rate and amount,
            ' matching the header row below.
            .Cols(0).Width = 0
            .Cols(1).Width = 250
            .Cols(2).Width = 50
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 100

            ' The date row is shaded yellow across all five visible columns, like the header and
            ' totals rows.
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Format(rdate, "dd/MMM/yyyy")
            cs2 = Nothing

            cs2 = .Styles.Add("Yellow")
            cs2.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, cs2)
            .SetCellStyle(.Rows.Count - 1, 2, cs2)
            .SetCellStyle(.Rows.Count - 1, 3, cs2)
            .SetCellStyle(.Rows.Count - 1, 4, cs2)
            .SetCellStyle(.Rows.Count - 1, 5, cs2)

            strshow = "SR BILL No : " & Trim(srbillno)
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = strshow
            cs = Nothing

            cs = .Styles.Add("blue")
            cs.BackColor = Color.Blue
            cs.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, cs)

            vcol(0) = "Product Name"
            vcol(1) = "Pcs"
            vcol(2) = "MRP"
            vcol(3) = "Rate"
            vcol(4) = "Amount"

            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = vcol(0)
            .Item(.Rows.Count - 1, 2) = vcol(1)
            .Item(.Rows.Count - 1, 3) = vcol(2)
            .Item(.Rows.Count - 1, 4) = vcol(3)
            .Item(.Rows.Count - 1, 5) = vcol(4)
            cs2 = Nothing
            cs2 = .Styles.Add("Yellow")
            cs2.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, cs2)
            .SetCellStyle(.Rows.Count - 1, 2, cs2)
            .SetCellStyle(.Rows.Count - 1, 3, cs2)
            .SetCellStyle(.Rows.Count - 1, 4, cs2)
            .SetCellStyle(.Rows.Count - 1, 5, cs2)

            ' PName takes the first SubProduct name for each row's subcode from the MAINDB
            ' database. Rows flagged de='Y' are left out, and only the bill matching refno,
            ' RecIssNo, year control and date is read.
            strshow = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,* from SalesReturn S where refno=" & Val(ff) & " and RecIssNo=" & Val(srbillno) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' "

            Dim cmdSel As New SqlCommand(strshow, TranCon)
            cmdSel.Parameters.AddWithValue("@yearcontrol", Trim(strselect))

            ' A connection that is not Closed has a nonzero State, which counts as True. It is
            ' closed first so that Open does not fail on an already-open connection.
            If cmdSel.Connection.State Then cmdSel.Connection.Close()
            cmdSel.Connection.Open()


            dataread = cmdSel.ExecuteReader
            x = 9


            While dataread.Read
                tcount = tcount + 1
                x = x + 1

                ' Concatenating a null column with "" gives "", so nulls show as blank cells
                ' instead of raising errors.
                strshow = IIf(dataread("PName") & "" = "", "", dataread("PName"))
                vcol(0) = strshow

                strshow = IIf(dataread("Pieces") & "" = "", "", dataread("Pieces"))
                Amt = 0
                ' Zero pieces show blank and add nothing to TVQty. Otherwise the count is rounded
                ' to a whole number before it is shown and summed, e.g. 2.6 shows as 3.
                If Val(strshow) = 0 Then
                    strshow = ""
                Else
                    strshow = Format(Val(strshow), "0")
                    Amt = Val(strshow)
                    TVQty = Val(TVQty) + Val(strshow)
                End If
                vcol(1) = strshow

                strshow = IIf(dataread("FREE") & "" = "", "", dataread("FREE"))
                ' A FREE flag of "Y", in any case and with surrounding spaces ignored, replaces
                ' the MRP with the word FREE and keeps the line out of tmrpamt.
                If UCase(Trim(strshow)) = "Y" Then
                    strshow = "FREE"
                Else
                    strshow = IIf(dataread("MRP") & "" = "", "", dataread("MRP"))
                    If Val(strshow) = 0 Then
                        strshow = ""
                    Else
                        strshow = Format(Val(strshow), "0.00")
                        ' MRP value counts only when pieces are positive, e.g. 3 pieces at MRP
                        ' 45.50 add 136.50 to tmrpamt.
                        If Val(Amt) > 0 Then
                            tmrpamt = Val(tmrpamt) + Val(Amt) * Val(strshow)
                        End If
                    End If
                End If
                vcol(2) = strshow
                strshow = IIf(dataread("Rate") & "" = "", "", dataread("Rate"))
                If Val(strshow) = 0 Then
                    strshow = ""
                Else
                    strshow = Format(Val(strshow), "0.00")
                End If
                vcol(3) = strshow

                strshow = IIf(dataread("Total") & "" = "", "", dataread("Total"))
                If Val(strshow) = 0 Then
                    strshow = ""
                Else
                    strshow = Format(Val(strshow), "0.00")
                    ' Positive totals go to Tamt and negative totals go to TVAT as positive
                    ' amounts. For example, lines of 150.00 and -20.00 give Tamt 150 and TVAT 20.
                    If Val(strshow) > 0 Then
                        Tamt = Val(Tamt) + Val(strshow)
                    Else
                        TVAT = Val(TVAT) + Val(Val(strshow) * -1)
                    End If
                End If
                vcol(4) = strshow

                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = vcol(0)
                .Item(.Rows.Count - 1, 2) = vcol(1)
                .Item(.Rows.Count - 1, 3) = vcol(2)
                .Item(.Rows.Count - 1, 4) = vcol(3)
                .Item(.Rows.Count - 1, 5) = vcol(4)
            End While
            x = x + 1
            vcol(0) = "Tot.Items: "
            vcol(1) = tcount
            vcol(2) = "       Tot.Pcs. "
            vcol(3) = Val(TVQty)
            vcol(4) = " Total:"
            ' The net total shown is Tamt minus TVAT, which is 130.00 for the example above.
            vcol(5) = Format(Tamt - TVAT, "0.00")
            .Rows.Count = .Rows.Count + 1
            ' Only the item count, total pieces and net total are placed: the count goes in column
            ' 1 after its label, pieces in column 2 and the total in column 5.
            .Item(.Rows.Count - 1, 1) = vcol(0) & vcol(1)
            .Item(.Rows.Count - 1, 2) = vcol(3)
            .Item(.Rows.Count - 1, 5) = vcol(5)
            cs2 = Nothing

            cs2 = .Styles.Add("Yellow")
            cs2.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, cs2)
            .SetCellStyle(.Rows.Count - 1, 2, cs2)
            .SetCellStyle(.Rows.Count - 1, 3, cs2)
            .SetCellStyle(.Rows.Count - 1, 4, cs2)
            .SetCellStyle(.Rows.Count - 1, 5, cs2)

            dataread.Close()

            ' Leaves an empty row between the totals and the customer block.
            .Rows.Count = .Rows.Count + 1

            ' The customer is the one whose CusCode matches TcusCode on the first SalesReturn row
            ' of the same bill, read from TRANDB while the query runs on MainCon.
            dataread = SKDATA("Select * from customer where CusCode=(Select top 1 TcusCode from " & TRANDB & ".Dbo.SalesReturn S where refno=" & Val(ff) & " and RecIssNo=" & Val(srbillno) & " and yearcontrol='" & Replace(Trim(strselect), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "') ", MainCon)
            ' If no customer matches, the reader returns no row and no customer lines are added.
            If dataread.Read Then
                strshow = dataread("cuscode") & ""
                If Trim(strshow) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = " " & strshow
                End If
                strshow = dataread("cusname") & ""
                If Trim(strshow) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = strshow

                    cs1 = Nothing

                    cs1 = .Styles.Add("Green")
                    cs1.BackColor = Color.Green
                    cs1.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, cs1)
                End If

                strshow = dataread("doorno") & " " & dataread("add1") & ""
                ' The joining space alone trims to "", so the row is skipped when both door number
                ' and first address line are empty. City with pincode and phone with cell follow
                ' the same rule.
                If Trim(strshow) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = strshow
                End If

                strshow = dataread("add2") & ""
                If Trim(strshow) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = strshow
                End If

                strshow = dataread("add3") & ""
                If Trim(strshow) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = strshow
                End If
                strshow = dataread("area") & ""
                If Trim(strshow) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = strshow
                End If
                ' City and pincode are joined with a space between them, as are phone and cell
                ' below.
                strshow = dataread("city") & " " & dataread("pincode") & ""
                If Trim(strshow) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = strshow
                End If

                strshow = dataread("phone") & " " & dataread("cell") & ""
                If Trim(strshow) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = strshow
                End If

            End If
            ' Closes the customer reader, whether or not a row was read.
            dataread.Close()
        End With
    End Sub

    ''' <summary>
    ''' Handles clicks on the second grid without doing anything, so a click there changes nothing.
    ''' </summary>
    Private Sub C1FlexGrid2_Click(sender As System.Object, e As System.EventArgs) Handles C1FlexGrid2.Click
    End Sub

End Class
