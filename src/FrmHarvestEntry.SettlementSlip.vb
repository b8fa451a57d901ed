' Builds a settlement slip for a harvest entry and sends it to the printer. Print3 reads a
' reference number, bill number, branch and date from the first five lines of SupSalPrint.txt. It
' then uses those four values as the same filter in every query against the customer, Collection
' and Outstanding tables. It writes a fixed-width slip of 46 columns, with printer control codes,
' to SupSales.txt. File number 1 is reused for the input file, the slip and the batch file, so
' each must be closed before the next is opened; printing runs a batch file and can be repeated on
' request.
Imports System.Data.SqlClient

Partial Public Class FrmHarvestEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' If no Outstanding rows match the keys, it shows a message and returns before any batch file
    ''' is run, so nothing is printed.
    ''' </summary>
    Private Sub Print3()
        Dim BillNos As String = ""
        Dim Branch As String = ""
        Dim Refno As Double = 0
        Dim SM As String = ""
        Dim PayCash As String
        Dim pstr() As String = New String(10) {}
        Dim BillNou As Double = 0
        Dim Customer As String
        Dim billdate As Date = Nothing
        Dim abx As Double
        Dim aby As Double
        Dim amt As Double
        Dim n As Integer
        Dim Rx As SqlDataReader = Nothing

        Dim Temdte As Date
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        n = 0
        ' Each line is label:value and only the text after the first colon is kept; with no colon
        ' InStr gives 0, so Mid takes the whole line, and lines past the fifth are read but
        ' ignored.
        Do Until EOF(1)
            n = n + 1

            ap = LineInput(1)
            Select Case n
                Case 1
                    ' CDbl throws on non-numeric text, and this happens before the output file is
                    ' opened.
                    Refno = CDbl(Mid(ap, InStr(1, ap, ":") + 1))

                Case 2
                    BillNou = CDbl(Mid(ap, InStr(1, ap, ":") + 1))

                Case 3
                    BillNos = Mid(ap, InStr(1, ap, ":") + 1)

                Case 4
                    Branch = Mid(ap, InStr(1, ap, ":") + 1)

                Case 5
                    Temdte = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                    ' Formatting to dd/MMM/yyyy and parsing back drops any time of day, so
                    ' billdate compares cleanly with rdate in the queries below.
                    billdate = CDate(Temdte.ToString("dd/MMM/yyyy"))


            End Select
        Loop
        FileClose(1)

        ' Output mode recreates SupSales.txt, so each run overwrites the previous slip.
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Try

        SM = Trim(COM)

        ' Names of up to 20 characters are centred in 22 columns, for example a 10-character name
        ' gets (22-10)/2 = 6 leading spaces; longer names print unpadded.
        If Len(SM) <= 20 Then
            PrintLine(1, Chr(27) & "! " & Space((22 - Len(SM)) / 2) & SM & Chr(27) & "!" & Chr(1))
        Else
            PrintLine(1, Chr(27) & "! " & SM & Chr(27) & "!" & Chr(1))
        End If


        ' Blank address parts are skipped along with their comma, so add1 "Main Rd" with a blank
        ' add2 gives "Main Rd, ".
        SM = IIf(Trim(add1) = "", "", add1 + ", ") & IIf(Trim(add2) = "", "", add2 + ",")
        ' LSet pads or cuts to 26 characters so the right-hand column starts at the same place; 26
        ' + 20 keeps rows at the 46-column width of the rule lines.
        pstr(0) = LSet(SM, 26)

        ' Only these codes, compared trimmed and upper-cased, get the fixed tax number; all others
        ' get 20 blanks so the row width is unchanged.
        If UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "GGGGG" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "FFFFF" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRAG" Or UCase(Trim(compcode)) = "SRR98" Or UCase(Trim(compcode)) = "SRR90" Or UCase(Trim(compcode)) = "SRR91" Or UCase(Trim(compcode)) = "SRR92" Or UCase(Trim(compcode)) = "SRRAC" Or UCase(Trim(compcode)) = "SRRAD" Or UCase(Trim(compcode)) = "SRRAE" Or UCase(Trim(compcode)) = "SRRAV" Or UCase(Trim(compcode)) = "SRRA9" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "GIRIS" Then
            pstr(1) = LSet("Tin No: 33172842098", 20)

        Else
            pstr(1) = LSet("", 20)
        End If
        PrintLine(1, Chr(18) & pstr(0) & pstr(1))
        SM = IIf(Trim(area) = "", "", area + ", ") & city

        pstr(0) = LSet(SM, 26)
        pstr(1) = LSet("Date  : " & Format(billdate, "dd/MMM/yyyy"), 20)
        PrintLine(1, pstr(0) & pstr(1))
        pstr(0) = LSet("PHONE: " & phone, 26)
        pstr(1) = LSet("Billno: " & Trim(BillNou), 20)
        PrintLine(1, pstr(0) & pstr(1))
        Customer = ""
        ' The customer is found through the first matching HARV Outstanding row, named with the
        ' TRANDB prefix because this query runs on MainCon; single quotes in Branch are doubled so
        ' they stay inside the literal.
        Rx = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where isnull(S.Flag,'') in('HARV') and refno=" & Val(Refno) & " and RecIssNo=" & Val(BillNou) & " and yearcontrol='" & Replace(Trim(Branch), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & billdate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        ' With no customer row the whole block is skipped and Customer stays empty, so the later
        ' "M/s. " line prints with no name.
        If Rx.Read = True Then
            SM = "----------------------------------------------"
            PrintLine(1, SM)
            SM = Rx!cuscode & ""
            If Trim(SM) <> "" Then
                ' Val turns the code into a number, so "00123" prints as 123.
                SM = LSet(Val(Trim(SM)), 46)
                PrintLine(1, SM)
            End If
            SM = Rx!cusname & ""
            If Trim(SM) <> "" Then
                SM = LSet(Trim(SM), 46)
                ' The padded name is kept for the "M/s." line in the settlement text.
                Customer = SM
                PrintLine(1, SM)
            End If
            SM = Rx!doorno & " " & Rx!add1 & ""
            If Trim(SM) <> "" Then
                SM = LSet(Trim(SM), 46)
                PrintLine(1, SM)
            End If
            SM = Rx!add2 & ""
            If Trim(SM) <> "" Then
                SM = LSet(Trim(SM), 46)
                PrintLine(1, SM)
            End If
            SM = Rx!add3 & ""
            If Trim(SM) <> "" Then
                SM = LSet(Trim(SM), 46)
                PrintLine(1, SM)
            End If
            SM = Rx!area & ""
            If Trim(SM) <> "" Then
                SM = LSet(Trim(SM), 46)
                PrintLine(1, SM)
            End If
            SM = Rx!city & IIf(Trim(Rx!pincode & "") = "", "", "-") & Rx!pincode & ""
            If Trim(SM) <> "" Then
                SM = LSet(Trim(SM), 46)
                PrintLine(1, SM)
            End If
            SM = Rx!phone & " " & Rx!cell & ""
            If Trim(SM) <> "" Then
                SM = LSet(Trim(SM), 46)
                PrintLine(1, SM)
            End If
        End If
        ' The reader is closed before Rx is reassigned to the next query.
        Rx.Close()
        SM = "----------------------------------------------"
        PrintLine(1, SM)
        Rx = SKDATA("Select * from Collection S where refno=" & Val(Refno) & " and RecIssNo=" & Val(BillNou) & " and yearcontrol='" & Replace(Trim(Branch), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & billdate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)
        ' A Collection row flagged R means CARD, else one flagged Q means CHEQUE, else CASH; card
        ' therefore wins when both flags exist.
        If Rx.Read = True Then

            PayCash = "CARD"
            Rx.Close()
        Else
            Rx.Close()
            Rx = SKDATA("Select * from Collection S where refno=" & Val(Refno) & " and RecIssNo=" & Val(BillNou) & " and yearcontrol='" & Replace(Trim(Branch), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & billdate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)
            If Rx.Read = True Then
                PayCash = "CHEQUE"
                Rx.Close()
            Else
                Rx.Close()
                PayCash = "CASH"
            End If
        End If


        Rx = SKDATA("Select *  from Outstanding S where isnull(S.Flag,'') in('HARV') and refno=" & Val(Refno) & " and RecIssNo=" & Val(BillNou) & " and yearcontrol='" & Replace(Trim(Branch), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & billdate.ToString("dd/MMM/yyyy") & "' and RecIss='I' ", TranCon)
        ' Any matching row with RecIss 'I' makes the heading PAYMENT, otherwise RECEIPT.
        If Rx.Read = True Then
            SM = "PAYMENT"

        Else
            SM = "RECEIPT"
        End If
        Rx.Close()


        ' Both headings are 7 characters: (46-7)/2 = 19.5, which Format "0" rounds to 20 leading
        ' spaces.
        SM = Space(Format((46 - Len(SM)) / 2, "0")) & SM
        PrintLine(1, SM)
        SM = "----------------------------------------------"
        PrintLine(1, SM)

        R = 0
        amt = 0
        abx = 0
        aby = 0
        ' Amount nets R rows as positive and all others as negative per Remarks group; Discount
        ' nets the LS-flagged Collection rows for the same keys the same way.
        Rx = SKDATA("Select Remarks,sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(Refno) & " and RecIssNo=" & Val(BillNou) & " and yearcontrol='" & Replace(Trim(Branch), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & billdate.ToString("dd/MMM/yyyy") & "' ) Discount  from Outstanding S where isnull(S.Flag,'') in('HARV') and refno=" & Val(Refno) & " and RecIssNo=" & Val(BillNou) & " and yearcontrol='" & Replace(Trim(Branch), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & billdate.ToString("dd/MMM/yyyy") & "' Group by Remarks ", TranCon)
        If Rx.Read = True Then
            ' For example, Amount 1000 and Discount 50 give 1050, printed as "Received Rs 1050.00
            ' /-"; a negative sum prints a "Paid" line instead.
            SM = (Val(Rx!Amount & "") + Val(Rx!Discount & ""))
            aby = Val(Rx!discount & "")
            If Val(SM) < 0 Then
                SM = "Paid Rs " & Format(Val(SM), "0.00") & " /-"
            Else
                SM = "Received Rs " & Format(Val(SM), "0.00") & " /-"

            End If
            PrintLine(1, SM)
            SM = (Val(Rx!Amount & "") + Val(Rx!Discount & ""))

            If Val(SM) < 0 Then
                ' The sign is dropped so the words describe the size of the amount.
                SM = Val(SM) * -1
            End If
            SM = "(" & SKPer.NoToWord(Val(SM)) & ")"
            ' Words longer than 46 characters are split across two lines, and anything past 92
            ' characters is not printed.
            If Len(Trim(SM)) > 46 Then
                PrintLine(1, Mid(Trim(SM), 1, 46))
                PrintLine(1, Mid(Trim(SM), 47, 46))
            Else
                PrintLine(1, SM)
            End If
            SM = "by " & PayCash & " from "
            PrintLine(1, SM)
            PrintLine(1, "M/s. " & Customer)

            ' Only the first Remarks group returned is read, so its remark is the only one shown.
            If Trim(Rx!Remarks & "") <> "" Then
                PrintLine(1, Trim(Rx!Remarks & ""))
            End If

            SM = "towards settlement of"
            PrintLine(1, SM)

            pstr(0) = LSet("Sno.", 5)
            pstr(1) = LSet("BillNo", 14)

            pstr(2) = LSet("Date", 12)

            pstr(3) = RSet("Amount", 15)


            SM = "----------------------------------------------"
            PrintLine(1, SM)
            PrintLine(1, pstr(0) & pstr(1) & pstr(2) & pstr(3))
            SM = "----------------------------------------------"
            PrintLine(1, SM)

        Else
            ' With no matching rows the slip is left unfinished and no print happens; Finally
            ' still runs when Exit Sub leaves the Try.
            MsgBox("Invalid Entry")
            Rx.Close()
            FileClose(1)
            Exit Sub
        End If

        Rx.Close()
        ' RecIssNo1 is the RecIssNo of the latest non-deleted HARV row with the same BillNo, by
        ' Rdate, and it is what the BillNo column shows.
        Rx = SKDATA("Select (Select top 1 RecIssNo from outstanding where isnull(Flag,'') in('HARV') and isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate Desc) RecIssNo1,* from Outstanding S where isnull(S.Flag,'') in('HARV') and refno=" & Val(Refno) & " and RecIssNo=" & Val(BillNou) & " and yearcontrol='" & Replace(Trim(Branch), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & billdate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        R = 0
        Do Until Rx.Read = False
            R = R + 1


            ' R numbers the detail rows from 1.
            pstr(0) = LSet(R, 5)
            SM = ""
            If Rx!RecIssNo1 Is DBNull.Value = False Then
                SM = Rx!RecIssNo1 & ""
            End If
            pstr(1) = LSet(Trim(SM), 14)
            SM = ""
            If Rx!BillDate Is DBNull.Value = False Then
                SM = Format(Rx!BillDate, "dd/MMM/yyyy")
            End If
            pstr(2) = LSet(Trim(SM), 12)
            SM = ""
            If Rx!Amount Is DBNull.Value = False Then
                SM = Rx!Amount & ""
            End If
            ' R rows stay positive and every other RecIss is negated, so an issued amount of 200
            ' prints as -200.00.
            If UCase(Trim(Rx!RecIss & "")) = "R" Then
            Else
                SM = Val(SM) * -1

            End If

            pstr(3) = RSet(Format(Val(SM), "0.00"), 15)
            ' amt adds up the signed values for the Total line.
            amt = amt + Val(SM)
            SM = ""
            PrintLine(1, pstr(0) & pstr(1) & pstr(2) & pstr(3))

        Loop
        Rx.Close()

        SM = "----------------------------------------------"
        PrintLine(1, SM)
        pstr(0) = LSet("", 5)
        pstr(1) = LSet("Total", 14)
        pstr(2) = LSet("", 12)
        pstr(3) = RSet(Format(Val(amt), "0.00"), 15)
        SM = ""
        PrintLine(1, pstr(0) & pstr(1) & pstr(2) & pstr(3))


        ' The discount and received lines appear only when the netted discount is not zero.
        If Val(aby) <> 0 Then
            pstr(0) = LSet("", 5)
            pstr(1) = LSet("Discount", 14)
            pstr(2) = LSet("", 12)
            pstr(3) = RSet(Format(Val(aby), "0.00"), 15)
            SM = ""
            PrintLine(1, pstr(0) & pstr(1) & pstr(2) & pstr(3))
            SM = "----------------------------------------------"
            PrintLine(1, SM)
            pstr(0) = LSet("", 5)
            pstr(1) = LSet("Received", 14)
            pstr(2) = LSet("", 12)
            ' For example, a total of 1000 plus a discount of 50 prints Received 1050.00, matching
            ' the headline amount.
            pstr(3) = RSet(Format(Val(amt) + Val(aby), "0.00"), 15)
            SM = ""
            PrintLine(1, pstr(0) & pstr(1) & pstr(2) & pstr(3))
        End If


        SM = "----------------------------------------------"
        PrintLine(1, SM)
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, "Customer Signature      Cashier's Signature ")

        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        ' ESC i is the ESC/POS paper-cut command.
        PrintLine(1, Chr(27) & "i")

        Finally
            ' The slip file is closed on every path out of the Try, including errors and the early
            ' exit.
            FileClose(1)
        End Try
        ' The batch file is written only when it is missing, so an existing one is used as it is.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' The batch types the slip to the PRN device and then exits.
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
Tryprinting:

        ' Shell does not wait for the batch to finish; each repeat reruns it on the same unchanged
        ' slip file.
        Shell("""" & SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus, False)
        ' The default button is No, so pressing Enter stops further copies.
        If MsgBox("Do You Want Another Print", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "J.Smith") = MsgBoxResult.Yes Then GoTo Tryprinting

    End Sub

End Class
