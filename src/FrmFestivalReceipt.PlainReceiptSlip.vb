' Print3 builds a plain-text receipt slip from five "label:value" lines in SupSalPrint.txt:
' reference number, receipt number, a name, year control and date. It writes the slip to
' SupSales.txt with printer escape codes, in this order: company header, customer from
' MemberTrans, payment mode from Collection flags, net received amount in figures and words, one
' row per FE bill, then totals. A batch file that types SupSales.txt to Prn is written only if it
' is absent, then run, and the user may resend the slip. File number 1 is reused for every file,
' so each open is closed before the next.
Imports System.Data.SqlClient
Partial Public Class FrmFestivalReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads form-level values set elsewhere: SKCurDir, COM, add1, add2, area, city, phone,
    ''' compcode, TRANDB, MainCon, TranCon, ap and the counter R.
    ''' </summary>
    Private Sub Print3()
        Dim i As Integer
        Dim RRec As SqlClient.SqlDataReader = Nothing
        Dim Query As String = ""
        Dim CusName As String
        Dim DTL As Date
        Dim Discount As Double
        Dim Pper As Double
        Dim aptemp() As String
        Dim Disc As Double
        Dim REFNO As Double
        Dim FRECISSNO As Double
        Dim fRDATE As Date
        Dim FYEARCONTROL As String
        Dim SupName As String
        Dim FREFNO As String
        Dim b As Double

        REFNO = 0
        SupName = ""
        FYEARCONTROL = ""
        fRDATE = Nothing
        ' Only elements 0 to 3 are used, as fixed-width columns that are joined into one printed
        ' line.
        ReDim aptemp(10)
        Disc = 0
        SupName = ""
        FYEARCONTROL = ""

        ' Values are taken by line position, so the input file must keep this order; lines after
        ' the fifth are read and ignored.
        FileOpen(1, SKCurDir & "\" & "SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        i = 0
        While Not EOF(1)
            i = i + 1
            ap = LineInput(1)
            If i = 1 Then
                ' The value is everything after the first colon; "Ref:125" gives InStr 4 and Mid
                ' from 5, so "125". With no colon InStr is 0 and the whole line is used;
                ' non-numeric text fails the implicit conversion to Double.
                REFNO = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 2 Then
                FRECISSNO = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 3 Then
                SupName = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 4 Then
                FYEARCONTROL = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 5 Then
                DTL = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting to dd/MMM/yyyy and parsing back drops any time of day, so fRDATE
                ' compares with rdate as a plain date.
                fRDATE = CDate(DTL.ToString("dd/MMM/yyyy"))

            End If
        End While
        FileClose(1)
        ' Output mode truncates SupSales.txt, so each run starts a fresh slip.
        FileOpen(1, SKCurDir & "\" & "SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        ' The Try begins after the open so the Finally block closes file 1 on every exit from the
        ' body.
        Try
        Query = Trim(COM)
        If Len(Query) <= 20 Then
            ' Names of 20 characters or fewer are centred in 22 columns with CInt rounding half to
            ' even: 13 characters gives 4.5, so 4 spaces, and 11 gives 5.5, so 6.
            PrintLine(1, Chr(27) & "! " & Space(CInt((22 - Len(Query)) / 2)) & Query & Chr(27) & "!" & Chr(1))
        Else : PrintLine(1, Chr(27) & "! " & Query & Chr(27) & "!" & Chr(1))
        End If
        ' Each non-blank address part gets a trailing comma; "12 Main St" and "Block B" print as
        ' "12 Main St, Block B,".
        Query = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        aptemp(0) = LSet(Query, 26)

        ' The right-hand column holds a fixed GST text for the listed company codes and blanks
        ' otherwise, so the line stays 26 + 20 = 46 wide.
        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "GGGGG" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "FFFFF" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "HEADS" Then

            aptemp(1) = LSet("GST: 33AAAAA0000A1Z5", 20)
        ElseIf UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
            aptemp(1) = LSet("GST: 33BBBBB1111B1Z6", 20)
        Else
            aptemp(1) = LSet("", 20)
        End If
        PrintLine(1, Chr(18) & aptemp(0) & aptemp(1))

        Query = IIf(Trim(area) = "", "", area & ", ") & city
        aptemp(0) = LSet(Query, 26)
        aptemp(1) = LSet("Date  : " & Format(CDate(fRDATE), "dd/MMM/yyyy"), 20)
        PrintLine(1, aptemp(0) & aptemp(1))
        aptemp(0) = LSet("PHONE: " & phone, 26)
        aptemp(1) = LSet("Billno: " & Trim(FRECISSNO), 20)
        PrintLine(1, aptemp(0) & aptemp(1))
        CusName = ""
        ' The customer is taken from the first FE MemberTrans row with the same receipt keys. If
        ' no row is found, CusName stays empty and only the rule line is printed.
        RRec = SKDATA("Select * from customer where CusCode=" & _
                         "(Select top 1 cusCode from " & TRANDB & ".Dbo.MemberTrans S where isnull(S.BillTypes,'') in('FE') and refno=" & Val(REFNO) & _
                         " and RecIssNo=" & Val(FRECISSNO) & " and yearcontrol='" & _
                          Replace(Trim(FYEARCONTROL), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & fRDATE.ToString("dd/MMM/yyyy") & "') ", MainCon)

        If RRec.Read = True Then


            Query = "----------------------------------------------"

            PrintLine(1, Query)

            ' Val drops leading zeros from the code, so "00123" prints as 123.
            Query = RRec("cuscode") & ""
            If Not Trim(Query) = "" Then
                Query = LSet(Val(Trim(Query)), 46)
                PrintLine(1, Query)

            End If
            Query = RRec("cusname") & ""
            If Not Trim(Query) = "" Then
                Query = LSet(Trim(Query), 46)
                CusName = Query
                PrintLine(1, Query)
            End If

            Query = RRec("doorno") & " " & RRec("add1") & ""
            If Not Trim(Query) = "" Then
                Query = LSet(Trim(Query), 46)
                PrintLine(1, Query)
            End If
            Query = RRec("add2") & ""
            If Not Trim(Query) = "" Then
                Query = LSet(Trim(Query), 46)
                PrintLine(1, Query)
            End If
            Query = RRec("add3") & ""
            If Not Trim(Query) = "" Then
                Query = LSet(Trim(Query), 46)
                PrintLine(1, Query)
            End If
            Query = RRec("area") & ""
            If Not Trim(Query) = "" Then
                Query = LSet(Trim(Query), 46)
                PrintLine(1, Query)
            End If
            ' The hyphen is added only when pincode is non-blank, giving "City-600001" or just
            ' "City".
            Query = RRec("city") & IIf(Trim(RRec("pincode") & "") = "", "", "-") & RRec("pincode") & ""
            If Not Trim(Query) = "" Then
                Query = LSet(Trim(Query), 46)
                PrintLine(1, Query)
            End If
            Query = RRec("phone") & " " & RRec("cell") & ""
            If Not Trim(Query) = "" Then
                Query = LSet(Trim(Query), 46)
                PrintLine(1, Query)
            End If

        End If
        RRec.Close()
        Query = "----------------------------------------------"
        PrintLine(1, Query)

        ' The payment mode is picked by the first flag found: an 'R' Collection row means CARD,
        ' failing that a 'Q' row means CHEQUE, and otherwise CASH.
        RRec = SKDATA("Select * from Collection S where refno=" & _
                         Val(REFNO) & " and RecIssNo=" & Val(FRECISSNO) & " and yearcontrol='" & Replace(Trim(FYEARCONTROL), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & fRDATE.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)

        If RRec.Read = True Then

            FREFNO = "CARD"

        Else
            RRec.Close()

            RRec = SKDATA("Select * from Collection S where refno=" & _
                         Val(REFNO) & " and RecIssNo=" & Val(FRECISSNO) & " and yearcontrol='" & Replace(Trim(FYEARCONTROL), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & fRDATE.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)

            If RRec.Read = True Then

                FREFNO = "CHEQUE"

            Else
                RRec.Close()

                FREFNO = "CASH"
            End If
        End If

        Query = "Receipt"
        ' (46 - 7) / 2 = 19.5, which Format "0" rounds to 20, so "Receipt" sits near the centre of
        ' the 46-column rule.
        Query = Space(CInt(Format((46 - Len(Query)) / 2, "0"))) & Query
        PrintLine(1, Query)

        Query = "----------------------------------------------"
        PrintLine(1, Query)


        ' R is a form-level counter that later numbers the bill rows, so it is reset before each
        ' slip.
        R = 0
        b = 0
        Pper = 0
        Discount = 0

        ' Amount nets FE MemberTrans rows, with RecIss 'R' added and all others subtracted. Discount
        ' is the same net sum over Collection rows flagged 'LS'. When no rows match, both come
        ' back NULL and Val turns them into 0.
        RRec = SKDATA("Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(REFNO) & " and RecIssNo=" & Val(FRECISSNO) & " and yearcontrol='" & Replace(Trim(FYEARCONTROL), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & fRDATE.ToString("dd/MMM/yyyy") & "' ) Discount  from MemberTrans S where isnull(S.BillTypes,'') in('FE') and refno=" & Val(REFNO) & " and RecIssNo=" & Val(FRECISSNO) & " and yearcontrol='" & Replace(Trim(FYEARCONTROL), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & fRDATE.ToString("dd/MMM/yyyy") & "' ", TranCon)

        If RRec.Read = True Then


            ' The headline figure adds the discount back; with Amount 900 and Discount 100 it
            ' prints "Received Rs 1000.00 /-".
            Query = (Val(RRec("Amount") & "") + Val(RRec("Discount") & ""))
            Discount = Val(RRec("discount") & "")

            Query = "Received Rs " & Format(Val(Query), "0.00") & " /-"

            PrintLine(1, Query)

            ' The words are built from the absolute value, so a net of -250 reads as two hundred
            ' fifty.
            Query = (Val(RRec("Amount") & "") + Val(RRec("Discount") & ""))
            If Val(Query) < 0 Then
                Query = Val(Query) * -1
            End If
            Query = "(" & SKPer.NoToWord(Val(Query)) & ")"
            ' Words longer than 46 characters go onto two lines of up to 46 each; text beyond 92
            ' characters is not printed.
            If Len(Trim(Query)) > 46 Then
                PrintLine(1, Mid(Trim(Query), 1, 46))
                PrintLine(1, Mid(Trim(Query), 47, 46))
            Else
                PrintLine(1, Query)
            End If

            Query = "by " & FREFNO & " from "
            PrintLine(1, Query)
            ' CusName was padded to 46 by LSet, so this line may carry trailing spaces; it is
            ' empty when no customer row was found.
            PrintLine(1, "M/s. " & CusName)

            Query = "towards settlement of"
            PrintLine(1, Query)
            ' Column widths 5 + 14 + 12 + 15 add up to the 46-character rule width.
            aptemp(0) = LSet("Sno.", 5)
            aptemp(1) = LSet("BillNo", 14)
            aptemp(2) = LSet("Date", 12)
            aptemp(3) = RSet("Amount", 15)
            Query = "----------------------------------------------"
            PrintLine(1, Query)
            PrintLine(1, aptemp(0) & aptemp(1) & aptemp(2) & aptemp(3))

            Query = "----------------------------------------------"
            PrintLine(1, Query)

        Else
            ' On this path the method returns before the batch file step, so nothing is sent to
            ' the printer.
            MsgBox("Invalid Entry")
            RRec.Close()
            FileClose(1)
            Exit Sub

        End If
        RRec.Close()
        ' RecIssNo1 is the RecIssNo of the earliest FE row for the same bill, and it is printed
        ' in the BillNo column.
        RRec = SKDATA("Select (Select top 1 RecIssNo from MemberTrans where isnull(BillTypes,'') in('FE') and isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate ) RecIssNo1,* from MemberTrans S where isnull(S.BillTypes,'') in('FE') and refno=" & Val(REFNO) & " and RecIssNo=" & Val(FRECISSNO) & " and yearcontrol='" & Replace(Trim(FYEARCONTROL), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & fRDATE.ToString("dd/MMM/yyyy") & "' ", TranCon)
        ' This query uses the same filter as the Amount sum, so the rows printed here are the ones
        ' summed above.
        R = 0
        While RRec.Read = True
            R = R + 1

            aptemp(0) = LSet(R, 5)
            Query = ""
            If Not RRec("RecIssNo1") Is DBNull.Value Then
                Query = RRec("RecIssNo1") & ""
            End If
            aptemp(1) = LSet(Trim(Query), 14)
            Query = ""
            If Not RRec("BillDate") Is DBNull.Value Then
                Query = Format(RRec("BillDate"), "dd/MMM/yyyy")
            End If
            aptemp(2) = LSet(Trim(Query), 12)
            Query = ""
            If Not RRec("Amount") Is DBNull.Value Then
                Query = RRec("Amount") & ""
            End If
            ' Non-'R' rows are negated, the same sign rule as the Amount sum, so b ends equal to
            ' that Amount.
            If UCase(Trim(RRec("RecIss") & "")) = "R" Then
            Else
                Query = Val(Query) * -1
            End If
            aptemp(3) = RSet(Format(Val(Query), "0.00"), 15)
            b = b + Val(Query)
            Query = ""
            PrintLine(1, aptemp(0) & aptemp(1) & aptemp(2) & aptemp(3))
        End While

        Query = "----------------------------------------------"
        PrintLine(1, Query)
        aptemp(0) = LSet("", 5)
        aptemp(1) = LSet("Total", 14)
        aptemp(2) = LSet("", 12)
        aptemp(3) = RSet(Format(Val(b), "0.00"), 15)
        Query = ""
        PrintLine(1, aptemp(0) & aptemp(1) & aptemp(2) & aptemp(3))
        ' The Discount and Received lines print only for a non-zero discount; Received = b +
        ' Discount, which matches the headline figure.
        If Not Val(Discount) = 0 Then

            aptemp(0) = LSet("", 5)
            aptemp(1) = LSet("Discount", 14)
            aptemp(2) = LSet("", 12)
            aptemp(3) = RSet(Format(Val(Discount), "0.00"), 15)

            Query = ""
            PrintLine(1, aptemp(0) & aptemp(1) & aptemp(2) & aptemp(3))
            Query = "----------------------------------------------"
            PrintLine(1, Query)
            aptemp(0) = LSet("", 5)
            aptemp(1) = LSet("Received", 14)
            aptemp(2) = LSet("", 12)
            aptemp(3) = RSet(Format(CDbl(Val(b) + Val(Discount)), "0.00"), 15)

            Query = ""
            PrintLine(1, aptemp(0) & aptemp(1) & aptemp(2) & aptemp(3))

        End If
        Query = "----------------------------------------------"
        PrintLine(1, Query)
        ' These blank lines leave space for signatures above the caption line.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")

        PrintLine(1, "Receiver's Signature      Cashier's Signature ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        ' This one company code gets three extra blank lines of feed at the end of the slip.
        If UCase(Trim(compcode)) = "SRR49" Then
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, " ")
        End If
        ' The "." line and the ESC "i" sequence are the last bytes written before the file is
        ' closed.
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i")
        Finally
            FileClose(1)
        End Try

        ' Dir returns "" only when the batch file is missing, so an existing batch file is reused
        ' unchanged.
        If Dir(SKCurDir & "\" & "SupSalPrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\" & "SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\" & "SupSales.txt"">Prn")

            PrintLine(1, "Exit")
            FileClose(1)
        End If
receipt:
        ' Wait is False, so Shell returns at once; answering Yes jumps back here and resends the
        ' same SupSales.txt without rebuilding it.
        Shell("""" & SKCurDir & "\" & "SupSalPrint.Bat""", AppWinStyle.MinimizedFocus, False, -1)
        If MsgBox("Do You Want Another Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Sample") = MsgBoxResult.Yes Then GoTo receipt
    End Sub

End Class
