' Builds a harvest sales slip as a 46-column text file and sends it to the printer, and handles
' keyboard flow for the cheque and branch fields. SalesPrint reads the bill keys from
' SupSalPrint.txt, looks up the customer and the signed amounts with matching queries, writes the
' slip to SupSales.txt, then makes sure a batch file exists and runs it for each confirmed print.
' RecPrint chooses among the print formats. File number 1 is reused for the input file, the slip
' and the batch file, so each FileOpen must come after the previous FileClose.
Imports System.Data.SqlClient
Partial Public Class FrmHarvestEntry
    Inherits System.Windows.Forms.Form

    Private R As Integer
    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on DtpChqdate_KeyDown can attach to it.
    ''' </summary>
    Friend WithEvents DtpChqdate As System.Windows.Forms.DateTimePicker

    Private Sub SalesPrint()
        Dim Amt As Double
        Dim D As Double
        Dim Gift As Double, Disc As Double
        Dim I As Integer
        Dim ADOR As SqlDataReader = Nothing
        Dim Sname As String
        Dim SidJCD As String
        Dim Street As String
        Dim ComName As String
        Dim BillNo As Double
        Dim BillDate As Date
        Dim ColName As String
        Dim Condition() As String
        Dim GrandTot As Double

        ComName = ""
        BillNo = 0
        Street = ""
        ColName = ""
        BillDate = Nothing
        ReDim Condition(10)
        GrandTot = 0
        Street = ""
        ColName = ""
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        I = 0
        Do While Not EOF(1)
            I = I + 1
            AP = LineInput(1)
            If I = 1 Then
                BillNo = Mid(AP, InStr(1, AP, ":") + 1)
            ElseIf I = 2 Then : D = Mid(AP, InStr(1, AP, ":") + 1)
            ElseIf I = 3 Then : Street = Mid(AP, InStr(1, AP, ":") + 1)
            ElseIf I = 4 Then : ColName = Mid(AP, InStr(1, AP, ":") + 1)
            ElseIf I = 5 Then : BillDate = CDate(Mid(AP, InStr(1, AP, ":") + 1)).ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Try
        ComName = Trim(COM)
        ' The company name is centred by padding 18 minus half its length. A 20-character name
        ' gets 8 spaces; a name of 36 characters or more gets no padding.
        PrintLine(1, Space(Format(Math.Max(0, 18 - (Len(Trim(ComName)) / 2)), "0")) & Chr(27) & "! " & Trim(ComName) & Chr(27) & "!" & Chr(2))
        ' Blank address parts are dropped together with their separator, so add1 "12 Main St" with
        ' a blank add2 gives "12 Main St, ".
        ComName = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        Condition(0) = LSet(ComName, 46)
        ' LSet pads or cuts the line to 46 characters, so the padding is never negative. A
        ' 20-character line gets (46-20)/2 = 13 leading spaces.
        PrintLine(1, Chr(27) & Chr(14) & Space(Format((46 - Len(Trim(Condition(0)))) / 2, "0")) & Trim(Condition(0)))
        ComName = IIf(Trim(area) = "", "", area & ", ") & city
        Condition(0) = LSet(ComName, 46)
        PrintLine(1, Space(Format((46 - Len(Trim(Condition(0)))) / 2, "0")) & Trim(Condition(0)))
        Condition(0) = LSet("PHONE: " & phone, 46)
        PrintLine(1, Space(Format((46 - Len(Trim(Condition(0)))) / 2, "0")) & Trim(Condition(0)))
        ' The printed bill number is D, not BillNo. The 26-column and 20-column fields plus the
        ' separating space make 47 characters.
        Condition(0) = LSet("Bill No : " & Trim(D), 26)
        Condition(1) = LSet("Date  : " & Format(BillDate, "dd/MMM/yyyy"), 20)
        PrintLine(1, Condition(0) & Space(1) & Condition(1))
        Sname = ""
        ' Takes the customer from the first HARV Outstanding row that matches all five keys and is
        ' not marked de='Y'. If no row matches, the whole customer block is left out.
        ADOR = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where isnull(S.Flag,'') in('HARV') and refno=" & Val(BillNo) & " and RecIssNo=" & Val(D) & " and yearcontrol='" & Replace(Trim(ColName), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        If ADOR.Read Then
            ComName = "----------------------------------------------"
            PrintLine(1, ComName)
            ComName = ADOR!EmployeeNo & ""
            If Not Trim(ComName) = "" Then
                ' Val drops leading zeros and any text after the digits, so "00123" prints as 123.
                ComName = LSet("Member No : " & Val(Trim(ComName)), 46)
                PrintLine(1, ComName)
            End If
            ComName = ADOR!cusname & ""
            If Not Trim(ComName) = "" Then
                ComName = LSet(Trim(ComName), 46) : Sname = ComName
                PrintLine(1, ComName)
            End If
            ComName = ADOR!doorno & " " & ADOR!add1 & ""
            If Not Trim(ComName) = "" Then
                ComName = LSet(Trim(ComName), 46)
                PrintLine(1, ComName)
            End If
            ComName = ADOR!add2 & ""
            If Not Trim(ComName) = "" Then
                ComName = LSet(Trim(ComName), 46)
                PrintLine(1, ComName)
            End If
            ComName = ADOR!add3 & ""
            If Not Trim(ComName) = "" Then
                ComName = LSet(Trim(ComName), 46)
                PrintLine(1, ComName)
            End If
            ComName = ADOR!area & ""
            If Not Trim(ComName) = "" Then
                ComName = LSet(Trim(ComName), 46)
                PrintLine(1, ComName)
            End If
            ' The hyphen is added only when pincode is not blank.
            ComName = ADOR!city & (IIf(Trim(ADOR!pincode & "") = "", "", "-")) & ADOR!pincode & ""
            If Not Trim(ComName) = "" Then
                ComName = LSet(Trim(ComName), 46)
                PrintLine(1, ComName)
            End If
            ComName = ADOR!phone & " " & ADOR!cell & ""
            If Not Trim(ComName) = "" Then
                ComName = LSet(Trim(ComName), 46)
                PrintLine(1, ComName)
            End If
        End If
        ADOR.Close()
        ComName = "----------------------------------------------"
        PrintLine(1, ComName)
        SidJCD = "HARVEST SALES"
        ComName = "HARVEST SALES"
        ComName = Space(Format(((46 - Len(ComName)) / 2), "0")) & ComName
        PrintLine(1, ComName)
        ComName = "----------------------------------------------"
        PrintLine(1, ComName)

        R = 0 : Amt = 0 : Gift = 0 : Disc = 0
        ' Amount is the signed total of HARV rows for each Remarks, where 'R' adds and any other
        ' value subtracts. Discount is the same signed total of LS rows in Collection with the
        ' same keys. Only the first group returned is printed.
        ADOR = SKDATA("Select Remarks,sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(BillNo) & " and RecIssNo=" & Val(D) & " and yearcontrol='" & Replace(Trim(ColName), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' ) Discount " & _
        " from Outstanding S where isnull(S.Flag,'') in('HARV') and refno=" & Val(BillNo) & " and RecIssNo=" & Val(D) & " and yearcontrol='" & Replace(Trim(ColName), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' group by Remarks ", TranCon)
        If ADOR.Read Then
            ' With Amount 500 and Discount -20 the line reads "Received Rs 480.00 /-". A negative
            ' net prints as "Rs -480.00 /-".
            ComName = Val(ADOR!Amount & "") + Val(ADOR!Discount & "")
            Disc = Val(ADOR!discount & "")
            If Val(ComName) < 0 Then
                ComName = "Rs " & Format(Val(ComName), "0.00") & " /-"
            Else
                ComName = "Received Rs " & Format(Val(ComName), "0.00") & " /-"
            End If
            If Not Trim(ADOR!Remarks & "") = "" Then
                PrintLine(1, Trim(ADOR!Remarks & ""))
                PrintLine(1, "")
            End If
            PrintLine(1, ComName)
            PrintLine(1, "")
            ' The sign is removed so that the words always describe the size of the amount.
            ComName = Val(ADOR!Amount & "") + Val(ADOR!Discount & "")
            If Val(ComName) < 0 Then
                ComName = Val(ComName) * -1
            End If
            ComName = "(" & SKPer.NoToWord(Val(ComName)) & ")"
            ' Long wording is split at 46 characters. Anything past 92 characters is not printed.
            If Len(Trim(ComName)) > 46 Then
                PrintLine(1, Mid(Trim(ComName), 1, 46))
                PrintLine(1, Mid(Trim(ComName), 47, 46))
            Else
                PrintLine(1, ComName)
            End If
        Else
            ' When no amount row is found, the routine leaves before the batch file and print
            ' prompt. The Finally block still runs.
            MsgBox("Invalid Entry")
            ADOR.Close() : FileClose(1) : Exit Sub
        End If
        ADOR.Close()
        ComName = "----------------------------------------------"
        PrintLine(1, ComName)
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, Chr(27) & "!" & Chr(14) & "Member's Signature    Authorised Signature " & Chr(27) & "!" & Chr(1))
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        ' The trailing lines pad the slip and end it with printer control characters.
        PrintLine(1, Chr(27) & "i")
        Finally
            ' Runs on the normal exit, on Exit Sub and on an exception, so the reader and the slip
            ' file are always released.
            If ADOR IsNot Nothing Then ADOR.Close()
            FileClose(1)
        End Try
        ' The batch file is written only when it does not already exist, so an existing copy is
        ' run unchanged. It copies SupSales.txt to the Prn device.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' The same slip can be printed again and again until the user answers No. No is the
        ' default button.
        Do While MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.Yes
            Call Shell("""" & SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus)
        Loop
    End Sub

    Private Sub RecPrint()
        ' A PrintFormat of 2 or 3 picks those layouts. Any other value, including text that Val
        ' turns into 0, prints the sales slip.
        If Val(PrintFormat) = 2 Then
            Call Print2()
        ElseIf Val(PrintFormat) = 3 Then
            Call Print3()
        Else
            Call SalesPrint()
        End If
    End Sub

    Private Sub TxtChqNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Enter
        Call BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE CHEQUE NO"
    End Sub

    Private Sub TxtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank cheque number skips the date and goes straight to remarks. When LstName has
            ' no items, the cheque date is reset to now before the date picker gets focus.
            If Trim(TxtChqNo.Text) <> "" Then
                If LstName.Items.Count < 1 Then DtpChqdate.Value = Now
                DtpChqdate.Focus()
            Else
                TxtRemarks.Focus()
            End If
        End If
    End Sub

    Private Sub DtpChqdate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqdate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        Call BackColorSk(sender, 1)
        ' The help text shows the keys that apply while the branch list has focus.
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
End Class
