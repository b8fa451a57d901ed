' Validates the harvest entry before saving, and builds and sends a plain-text outstanding
' statement for the selected party to the printer. OutPrint writes company and customer headers
' into OutStandPrint.txt, then two passes over the Msf grid: amounts in column 3 with their total,
' then amounts in column 4 with theirs. A balance line follows, and a batch file copies the text
' file to the printer. Both parts read Msf rows from index 1, so row 0 is treated as the header
' row.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmHarvestEntry
    Inherits System.Windows.Forms.Form

    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' A "CASH" party needs a CmbCash entry, and any other party needs a tally name. After that,
    ''' every grid row must have a value in column 7. The first blank row shows a message, hides the
    ''' Edit and Delete buttons and stops the handler.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If CmbParty.Text = "CASH" Then
            If CmbCash.Text = "" Then
                MsgBox("Enter Cash")
                Me.CmbCash.Focus()
                Exit Sub
            End If
        ElseIf CmbTally.Text = "" Then
            MsgBox("Select Tally Name")
            Me.CmbTally.Focus()
            Exit Sub
        End If
        Dim i As Integer
        If Me.Msf.Rows.Count > 1 Then
            For i = 1 To Me.Msf.Rows.Count - 1
                Msf.Row = i
                If Me.Msf.Item(i, 7) = "" Then
                    MsgBox("Search Grid Blank", MsgBoxStyle.Information)
                    CmdEdit.Visible = False
                    CmdDelete.Visible = False
                    Exit Sub
                End If
            Next
        End If
    End Sub



    Private Sub OutPrint()

        Dim SK_tPrint As String = ""
        Dim l As Integer
        Dim j As String()
        ReDim j(5)
        Dim p As Double, amt As Double
        Dim dr As SqlDataReader

        dr = Nothing
        ' File number 1 is reused for the batch file further down, so the Finally block must close
        ' it before that second FileOpen.
        FileOpen(1, conset.SKCurDir + "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Try
        ' Centres the company name on a width of 48 by padding 24 minus half its length. A
        ' 10-character name gets 19 spaces. Math.Max stops names longer than 48 characters from
        ' giving a negative count. The name is wrapped in control sequences that begin with
        ' Chr(27).
        SK_tPrint = conset.COM : PrintLine(1, Space(Format(Math.Max(0, 24 - Len(Trim$(SK_tPrint)) / 2), "0")) + Chr(27) + "!" & Space(1) & (Trim$(SK_tPrint) + Chr(27) & "!" & Chr(2)))
        SK_tPrint = IIf(Trim(conset.add1) = "", "", conset.add1 + ", ") & IIf(Trim(conset.add2) = "", "", conset.add2 + ",")
        j(0) = LSet(SK_tPrint, 40) : j(1) = LSet("Tin No: " + "12345678901", 25)
        PrintLine(1, Chr(27) & Chr(14) & j(0) & Space(1) & j(1))
        SK_tPrint = IIf(Trim(conset.area) = "", "", conset.area + ", ") & (conset.city)
        j(0) = LSet(SK_tPrint, 40) : j(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 25)
        PrintLine(1, j(0) & Space(1) & j(1))
        j(0) = LSet("PHONE: " & conset.phone, 40) : j(1) = LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 25)
        PrintLine(1, j(0) & Space(1) & j(1))
        ' The customer code is the number after the first backtick (Chr(96)) in the party text, so
        ' "ABC`105" looks up CusCode 105. With no backtick, InStr returns 0 and Val reads the
        ' whole text instead.
        dr = conset.SKDATA("Select * from customer where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), Chr(96)) + 1))), conset.MainCon)
        If dr.Read Then
            SK_tPrint = "------------------------------------------------------------------" : PrintLine(1, SK_tPrint)
            ' Each customer field prints only when it is not blank, so missing address parts leave
            ' no empty lines. Each printed line is padded or cut to 65 characters.
            SK_tPrint = dr("cuscode") & "" : If Trim(SK_tPrint) <> "" Then SK_tPrint = LSet(Trim(SK_tPrint), 65) : PrintLine(1, SK_tPrint)
            SK_tPrint = dr("cusname") & "" : If Trim(SK_tPrint) <> "" Then SK_tPrint = LSet(Trim(SK_tPrint), 65) : PrintLine(1, SK_tPrint)
            SK_tPrint = dr("doorno") & " " & dr("add1") & "" : If Trim(SK_tPrint) <> "" Then SK_tPrint = LSet(Trim(SK_tPrint), 65) : PrintLine(1, SK_tPrint)
            SK_tPrint = dr("add2") & "" : If Trim(SK_tPrint) <> "" Then SK_tPrint = LSet(Trim(SK_tPrint), 65) : PrintLine(1, SK_tPrint)
            SK_tPrint = dr("add3") & "" : If Trim(SK_tPrint) <> "" Then SK_tPrint = LSet(Trim(SK_tPrint), 65) : PrintLine(1, SK_tPrint)
            SK_tPrint = dr("area") & "" : If Trim(SK_tPrint) <> "" Then SK_tPrint = LSet(Trim(SK_tPrint), 65) : PrintLine(1, SK_tPrint)
            SK_tPrint = dr("city") & " " & dr("pincode") & "" : If Trim(SK_tPrint) <> "" Then SK_tPrint = LSet(Trim(SK_tPrint), 65) : PrintLine(1, SK_tPrint)
            SK_tPrint = dr("phone") & " " & dr("cell") & "" : If Trim(SK_tPrint) <> "" Then SK_tPrint = LSet(Trim(SK_tPrint), 65) : PrintLine(1, SK_tPrint)
        End If

        dr.Close()

        SK_tPrint = "------------------------------------------------------------------" : PrintLine(1, SK_tPrint)
        ' The title is centred within 66 columns. The detail columns that follow (14+11+24+1+16)
        ' also add up to 66.
        SK_tPrint = "OutStanding Print" : SK_tPrint = Space(Format((66 - Len(SK_tPrint)) / 2, "0")) & SK_tPrint : PrintLine(1, SK_tPrint)
        SK_tPrint = "------------------------------------------------------------------" : PrintLine(1, SK_tPrint)
        j(0) = LSet("Date", 14) : j(1) = LSet("BillNo", 11) : j(2) = LSet("Details", 24) : j(3) = RSet("", 1) : j(4) = RSet("Amount", 16)
        SK_tPrint = j(0) & j(1) & j(2) & j(3) & j(4) : PrintLine(1, SK_tPrint)
        SK_tPrint = "------------------------------------------------------------------" : PrintLine(1, SK_tPrint)
        ' p sums column 3 of the first pass and amt sums column 4 of the second. Both start at
        ' zero, so a grid with no data rows prints no totals and no balance.
        l = 0 : amt = 0 : p = 0
        With Msf
            For l = 1 To (.Rows.Count - 1)
                j(0) = LSet(Trim(Msf.Item(l, 0)), 14)
                ' When the reference in column 7 has a dash, the bill number is the part before
                ' the first dash, starting at its 8th character. "ABCDEFG42-1" gives "42". Without
                ' a dash, the whole reference is used.
                If InStr(Trim(Msf.Item(l, 7)), "-") > 0 Then
                    j(1) = LSet(Trim(Mid(Mid(Trim(Msf.Item(l, 7)), 1, InStr(Trim(Msf.Item(l, 7)), "-") - 1), 8)), 11)
                Else
                    j(1) = LSet(Trim(Msf.Item(l, 7)), 11)
                End If
                ' Only rows with a nonzero column 3 are listed. The first two letters of the
                ' reference choose the label, and unknown prefixes print as the prefix itself. The
                ' amount is printed as the cell's own text, while the total is formatted to two
                ' decimals.
                If Val(Trim(Msf.Item(l, 3))) <> 0 Then
                    If UCase((Trim(Mid(Trim(Msf.Item(l, 7)), 1, 2)))) = "SA" Then
                        j(2) = LSet("SALES", 24)
                    ElseIf UCase((Trim(Mid(Trim(Msf.Item(l, 7)), 1, 2)))) = "SR" Then
                        j(2) = LSet("SALES RETURN", 24)
                    ElseIf UCase((Trim(Mid(Trim(Msf.Item(l, 7)), 1, 2)))) = "PU" Then
                        j(2) = LSet("PURCHASE", 24)
                    ElseIf UCase((Trim(Mid(Trim(Msf.Item(l, 7)), 1, 2)))) = "PR" Then
                        j(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        j(2) = LSet((UCase((Trim(Mid(Trim(Msf.Item(l, 7)), 1, 2))))), 24)
                    End If
                    p = p + Val(Trim(Msf.Item(l, 3)))
                    j(3) = RSet("", 1) : j(4) = RSet((Trim(Msf.Item(l, 3))), 16)
                    SK_tPrint = j(0) & j(1) & j(2) & j(3) & j(4) : PrintLine(1, SK_tPrint)
                End If
            Next
            If Val(p) <> 0 Then
                SK_tPrint = "------------------------------------------------------------------" : PrintLine(1, SK_tPrint)
                j(0) = LSet("Total Payment", 14) : j(1) = LSet("", 11) : j(2) = RSet("", 24) : j(3) = RSet("", 1) : j(4) = RSet(Format(Val(p), "0.00"), 16)
                SK_tPrint = j(0) & j(1) & j(2) & j(3) & j(4) : PrintLine(1, SK_tPrint)
                SK_tPrint = "------------------------------------------------------------------" : PrintLine(1, SK_tPrint)
                PrintLine(1, "")
            End If

            ' This second pass repeats the first one for column 4. Here the SA and PU prefixes are
            ' labelled RECEIPT and PAYMENT instead of SALES and PURCHASE.
            For l = 1 To (.Rows.Count - 1)
                j(0) = LSet(Trim(Msf.Item(l, 0)), 14)
                If InStr(Trim(Msf.Item(l, 7)), "-") > 0 Then
                    j(1) = LSet(Trim(Mid(Mid(Trim(Msf.Item(l, 7)), 1, InStr(Trim(Msf.Item(l, 7)), "-") - 1), 8)), 11)
                Else
                    j(1) = LSet(Trim(Msf.Item(l, 7)), 11)
                End If
                If Val(Trim(Msf.Item(l, 4))) <> 0 Then
                    If UCase((Trim(Mid(Trim(Msf.Item(l, 7)), 1, 2)))) = "SA" Then
                        j(2) = LSet("RECEIPT", 24)
                    ElseIf UCase((Trim(Mid(Trim(Msf.Item(l, 7)), 1, 2)))) = "SR" Then
                        j(2) = LSet("SALES RETURN", 24)
                    ElseIf UCase((Trim(Mid(Trim(Msf.Item(l, 7)), 1, 2)))) = "PU" Then
                        j(2) = LSet("PAYMENT", 24)
                    ElseIf UCase((Trim(Mid(Trim(Msf.Item(l, 7)), 1, 2)))) = "PR" Then
                        j(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        j(2) = LSet((UCase((Trim(Mid(Trim(Msf.Item(l, 7)), 1, 2))))), 24)
                    End If
                    amt = amt + Val(Trim(Msf.Item(l, 4)))
                    j(3) = RSet("", 1) : j(4) = RSet((Trim(Msf.Item(l, 4))), 16)
                    SK_tPrint = j(0) & j(1) & j(2) & j(3) & j(4) : PrintLine(1, SK_tPrint)
                End If
            Next
            If Val(amt) <> 0 Then
                SK_tPrint = "------------------------------------------------------------------" : PrintLine(1, SK_tPrint)
                j(0) = LSet("Total Receipts", 14) : j(1) = LSet("", 11) : j(2) = RSet("", 24) : j(3) = RSet("", 1) : j(4) = RSet(Format(Val(amt), "0.00"), 16)
                SK_tPrint = j(0) & j(1) & j(2) & j(3) & j(4) : PrintLine(1, SK_tPrint)
                SK_tPrint = "------------------------------------------------------------------" : PrintLine(1, SK_tPrint)
            End If

        End With
        ' Balance is receipts minus payments. With p = 500 and amt = 300, it prints -200.00. It is
        ' left out when the two totals are equal.
        If Val(p) - Val(amt) <> 0 Then
            j(0) = LSet("Balance", 14) : j(1) = LSet("", 11) : j(2) = RSet("", 24) : j(3) = RSet("", 1) : j(4) = RSet(Format(Val(amt) - Val(p), "0.00"), 16)
            SK_tPrint = j(0) & j(1) & j(2) & j(3) & j(4) : PrintLine(1, SK_tPrint)
            SK_tPrint = "------------------------------------------------------------------" : PrintLine(1, SK_tPrint)
        End If
        ' Blank lines, a dot and a closing Chr(27) sequence end the print job.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) + "i")
        Finally
            FileClose(1)
        End Try
        ' The batch file is written only when it does not exist yet, so it keeps the SKCurDir path
        ' it was created with. It redirects the text file to Prn, and Shell runs it minimized.
        If Dir(conset.SKCurDir & "\OutStandPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\OutStandPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\OutStandPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        Shell("""" & conset.SKCurDir & "\OutStandPrint.Bat""", AppWinStyle.MinimizedFocus)
    End Sub

End Class
