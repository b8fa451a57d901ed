' Builds an on-screen summary of one sales-return bill inside C1FlexGrid1. ViewShowSR1 reads the
' bill's identifiers from SupSalPrint.txt, then lists the negative-piece rows from both Sales and
' SalesTmp, and finally adds the customer's address block. It adds rows after whatever the grid
' already holds, so any clearing has to happen before it is called. The key handlers move focus
' between the user combo, the date picker and the three grids. Pressing Escape on C1FlexGrid1
' hides it and sends focus on to C1FlexGrid3 or C1FlexGrid2.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmCashCounterReportS
    Inherits System.Windows.Forms.Form

    Private Sub CboUser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboUser.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves on to the from-date picker. F1 instead reloads the combo in place.
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Lists operators whose Active flag is anything but 'N'. A null flag counts as active
            ' through isnull. The returned combo is assigned back to CboUser.
            CboUser = FillComboBox1(CboUser, "select OperName Name,Oper_Code Code from Operator where isnull(Active,'')<>'N' ", MainCon, "", 1)
            CboUser.Focus()
        End If
    End Sub

    Private Sub C1FlexGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.Click

    End Sub

    Private Sub C1FlexGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1FlexGrid1.KeyDown
        If e.KeyCode = Keys.Escape Then
            C1FlexGrid1.Visible = False
            ' A count below 1 means C1FlexGrid3 holds no rows at all, so there is nothing to show
            ' and focus falls back to C1FlexGrid2.
            If C1FlexGrid3.Rows.Count < 1 Then
                C1FlexGrid2.Focus()
            Else
                C1FlexGrid3.Visible = True
                C1FlexGrid3.Focus()
            End If
        End If
    End Sub
    Private Sub ViewShowSR1()
        Dim FileNos() As Integer
        Dim I As Integer
        Dim RdSR As SqlClient.SqlDataReader = Nothing
        Dim ISRBillNo As Double = 0
        Dim StrQry As String = ""
        Dim SrStr1(5) As String
        Dim AT As Double = 0
        Dim CusName As String = ""
        Dim fsum2 As Double = 0
        Dim FsumPcss As Double = 0
        Dim FsumRs As Double = 0
        Dim InvoiceDate As Date
        Dim FsumAmt As Double = 0
        Dim Fvtot As Double = 0
        Dim fvrp As Double = 0
        Dim CurYrs As String = ""
        Dim dtdat As Date
        FsumPcss = 0
        FsumAmt = 0
        fsum2 = 0
        Fvtot = 0
        FsumRs = 0
        FsumPcss = 0
        FsumAmt = 0
        fsum2 = 0
        Fvtot = 0
        FsumRs = 0


        ' The file is opened as file number 1. That same number is passed to FileClose after the
        ' loop.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        I = 0
        CurYrs = ""

        ' Values are taken by line position: 1 is the reference number, 2 the SR bill number, 3
        ' the customer name, 4 the year control and 5 the date. Each value is the text after the
        ' first colon, so "No:125" gives 125. If a line has no colon, InStr returns 0 and Mid
        ' starts at 1, which takes the whole line. Lines after the fifth are read but ignored.
        While Not EOF(1)
            I = I + 1
            ap = LineInput(1)

            If I = 1 Then '''----BillSr      
                AT = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 2 Then
                ISRBillNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 3 Then
                CusName = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 4 Then
                CurYrs = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 5 Then
                dtdat = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting the date as text and parsing it back keeps only the calendar day.
                ' That value is what gets matched against rdate in both queries.
                InvoiceDate = CDate(dtdat.ToString("dd/MMM/yyyy"))
            End If
        End While
        ReDim FileNos(0)
        FileNos(0) = 1
        FileClose(FileNos)
        With C1FlexGrid1
            Dim stl As CellStyle = Nothing, stl2 As CellStyle = Nothing
            Dim sty As CellStyle = Nothing
            .Width = 575

            ' A width of 0 hides column 0. Columns 1 to 5 then hold name, pieces, MRP, rate and
            ' amount.
            .Cols(0).Width = 0
            .Cols(1).Width = 250
            .Cols(2).Width = 50
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 100
            ' Every row is appended the same way: Rows.Count is raised by one and the code writes
            ' to index Rows.Count - 1.
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Format(InvoiceDate, "dd/MMM/yyyy")
            sty = .Styles.Add("Yellow")
            sty.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, sty)
            .SetCellStyle(.Rows.Count - 1, 2, sty)
            .SetCellStyle(.Rows.Count - 1, 3, sty)
            .SetCellStyle(.Rows.Count - 1, 4, sty)
            .SetCellStyle(.Rows.Count - 1, 5, sty)
            StrQry = "SR BILL No : " & Trim(ISRBillNo)
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = StrQry
            stl = .Styles.Add("blue")
            stl.BackColor = Color.Blue
            stl.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, stl)

            SrStr1(0) = "Product Name"
            SrStr1(1) = "Pcs"
            SrStr1(2) = "MRP"
            SrStr1(3) = "Rate"
            SrStr1(4) = "Amount"
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = SrStr1(0)
            .Item(.Rows.Count - 1, 2) = SrStr1(1)
            .Item(.Rows.Count - 1, 3) = SrStr1(2)
            .Item(.Rows.Count - 1, 4) = SrStr1(3)
            .Item(.Rows.Count - 1, 5) = SrStr1(4)
            sty = .Styles.Add("Yellow")
            sty.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, sty)
            .SetCellStyle(.Rows.Count - 1, 2, sty)
            .SetCellStyle(.Rows.Count - 1, 3, sty)
            .SetCellStyle(.Rows.Count - 1, 4, sty)
            .SetCellStyle(.Rows.Count - 1, 5, sty)

            ' The query selects return lines only, meaning those with negative pieces. It matches
            ' the reference number, bill number, year control and date, and skips rows whose de
            ' flag is 'Y'. PName is the first sub-product name in MAINDB with the same subcode.
            StrQry = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,*" _
                    & " from Sales S where isnull(pieces,0)<0 and refno=" & Val(AT) & " and RecIssNo=" & Val(ISRBillNo) & " and yearcontrol=@YearControl" _
                    & " and isnull(de,'')<>'Y' and rdate='" & InvoiceDate.ToString("dd/MMM/yyyy") & "' "
            ' Replace copies the whole query with SalesTmp as its table, so lines still held there
            ' are shown too. The one @YearControl parameter serves both halves of the union.
            StrQry = StrQry & " union all " & Replace(StrQry, " from Sales S ", " from SalesTmp S ")
            Dim cmd As New SqlClient.SqlCommand(StrQry, TranCon)
            cmd.Parameters.AddWithValue("@YearControl", Trim(CurYrs))
            ' An open connection is closed first so that the Open call below starts from a closed
            ' state.
            If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
            cmd.Connection.Open()
            RdSR = cmd.ExecuteReader
            I = 9
            While RdSR.Read
                ' FsumAmt counts rows rather than money. It feeds the "Tot.Items" figure in the
                ' footer.
                FsumAmt = FsumAmt + 1
                I = I + 1
                StrQry = IIf(RdSR("PName") & "" = "", "", RdSR("PName"))
                SrStr1(0) = StrQry
                StrQry = IIf(RdSR("Pieces") & "" = "", "", RdSR("Pieces"))
                fvrp = 0
                ' Pieces are stored as negative numbers and shown with the sign flipped, so -3 is
                ' displayed as "3" and adds 3 to FsumPcss. Zero or empty pieces show as blank.
                If Val(StrQry) = 0 Then
                    StrQry = ""
                Else
                    StrQry = Format(Val(StrQry) * -1, "0")
                    fvrp = Val(StrQry)
                    FsumPcss = Val(FsumPcss) + Val(StrQry)
                End If
                SrStr1(1) = StrQry
                StrQry = IIf(RdSR("FREE") & "" = "", "", RdSR("FREE"))
                ' Free lines show "FREE" in the MRP column and add nothing to fsum2. Other lines
                ' add pieces × MRP to fsum2 only when the flipped pieces are positive.
                If UCase(Trim(StrQry)) = "Y" Then
                    StrQry = "FREE"
                Else

                    StrQry = IIf(RdSR("MRP") & "" = "", "", RdSR("MRP"))
                    If Val(StrQry) = 0 Then
                        StrQry = ""
                    Else
                        StrQry = Format(Val(StrQry), "0.00")
                        If Val(fvrp) > 0 Then
                            fsum2 = Val(fsum2) + (Val(fvrp) * Val(StrQry))
                        End If
                    End If
                End If
                SrStr1(2) = StrQry
                StrQry = IIf(RdSR("Rate") & "" = "", "", RdSR("Rate"))
                If Val(StrQry) = 0 Then
                    StrQry = ""
                Else
                    StrQry = Format(Val(StrQry), "0.00")
                End If
                SrStr1(3) = StrQry

                ' Total is also negated. Positive results add to Fvtot, and the size of any
                ' negative result adds to FsumRs. For example, totals of -500 and 200 display as
                ' 500.00 and -200.00, giving Fvtot 500, FsumRs 200 and a footer total of 300.00.
                StrQry = IIf(RdSR("Total") & "" = "", "", RdSR("Total"))
                If Val(StrQry) = 0 Then
                    StrQry = ""
                Else
                    StrQry = Format(Val(StrQry) * -1, "0.00")
                    If Val(StrQry) > 0 Then
                        Fvtot = Val(Fvtot) + Val(StrQry)
                    Else
                        FsumRs = Val(FsumRs) + Val(Val(StrQry) * -1)
                    End If
                End If
                SrStr1(4) = StrQry

                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = SrStr1(0)
                .Item(.Rows.Count - 1, 2) = SrStr1(1)
                .Item(.Rows.Count - 1, 3) = SrStr1(2)
                .Item(.Rows.Count - 1, 4) = SrStr1(3)
                .Item(.Rows.Count - 1, 5) = SrStr1(4)
            End While
            ' The reader is closed before the variable is reused for the customer lookup.
            RdSR.Close()
            I = I + 1
            SrStr1(0) = "Tot.Items: "
            SrStr1(1) = FsumAmt
            SrStr1(2) = "       Tot.Pcs. "
            SrStr1(3) = Val(FsumPcss)
            SrStr1(4) = " Total:"
            SrStr1(5) = Format(Fvtot - FsumRs, "0.00")

            ' The footer row puts the item count in column 1, total pieces in column 2 and the net
            ' total in column 5. Columns 3 and 4 are left empty.
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = SrStr1(0) & SrStr1(1)
            .Item(.Rows.Count - 1, 2) = SrStr1(3)
            .Item(.Rows.Count - 1, 5) = SrStr1(5)
            sty = .Styles.Add("Yellow")
            sty.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, sty)
            .SetCellStyle(.Rows.Count - 1, 2, sty)
            .SetCellStyle(.Rows.Count - 1, 3, sty)
            .SetCellStyle(.Rows.Count - 1, 4, sty)
            .SetCellStyle(.Rows.Count - 1, 5, sty)
            ' This adds an empty spacer row between the footer and the customer block.
            .Rows.Count = .Rows.Count + 1
            ' The customer is found in the main database through the TcusCode of the first Sales
            ' row in TRANDB that matches the bill. This subquery reads only Sales and has no
            ' pieces filter. The year control is inlined here with single quotes doubled.
            StrQry = "Select * from customer where CusCode=(Select top 1 TcusCode from " & TRANDB & ".Dbo.Sales S where " _
                    & "refno=" & Val(AT) & " and RecIssNo=" & Val(ISRBillNo) & " and yearcontrol='" & Replace(Trim(CurYrs), "'", "''") & "'" _
                    & " and isnull(de,'')<>'Y' and rdate='" & InvoiceDate.ToString("dd/MMM/yyyy") & "') "
            RdSR = SKDATA(StrQry, MainCon)
            ' If no customer row comes back, no address rows are added. Each field is added only
            ' when it is non-blank after trimming.
            If RdSR.Read Then
                StrQry = RdSR("cuscode") & ""
                If Not Trim(StrQry) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    ' A leading space is put before the customer code in its cell.
                    .Item(.Rows.Count - 1, 1) = " " & StrQry
                End If

                StrQry = RdSR("cusname") & ""
                If Not Trim(StrQry) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = StrQry
                    stl2 = .Styles.Add("Green")
                    stl2.BackColor = Color.Green
                    stl2.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, stl2)
                End If
                ' If both door number and add1 are empty, the joined string is a single space,
                ' which Trim turns into blank, so the row is skipped. The city/pincode and
                ' phone/cell pairs behave the same way.
                StrQry = RdSR("doorno") & " " & RdSR("add1") & ""
                If Not Trim(StrQry) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = StrQry
                End If
                StrQry = RdSR("add2") & ""
                If Not Trim(StrQry) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = StrQry
                End If
                StrQry = RdSR("add3") & ""
                If Not Trim(StrQry) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = StrQry
                End If
                StrQry = RdSR("area") & ""
                If Not Trim(StrQry) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = StrQry
                End If

                ' City and pincode are joined with a space between them. Phone and cell are
                ' joined the same way.
                StrQry = RdSR("city") & " " & RdSR("pincode") & ""
                If Not Trim(StrQry) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = StrQry
                End If

                StrQry = RdSR("phone") & " " & RdSR("cell") & ""
                If Not Trim(StrQry) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = StrQry
                End If
            End If
            ' This closes the reader returned by SKDATA once every address field has been read.
            RdSR.Close()
        End With


    End Sub
End Class
