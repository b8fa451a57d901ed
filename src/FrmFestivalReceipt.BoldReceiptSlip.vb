' Builds a text receipt for one MemberTrans entry of bill type FE and sends it to the printer
' through a batch file. Print2 reads the entry's keys from SupSalPrint.txt. It then runs SKDATA
' queries on MainCon and TranCon for the customer, payment mode, totals and detail rows, and
' writes each formatted line to SupSales.txt on file number 1. The outer query of each lookup
' filters on the same refno, RecIssNo, yearcontrol, rdate and a de other than 'Y', so the header,
' totals and rows describe the same entry. Body lines are laid out to the 46-character dash rule.
Imports System.Data.SqlClient

Partial Public Class FrmFestivalReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs SupSalPrint.txt in SKCurDir, holding at least the five header lines, before it is
    ''' called. It overwrites SupSales.txt on each call, and the file number is shared across the
    ''' whole procedure.
    ''' </summary>
    Private Sub Print2()
        Dim BillNo As Double
        Dim comname As String = ""
        Dim STR As String
        Dim billamount, AMT As Double

        Dim billdisc As Double

        Dim BillDate As Date
        Dim RAMT As Double
        Dim MODE As String
        Dim itname As String
        Dim STR1() As String
        Dim SNO As Integer

        Dim SR As SqlDataReader = Nothing
        Dim yearctrl As String
        Dim carddetails As String


        BillNo = 0
        carddetails = ""
        yearctrl = ""
        BillDate = Nothing
        ReDim STR1(10)

        billdisc = 0
        carddetails = ""
        yearctrl = ""
        ' Each header line holds a value after its first colon, in this order: refno, RecIssNo,
        ' card details, yearcontrol, rdate. Lines after the fifth are read but ignored. The card
        ' details value is stored but never printed.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        SNO = 0
        Do While Not EOF(1)
            SNO = SNO + 1
            ap = LineInput(1)
            If SNO = 1 Then
                ' When a line has no colon, InStr returns 0, so Mid starts at 1 and takes the
                ' whole line.
                BillNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf SNO = 2 Then
                RAMT = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf SNO = 3 Then
                carddetails = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf SNO = 4 Then
                yearctrl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf SNO = 5 Then
                BillDate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)

        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        ' The Finally block closes file 1 on every exit from the receipt body, including an
        ' exception from a query or a conversion.
        Try

        comname = Trim(COM)
        If Len(comname) <= 20 Then
            ' Names of up to 20 characters are centred in 22 columns; a 12-character name gets (22
            ' - 12) / 2 = 5 leading spaces. The escape sequences around the text are written as
            ' they stand.
            PrintLine(1, Chr(27) & Chr(33) & " " & Space((22 - Len(comname)) / 2) & comname & Chr(27) & Chr(33) & Chr(1))
        Else
            PrintLine(1, Chr(27) & Chr(33) & " " & comname & Chr(27) & Chr(33) & Chr(1))
        End If
        comname = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        STR1(0) = LSet(comname, 26)
        ' The listed company codes choose one of two fixed GST texts. Any other code leaves a
        ' blank 20-column field, so the address line keeps its width.
        If UCase(Trim(compcode)) = "GIRIS" Or _
            UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "GGGGG" Or _
            UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "FFFFF" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "HEADS" Then
            STR1(1) = LSet("GST: 33AAAAA0000A1Z1", 20)
        ElseIf UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
            STR1(1) = LSet("GST: 33BBBBB1111B1Z2", 20)
        Else
            STR1(1) = LSet("", 20)
        End If
        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & STR1(0) & STR1(1))
        comname = IIf(Trim(area) = "", "", area & ", ") & city
        STR1(0) = LSet(comname, 26)
        STR1(1) = LSet("Date  : " & Format(BillDate, "dd/MMM/yyyy"), 20)
        PrintLine(1, STR1(0) & STR1(1))
        STR1(0) = LSet("PHONE: " & phone, 26)

        ' The value shown after "Billno:" is the second header value (RecIssNo), not refno.
        STR1(1) = LSet("Billno: " & Trim(RAMT), 20)
        PrintLine(1, STR1(0) & STR1(1))


        Dim ST As String = ""
        ' The customer is taken from the first matching MemberTrans row in the TRANDB database. If
        ' no customer is found, the whole address block is skipped and ST stays empty, so the
        ' later "M/s." line prints without a name.
        SR = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.MemberTrans S where isnull(S.BillTypes,'') in('FE') and refno=" & Val(BillNo) & " and RecIssNo=" & Val(RAMT) & " and yearcontrol='" & Replace(Trim(yearctrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        If SR.Read Then

            itname = "----------------------------------------------"
            PrintLine(1, itname)

            comname = SR("cuscode") & ""
            If Not Trim(comname) = "" Then
                ' Val drops leading zeros from the code, so "00123" prints as 123.
                comname = LSet(Val(Trim(comname)), 46)
                PrintLine(1, comname)
            End If

            comname = SR("cusname") & ""
            If Not Trim(comname) = "" Then
                comname = LSet(Trim(comname), 46)
                ST = comname
                PrintLine(1, comname)
            End If

            comname = (SR("doorno") & " " & SR("add1")) & ""
            If Not Trim(comname) = "" Then
                comname = LSet(Trim(comname), 46)
                PrintLine(1, comname)
            End If
            comname = SR("add2") & ""
            If Not Trim(comname) = "" Then
                comname = LSet(Trim(comname), 46)
                PrintLine(1, comname)
            End If
            comname = SR("add3") & ""
            If Not Trim(comname) = "" Then
                comname = LSet(Trim(comname), 46)
                PrintLine(1, comname)
            End If
            comname = SR("area") & ""
            If Not Trim(comname) = "" Then
                comname = LSet(Trim(comname), 46)
                PrintLine(1, comname)
            End If
            ' The hyphen is added only when pincode is non-blank, giving "city-pincode" or just
            ' the city.
            comname = (SR("city") & IIf(Trim(SR("pincode") & "") = "", "", "-") & SR("pincode")) & ""
            If Not Trim(comname) = "" Then
                comname = LSet(Trim(comname), 46)

                PrintLine(1, comname)
            End If
            comname = (SR("phone") & " " & SR("cell")) & ""
            If Not Trim(comname) = "" Then
                comname = LSet(Trim(comname), 46)
                PrintLine(1, comname)
            End If
        End If

        SR.Close()
        itname = "----------------------------------------------"
        PrintLine(1, itname)
        ' The mode is chosen by the first Collection flag found: 'R' gives CARD, then 'Q' gives
        ' CHEQUE, and otherwise CASH. It is worded into the "by ... from" line.
        SR = SKDATA("Select * from Collection S where refno=" & Val(BillNo) & " and RecIssNo=" & Val(RAMT) & " and yearcontrol='" & Replace(Trim(yearctrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)
        If SR.Read Then

            MODE = "CARD"
            SR.Close()
        Else
            SR.Close()
            SR = SKDATA("Select * from Collection S where refno=" & Val(BillNo) & " and RecIssNo=" & Val(RAMT) & " and yearcontrol='" & Replace(Trim(yearctrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)
            If SR.Read Then
                MODE = "CHEQUE"
                SR.Close()
            Else
                SR.Close()
                MODE = "CASH"
            End If


        End If

        comname = "Receipt"
        ' For "Receipt", (46 - 7) / 2 = 19.5, which Format turns into a whole number of leading
        ' spaces before Space uses it.
        comname = Space(Format((46 - Len(comname)) / 2, "0")) & comname
        PrintLine(1, comname)
        itname = "----------------------------------------------"
        PrintLine(1, itname)
        ' R is reused below as the row counter for the Sno column.
        R = 0
        AMT = 0
        billamount = 0
        billdisc = 0
        ' Amount nets the receipt's FE MemberTrans rows: 'R' rows add and all others subtract. Discount comes
        ' from Collection rows flagged LS. The received figure is their sum, e.g. 950 + 50 prints
        ' "Received Rs 1000.00 /-". A NULL column becomes 0 through Val.
        SR = SKDATA("Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(BillNo) & " and RecIssNo=" & Val(RAMT) & " and yearcontrol='" & Replace(Trim(yearctrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' ) Discount from MemberTrans S where isnull(S.BillTypes,'') in('FE') and refno=" & Val(BillNo) & " and RecIssNo=" & Val(RAMT) & " and yearcontrol='" & Replace(Trim(yearctrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        If SR.Read Then
            STR1(1) = Val(SR("Amount") & "") + Val(SR("Discount") & "")
            billdisc = Val(SR("discount") & "")
            comname = "Received Rs " & Format(Val(STR1(1)), "0.00") & " /-"
            PrintLine(1, comname)
            STR1(1) = Val(SR("Amount") & "") + Val(SR("Discount") & "")
            ' The figure line keeps its sign, but the words use the absolute value. A net of -250
            ' prints "Received Rs -250.00 /-" with the words for 250.
            If Val(STR1(1)) < 0 Then
                STR1(1) = Val(STR1(1)) * -1
            End If
            comname = "(" & SKPer.NoToWord(Val(STR1(1))) & ")"
            ' Long word text is split into two 46-character lines, and only the first 92
            ' characters are printed.
            If Len(Trim(comname)) > 46 Then
                PrintLine(1, Mid(Trim(comname), 1, 46))
                PrintLine(1, Mid(Trim(comname), 47, 46))
            Else
                PrintLine(1, comname)
            End If

            comname = "by " & MODE & " from "
            PrintLine(1, comname)
            PrintLine(1, "M/s. " & ST)
            comname = "towards settlement of"
            PrintLine(1, comname)

            ' The column widths are 5 + 14 + 12 + 15 = 46, matching the dash rule. Each detail,
            ' total and discount row reuses the same layout.
            STR1(0) = LSet("Sno.", 5)
            STR1(1) = LSet("BillNo", 14)
            STR1(2) = LSet("Date", 12)
            STR1(3) = RSet("Amount", 15)
            itname = "----------------------------------------------"
            PrintLine(1, itname)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & STR1(0) & STR1(1) & STR1(2) & STR1(3) & Chr(27) & Chr(33) & Chr(1))
            itname = "----------------------------------------------"
            PrintLine(1, itname)
        Else
            MsgBox("Invalid Entry")
            SR.Close()
            FileClose(1)
            Exit Sub
        End If
        SR.Close()

        ' RecIssNo1 is the RecIssNo of the earliest (by Rdate) FE entry for the same bill
        ' number. It is printed after the first two characters of BillNo.
        SR = SKDATA("Select (Select top 1 RecIssNo from MemberTrans where isnull(BillTypes,'') in('FE') and isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate) RecIssNo1,* from MemberTrans S where isnull(S.BillTypes,'') in('FE') and refno=" & Val(BillNo) & " and RecIssNo=" & Val(RAMT) & " and yearcontrol='" & Replace(Trim(yearctrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        R = 0
        Do While SR.Read
            R = R + 1
            STR1(0) = LSet(R, 5)
            STR = ""
            If Not SR("RecIssNo1") Is DBNull.Value Then STR = SR("RecIssNo1") & ""
            ' The BillNo cell is the first two characters of Billno, a hyphen, then RecIssNo1
            ' padded to 11 characters. A null RecIssNo1 leaves only the prefix and hyphen.
            STR1(1) = Mid(Trim(SR("Billno") & ""), 1, 2) & "-" & LSet(Trim(STR), 11)
            STR = ""
            If Not SR("BillDate") Is DBNull.Value Then STR = Format(SR("BillDate"), "dd/MMM/yyyy")
            STR1(2) = LSet(Trim(STR), 12)
            STR = ""
            If Not SR("Amount") Is DBNull.Value Then STR = SR("AMount") & ""
            If UCase(Trim(SR("RecIss") & "")) = "R" Then
            Else
                STR = Val(STR) * -1
            End If
            STR1(3) = RSet(Format(Val(STR), "0.00"), 15)
            ' AMT accumulates the signed amounts. It feeds the Total line and, with the discount,
            ' the Received line.
            AMT = AMT + Val(STR)
            STR = ""
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & STR1(0) & STR1(1) & STR1(2) & STR1(3) & Chr(27) & Chr(33) & Chr(1))
        Loop
        SR.Close()

        itname = "----------------------------------------------"
        PrintLine(1, itname)

        STR1(0) = LSet("", 5)
        STR1(1) = LSet("Total", 14)
        STR1(2) = LSet("", 12)
        STR1(3) = RSet(Format(Val(AMT), "0.00"), 15)
        STR = ""
        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & STR1(0) & STR1(1) & STR1(2) & STR1(3) & Chr(27) & Chr(33) & Chr(1))

        ' The Discount and Received lines appear only when the LS discount is non-zero. Received
        ' is AMT + billdisc, which matches the figure printed in the "Received Rs" line.
        If Not Val(billdisc) = 0 Then
            STR1(0) = LSet("", 5)
            STR1(1) = LSet("Discount", 14)
            STR1(2) = LSet("", 12)
            STR1(3) = RSet(Format(Val(billdisc), "0.00"), 15)
            STR = ""
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & STR1(0) & STR1(1) & STR1(2) & STR1(3) & Chr(27) & Chr(33) & Chr(1))
            itname = "----------------------------------------------"
            PrintLine(1, itname)

            STR1(0) = LSet("", 5)
            STR1(1) = LSet("Received", 14)
            STR1(2) = LSet("", 12)
            STR1(3) = RSet(Format(Val(AMT) + Val(billdisc), "0.00"), 15)
            STR = ""
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & STR1(0) & STR1(1) & STR1(2) & STR1(3) & Chr(27) & Chr(33) & Chr(1))


        End If
        itname = "----------------------------------------------"
        PrintLine(1, itname)
        ' Blank lines leave room before the signature line. The trailing lines and the final
        ' escape sequence end the slip.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")

        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Receiver'" & "s Signature      Cashier's Signature " & Chr(27) & Chr(33) & Chr(1))

        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")

        PrintLine(1, Chr(27) & Chr(105))
        Finally
            FileClose(1)
        End Try

        ' The batch file is created only when it is missing, and it copies SupSales.txt to the Prn
        ' device. An existing file is reused as it is.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
10:     Shell("""" & SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus)
        ' Answering Yes jumps back to the Shell call and reprints the same SupSales.txt without
        ' querying again. No is the default button.
        If MsgBox("Do You Want Another Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Example") = MsgBoxResult.Yes Then GoTo 10


    End Sub

End Class
