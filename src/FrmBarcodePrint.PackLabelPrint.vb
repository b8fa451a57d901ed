' Builds label-printer command scripts from the pack-label text boxes and sends them to the
' printer through a batch file. CmdPPrint_Click checks the copy count and writes BarCode.Txt in
' the conset.SKCurDir folder, using one of two layouts chosen by TxtPrintFormat. It then creates
' BarCode.Bat if that file is missing and runs it. CmdRefresh_Click refills the fixed label text
' with sample values for the same two layouts, so the format box should be set before refreshing
' and printing. Both files use file number 1, and each is closed before the next one is opened.
Option Strict On
Option Explicit On

Partial Public Class FrmBarcodePrint
    Inherits System.Windows.Forms.Form

    Private Sub CmdPPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPPrint.Click

        ' Val yields 0 for empty or non-numeric text, so blank, text or negative counts all stop
        ' here, while "3 pcs" gives 3 and passes.
        If Val(TxtPNoOfPrint.Text) <= 0 Then
            MsgBox("Invalid No of Print")
            Exit Sub
        End If

        ' Only exactly 2 picks this layout; any other value, blank included, falls through to the
        ' second layout.
        If Val(TxtPrintFormat.Text) = 2 Then

            ' OpenMode.Output truncates any earlier script, so each click writes only the current
            ' label.
            FileOpen(1, conset.SKCurDir & "\BarCode.Txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))

            ' Setup shared by both layouts: a 105 by 75 mm label with a 2 mm gap, then CLS clears
            ' the image buffer before the fields are placed.
            PrintLine(1, "SIZE 105 mm,75mm")
            PrintLine(1, "GAP 2 mm, 0 mm")
            PrintLine(1, "SPEED 4")
            PrintLine(1, "DENSITY 14")
            PrintLine(1, "DIRECTION 1,0")
            PrintLine(1, "REFERENCE 0,0")
            PrintLine(1, "OFFSET 00 mm")
            PrintLine(1, "SET PEEL OFF")
            PrintLine(1, "SET CUTTER OFF")
            PrintLine(1, "SET STRIPER ON")
            PrintLine(1, "CLS")
            ' Each field is a TEXT command at x,y with the box text placed between doubled quotes,
            ' which VB writes as a single quote character.
            PrintLine(1, "TEXT 025,025,""ROMAN.TTF"",0,1,10,""" & TxtPProName.Text & """")
            ' Trim strips the spaces used to pad the displayed barcode number, so the encoded data
            ' stays the bare digits while the TEXT line below prints the untrimmed copy.
            PrintLine(1, "BARCODE 050,060,""128M"",100,0,0,2,2,""" & Trim(TxtPBarcode.Text) & """")
            PrintLine(1, "TEXT 050,170,""ROMAN.TTF"",0,1,10,""" & TxtPBarcode.Text & """")
            PrintLine(1, "TEXT 025,220,""ROMAN.TTF"",0,1,14,""PKD  : " & TxtPPacked.Text & """")
            PrintLine(1, "TEXT 025,260,""ROMAN.TTF"",0,1,14,""" & TxtPLotNo.Text & """")
            PrintLine(1, "TEXT 500,260,""ROMAN.TTF"",0,1,12,""NetWt :""")
            PrintLine(1, "TEXT 600,250,""ROMAN.TTF"",0,1,20,""" & TxtPNetWt.Text & """")
            PrintLine(1, "TEXT 025,300,""ROMAN.TTF"",0,1,14,""" & TxtPMrp.Text & """")
            PrintLine(1, "TEXT 025,350,""ROMAN.TTF"",0,1,8,""" & TxtPTax.Text & """")
            PrintLine(1, "TEXT 025,375,""ROMAN.TTF"",0,1,8,""" & TxtPBefore.Text & """")
            PrintLine(1, "TEXT 025,400,""ROMAN.TTF"",0,1,9,""" & TxtPProcessPacked.Text & """")
            PrintLine(1, "TEXT 400,400,""ROMAN.TTF"",0,1,10,""" & TxtPPCompName.Text & """")
            PrintLine(1, "TEXT 025,425,""ROMAN.TTF"",0,1,9,""" & TxtPCompAddress.Text & """")
            PrintLine(1, "TEXT 025,450,""ROMAN.TTF"",0,1,14,""" & TxtPFSSAINo.Text & """")
            PrintLine(1, "TEXT 025,500,""ROMAN.TTF"",0,1,8,""" & TxtPFeedBack.Text & """")
            PrintLine(1, "TEXT 025,525,""ROMAN.TTF"",0,1,8,""" & TxtPMarketerFSSAINo.Text & """")
            PrintLine(1, "TEXT 025,550,""ROMAN.TTF"",0,1,8,""" & TxtPMarketerEmail.Text & """")
            PrintLine(1, "TEXT 600,550,""ROMAN.TTF"",0,1,10,""" & TxtPRemarks.Text & """")
            ' The copy count is written as the number Val returns, so "5" gives PRINT 1,5.
            PrintLine(1, "PRINT 1," & Val(TxtPNoOfPrint.Text))
            FileClose(1)

        Else

            ' Same script file and setup commands as the format 2 branch.
            FileOpen(1, conset.SKCurDir & "\BarCode.Txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))

            PrintLine(1, "SIZE 105 mm,75mm")
            PrintLine(1, "GAP 2 mm, 0 mm")
            PrintLine(1, "SPEED 4")
            PrintLine(1, "DENSITY 14")
            PrintLine(1, "DIRECTION 1,0")
            PrintLine(1, "REFERENCE 0,0")
            PrintLine(1, "OFFSET 00 mm")
            PrintLine(1, "SET PEEL OFF")
            PrintLine(1, "SET CUTTER OFF")
            PrintLine(1, "SET STRIPER ON")
            PrintLine(1, "CLS")
            PrintLine(1, "TEXT 025,025,""ROMAN.TTF"",0,1,10,""" & TxtPProName.Text & """")
            ' The barcode starts further right (x 180) than in format 2 (x 50), and the net weight
            ' block moves up to x 600 near the top.
            PrintLine(1, "BARCODE 180,060,""128M"",100,0,0,2,2,""" & Trim(TxtPBarcode.Text) & """")
            PrintLine(1, "TEXT 025,170,""ROMAN.TTF"",0,1,10,""" & TxtPBarcode.Text & """")
            PrintLine(1, "TEXT 600,110,""ROMAN.TTF"",0,1,12,""NetWt :""")
            PrintLine(1, "TEXT 600,145,""ROMAN.TTF"",0,1,20,""" & TxtPNetWt.Text & """")
            PrintLine(1, "TEXT 025,220,""ROMAN.TTF"",0,1,10,""PKD:""")
            PrintLine(1, "TEXT 100,210,""ROMAN.TTF"",0,1,14,""" & TxtPPacked.Text & """")
            PrintLine(1, "TEXT 300,220,""ROMAN.TTF"",0,1,8,""" & TxtPBefore.Text & """")
            PrintLine(1, "TEXT 025,250,""ROMAN.TTF"",0,1,26,""" & TxtPMrp.Text & """")
            PrintLine(1, "TEXT 025,315,""ROMAN.TTF"",0,1,8,""" & TxtPTax.Text & """")
            PrintLine(1, "TEXT 475,315,""ROMAN.TTF"",0,1,10,""" & TxtPLotNo.Text & """")
            PrintLine(1, "TEXT 025,345,""ROMAN.TTF"",0,1,9,""" & TxtPProcessPacked.Text & """")
            PrintLine(1, "TEXT 025,370,""ROMAN.TTF"",0,1,10,""" & TxtPPCompName.Text & """")
            PrintLine(1, "TEXT 475,370,""ROMAN.TTF"",0,1,10,""" & TxtPFSSAINo.Text & """")
            PrintLine(1, "TEXT 025,400,""ROMAN.TTF"",0,1,9,""" & TxtPCompAddress.Text & """")
            ' Only this layout prints the Marketed-by name and address, which the format 2 refresh
            ' sets empty.
            PrintLine(1, "TEXT 025,425,""ROMAN.TTF"",0,1,9,""" & TxtPMarketed.Text & """")
            PrintLine(1, "TEXT 025,450,""ROMAN.TTF"",0,1,8,""" & TxtPMarketAddress.Text & """")
            PrintLine(1, "TEXT 025,475,""ROMAN.TTF"",0,1,8,""" & TxtPFeedBack.Text & """")
            PrintLine(1, "TEXT 025,500,""ROMAN.TTF"",0,1,8,""" & TxtPMarketerFSSAINo.Text & """")
            PrintLine(1, "TEXT 025,525,""ROMAN.TTF"",0,1,8,""" & TxtPMarketerEmail.Text & """")
            PrintLine(1, "TEXT 025,550,""ROMAN.TTF"",0,1,10,""" & TxtPRemarks.Text & """")
            PrintLine(1, "PRINT 1," & Val(TxtPNoOfPrint.Text))
            FileClose(1)

        End If

        ' Dir returns an empty string when the file is missing, so the batch file is written once
        ' and then reused; an existing one is never rewritten.
        If Dir(conset.SKCurDir & "\BarCode.Bat") = "" Then
            FileOpen(1, conset.SKCurDir & "\BarCode.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' The batch copies the script to the PRN device, the printer port, and then closes its
            ' console window.
            PrintLine(1, "type """ & conset.SKCurDir & "\BarCode.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If

        ' Wait is False, so the handler returns without waiting for the batch to finish; the
        ' timeout of -1 matters only when waiting.
        Shell("""" & conset.SKCurDir & "\BarCode.Bat""", AppWinStyle.MinimizedFocus, False, -1)

    End Sub

    ''' <summary>
    ''' Fills sample product, barcode and notice text to match the layout chosen in TxtPrintFormat;
    ''' packed date, net weight, MRP and the other boxes keep their contents.
    ''' </summary>
    Private Sub CmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRefresh.Click

        If Val(TxtPrintFormat.Text) = 2 Then
            TxtPProName.Text = "LOOSE PONNI BOILED RICE"
            TxtPBarcode.Text = "490201501"
            TxtPTax.Text = "(Incl.of all taxes) STORE IN A CLEAN, DRY & HYGIENIC PLACE"
            TxtPFeedBack.Text = "For Comments/Feedback/Complaints, Please write to the Customer"
            TxtPMarketerFSSAINo.Text = "Manager of the Marketer at the address given on the pack or Email to"
            TxtPMarketerEmail.Text = "CARE@EXAMPLEFOODS.EXAMPLE or call"
            TxtPRemarks.Text = "02200000000"
            TxtPLotNo.Text = "B.No  : 20/08/2018"
            TxtPMarketed.Text = ""
            TxtPMarketAddress.Text = ""
        Else
            ' Leading spaces push the product name and barcode number right in this layout's TEXT
            ' lines, which start at x 25; the barcode data itself is trimmed when printed.
            TxtPProName.Text = "                 LOOSE PONNI BOILED RICE"
            TxtPBarcode.Text = "                             490201501"
            TxtPTax.Text = "(Incl.of all taxes)"
            TxtPFeedBack.Text = "feedback / complaints please write to CUSTOMER MANAGER"
            TxtPMarketerFSSAINo.Text = "of the marketer at the address given on the pack or FSSAI NO : 00000000000000"
            TxtPMarketerEmail.Text = "email to care@examplefoods.example or cell +91-22-00000000"
            TxtPRemarks.Text = "(STORE IN A CLEAN, DRY & HYGIENIC PLACE)"
            TxtPMarketed.Text = "Marketed by:Example Foods Co., Unit No:1/2,Sample Estate"
            TxtPMarketAddress.Text = "Warehouse Road, Sample Town, Sample District-000 000."
            TxtPLotNo.Text = "Lot No : 20/08/2018"
        End If

    End Sub

    Private Sub TxtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSearch.KeyPress
        ' Marking every key press as handled discards typed characters, so the search box takes no
        ' text typed from the keyboard.
        e.Handled = True
    End Sub

    Private Sub DtpExpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpExpDate.ValueChanged

    End Sub

End Class
