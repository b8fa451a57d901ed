' Clears the Transfered flag on SubProduct rows, prints a branch stock list to a text file for a
' printer, and sets control colours as focus moves. The print path parses a branch code from the
' CboBranch text after its backtick and reads summed stock for that branch over HeadMainCon. It
' then writes a header, one line per item and a footer into SupSales.txt, in one of three layouts
' chosen by PrintFormat. SupSales.Bat, which types that file to Prn, is written only if it does
' not already exist. Pressing Enter in CboBranch checks the same parsed code before focus moves on
' to CboProduct, and F1 reloads the branch list.
Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds an UPDATE that sets Transfered to Null and runs it through SKCREATE on HeadMainCon,
    ''' then reports the outcome by that call's Boolean result.
    ''' </summary>
    Private Sub CmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExport.Click
        Dim ADAP As SqlClient.SqlDataAdapter
        Dim ADOCMD As New SqlClient.SqlCommandBuilder
        ADAP = New SqlClient.SqlDataAdapter
        Dim DS As New DataTable
        Dim CmdString As String
        Dim I As Double
        ' A cancelled or blank prompt ends here. Val returns 0 for 0 or non-numeric text, which
        ' takes the first branch and clears Transfered on every SubProduct row, not just one.
        Dim CodeText As String = InputBox("Enter ItemCode", "A.Sample")
        If Trim(CodeText) = "" Then Exit Sub
        I = Val(CodeText)
        ' A numeric prefix is enough: an entry of "45abc" gives 45, so the update runs with "where
        ' subcode=45".
        If Val(I) = 0 Then
            CmdString = "UpDate SubProduct Set Transfered=Null "
        Else
            CmdString = "UpDate SubProduct Set Transfered=Null where subcode=" & Val(I)
        End If
        ' The success message asks the user to run Centralized next; nothing in this method starts
        ' it.
        If SKCREATE(CmdString, HeadMainCon) Then
            MsgBox("UpLoad Success  Kindly Run Centralized")
        Else
            MsgBox("Fail")
        End If
    End Sub


    ''' <summary>
    ''' Writes a stock report to SupSales.txt as header lines, one line per item row and a footer.
    ''' Every branch uses file number 1 and the same reader, and only one branch runs, so the reader
    ''' is read through once.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        Dim MyCom As String
        Dim SKSQLREADER As SqlClient.SqlDataReader
        ' Stock is receipts minus issues: a row with RecIss 'R' adds its Pieces and any other
        ' value subtracts them, so R 10 and I 3 give 7. Rows marked de='Y' are skipped. Only
        ' tagged, not inactive items whose name contains "bulk" are listed. For a branch text of
        ' "Main`3", InStr returns 5 and Mid from position 6 gives "3". With no backtick, InStr
        ' returns 0 and Val reads the whole text.
        SKSQLREADER = SKDATA("Select SubProName,sum(Case when i.RecIss='R' then i.Pieces else -i.Pieces end) Stock from SubProduct S with (nolock) inner join " & TRANDB & ".Dbo.InventoryTrans I with (nolock) on i.subcode=S.Subcode where isnull(i.de,'')<>'Y' and I.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and S.taged='Y' and S.subproname like '%bulk%'  and isnull(s.Active,'')<>'N' group by S.subproname order by S.subproname ", HeadMainCon)
        ' Index 0 holds the left column and index 1 the right column of the line being built.
        Dim PrtTmpStr(5) As String
        Dim PrintStr, LTMP, PHead As String
        Dim Blankcount As Integer
        Blankcount = 0
        ' Formats 3 and 2 print a narrow layout: 26+20 character header columns and 34+12
        ' character item lines. Any other value prints the wider layout in the Else branch.
        If Val(PrintFormat) = 3 Then
            ' Output mode replaces any earlier SupSales.txt. The file must be closed before number
            ' 1 is reused for the batch file.
            FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PHead = COM
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            ' A company name of up to 20 characters is padded with (22 - length) / 2 spaces, so a
            ' 10-character name gets 6. Longer names print unpadded. The name sits between ESC !
            ' mode commands that take different parameters.
            If Len(PHead) <= 20 Then
                PrintLine(1, Chr(27) & Chr(33) & " " & Space(((22 - Len(PHead)) / 2)) & PHead & Chr(27) & Chr(33) & Chr(1))
            Else
                PrintLine(1, Chr(27) & Chr(33) & " " & PHead & Chr(27) & Chr(33) & Chr(1))
            End If
            ' A blank address part is dropped along with its separator: add1 "12 Main St" with an
            ' empty add2 gives "12 Main St, ".
            PHead = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
            ' LSet pads or cuts text to exactly 26 characters, so the right column always starts
            ' at the same position.
            PrtTmpStr(0) = LSet(PHead, 26)
            PrtTmpStr(1) = LSet("Tin No: " & "33000000001", 20)
            PrintLine(1, Chr(18) & PrtTmpStr(0) & PrtTmpStr(1))
            PHead = IIf(Trim(area) = "", "", area & ", ") & city
            PrtTmpStr(0) = LSet(PHead, 26)
            PrtTmpStr(1) = LSet("Date  : " & Format(Now, "dd/MMM/yyyy"), 20)
            PrintLine(1, PrtTmpStr(0) & PrtTmpStr(1))
            PrtTmpStr(0) = LSet("PHONE: " & phone, 26)
            PrtTmpStr(1) = LSet("ITEM STOCK", 20)
            PrintLine(1, PrtTmpStr(0) & PrtTmpStr(1))
            PHead = "----------------------------------------------"
            PrintLine(1, PHead)
            While SKSQLREADER.Read()
                ' Appending "" turns a DBNull name into an empty string before Trim.
                PrtTmpStr(0) = LSet(Trim(SKSQLREADER("SubProName") & ""), 34)
                ' Stock is right-aligned in 12 characters, so "-7" becomes ten spaces followed by
                ' "-7". A negative value means issues exceeded receipts.
                PrtTmpStr(1) = RSet(Trim(SKSQLREADER("Stock") & ""), 12)
                PrintLine(1, PrtTmpStr(0) & PrtTmpStr(1))
            End While


            PHead = "----------------------------------------------"
            PrintLine(1, PHead)
            PrintLine(1, " ")
            PrintLine(1, " ")
            ' The footer ends with a "." line and then an ESC i control sequence, the same in all
            ' three layouts.
            PrintLine(1, ".")
            PrintLine(1, Chr(27) & "i")
            FileClose(1)
            ' An existing batch file is left untouched. The one written here pipes SupSales.txt to
            ' Prn with type, but this method does not run it.
            If Dir(SKCurDir & "\SupSales.Bat", vbNormal) = "" Then
                FileOpen(1, SKCurDir & "\SupSales.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
        ElseIf Val(PrintFormat) = 2 Then
            FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PHead = COM

            If Len(PHead) <= 20 Then
                PrintLine(1, Chr(27) & Chr(33) & " " & Space(((22 - Len(PHead)) / 2)) & PHead & Chr(27) & Chr(33) & Chr(1))
            Else
                PrintLine(1, Chr(27) & Chr(33) & " " & PHead & Chr(27) & Chr(33) & Chr(1))
            End If

            PHead = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
            PrtTmpStr(0) = LSet(PHead, 26)
            PrtTmpStr(1) = LSet("Tin No: " & "33000000001", 20)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & PrtTmpStr(0) & PrtTmpStr(1))
            PHead = IIf(Trim(area) = "", "", area & ", ") & city
            PrtTmpStr(0) = LSet(PHead, 26)
            PrtTmpStr(1) = LSet("Date  : " & Format(Now, "dd/MMM/yyyy"), 20)
            PrintLine(1, PrtTmpStr(0) & PrtTmpStr(1))
            PrtTmpStr(0) = LSet("PHONE: " & phone, 26)
            PrtTmpStr(1) = LSet("ITEM STOCK", 20)
            PrintLine(1, PrtTmpStr(0) & PrtTmpStr(1))
            PHead = "----------------------------------------------"
            PrintLine(1, PHead)

            While SKSQLREADER.Read()
                PrtTmpStr(0) = LSet(Trim(SKSQLREADER("SubProName") & ""), 34)
                PrtTmpStr(1) = RSet(Trim(SKSQLREADER("Stock") & ""), 12)
                PrintLine(1, PrtTmpStr(0) & PrtTmpStr(1))
            End While


            PHead = "----------------------------------------------"
            PrintLine(1, PHead)
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, ".")
            PrintLine(1, Chr(27) & "i")
            FileClose(1)
            If Dir(SKCurDir & "\SupSales.Bat", vbNormal) = "" Then
                FileOpen(1, SKCurDir & "\SupSales.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
        Else
            ' The wider layout has 40+1+25 character header lines and 53+12 character item lines.
            FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PHead = COM
            ' Division runs before subtraction, so the padding is 24 - length/2 spaces: a
            ' 20-character name gets 14. Format returns the rounded count as text, which Space
            ' converts to a number.
            PrintLine(1, Space(Format(((24) - (Len(Trim(PHead))) / 2), "0")) & Chr(27) & Chr(33) & " " & Trim(PHead) & (Chr(27) & Chr(33)) & Chr(2))
            PHead = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
            PrtTmpStr(0) = LSet(PHead, 40)
            PrtTmpStr(1) = LSet("Tin No: " & "33000000001", 25)
            ' Chr(27) and Chr(14) go before the address line only. The lines that follow are plain
            ' text.
            PrintLine(1, Chr(27) & Chr(14) & PrtTmpStr(0) & Space(1) & PrtTmpStr(1))
            PHead = IIf(Trim(area) = "", "", area & ", ") & city
            PrtTmpStr(0) = LSet(PHead, 40)
            PrtTmpStr(1) = LSet("Date  : " & Format(Now, "dd/MMM/yyyy"), 25)
            PrintLine(1, PrtTmpStr(0) & Space(1) & PrtTmpStr(1))
            PrtTmpStr(0) = LSet("PHONE: " & phone, 40)
            PrtTmpStr(1) = LSet("ITEM STOCK", 25)
            PrintLine(1, PrtTmpStr(0) & Space(1) & PrtTmpStr(1))
            PHead = "------------------------------------------------------------------"
            PrintLine(1, PHead)
            While SKSQLREADER.Read()
                PrtTmpStr(0) = LSet(Trim(SKSQLREADER("SubProName") & ""), 53)
                PrtTmpStr(1) = RSet(Trim(SKSQLREADER("Stock") & ""), 12)
                PrintLine(1, PrtTmpStr(0) & PrtTmpStr(1))
            End While


            PHead = "------------------------------------------------------------------"
            PrintLine(1, PHead)
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, ".")
            PrintLine(1, Chr(27) & "i")
            FileClose(1)
            If Dir(SKCurDir & "\SupSales.Bat", vbNormal) = "" Then
                FileOpen(1, SKCurDir & "\SupSales.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
        End If
        ' This message appears whichever layout ran.
        MsgBox("Print Over")
    End Sub

    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Escape Then


        End If
    End Sub

    ''' <summary>
    ''' BackColorSk is called with 1 when a control gains focus and with 0 when it loses it. The
    ''' handlers below follow the same pattern.
    ''' </summary>
    Private Sub CboBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' The code must come out greater than zero: "Main`0", or a text with no number after
            ' the backtick, is rejected and focus stays here.
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then
                MsgBox("Invalid Branch")
                Exit Sub
            End If
            CboProduct.Focus()
            ' F4 is sent after the focus change, so it reaches CboProduct and drops its list open.
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' If the DEFAULTBRANCHCODE parameter is 0, all active branches are listed. Otherwise
            ' that branch gets Rno 1 and the rest get Rno 2, so ordering by rno puts the default
            ' branch first. FillComboBox1's result is assigned back to CboBranch.
            CboBranch = FillComboBox1(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), HeadMainCon, "", 1)
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub


    ''' <summary>
    ''' The cash counter combo gets the same focus colouring: 1 on Enter, 0 on Leave.
    ''' </summary>
    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboEProName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEProName.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub cboETagType_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboETagType.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboMetal_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)

    End Sub
    Private Sub CboPurchaseBill_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPurchaseBill.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboPurchaseReturnBill_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPurchaseReturnBill.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboReceiptBill_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboReceiptBill.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSalesBill_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSalesBill.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboSalesReturnBill_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSalesReturnBill.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboSubProduct_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub ComboBox1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.Leave
        BackColorSk(sender, 0)

    End Sub

    ''' <summary>
    ''' TxtMRP, TxtRate and TxtSearchSpl each have an Enter handler here that sets colour 1, paired
    ''' with a Leave handler that sets 0.
    ''' </summary>
    Private Sub TxtMRP_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMRP.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub TxtMRP_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMRP.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtOpStk_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOpStk.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtRate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub TxtRate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown

    End Sub

    Private Sub TxtRate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtSearch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSearch.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtStock_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStock.Leave
        BackColorSk(sender, 0)

    End Sub

    ''' <summary>
    ''' This pair uses Object for sender, like the cash counter pair, and still passes the control
    ''' straight through to BackColorSk.
    ''' </summary>
    Private Sub TxtSearchSpl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchSpl.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub TxtSearchSpl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchSpl.Leave
        BackColorSk(sender, 0)

    End Sub
End Class
