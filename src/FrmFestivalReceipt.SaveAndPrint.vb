' Saving turns the chosen collection mode and amount into one payment row in LstAdd before calc
' and SAVE run, and RecPrint picks the receipt layout.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared

Partial Public Class FrmFestivalReceipt
    Inherits System.Windows.Forms.Form

    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click
        ' The payment line SAVE posts: cash against the CASHCODE account, the other modes against the bank's.
        Dim AcCode As Double = IIf(Trim(CboColl.Text) = "CASH", Val(SKPARAMCONTROL("CASHCODE", "PARAMLONG")), Val(Mid(CboBank.Text, InStr(CboBank.Text, "`") + 1)))
        ' A zero code stops the save before LstAdd is cleared; a bank's code is the number after
        ' the backtick in CboBank's text.
        If AcCode = 0 Then MsgBox(IIf(Trim(CboColl.Text) = "CASH", "Please Fill ParamControl Set CASHCODE Account Code", "Invalid Bank Name")) : Exit Sub
        LstAdd.Items.Clear()
        ' The mode letter is taken from "CRQO" by combo position, so index 2 gives "Q"; the cheque
        ' date stays blank without a cheque number.
        LstAdd.Items.Add("1").SubItems.AddRange({CStr(AcCode), CStr(Val(TxtAmount.Text)), Mid("CRQO", CboColl.SelectedIndex + 1, 1), "I", Trim(CboColl.Text), Trim(TxtRemarks.Text), Trim(TxtChqNo.Text), IIf(Trim(TxtChqNo.Text) = "", "", Format(DtpChqdate.Value, "dd/MMM/yyyy"))})
        calc()
        SAVE()
    End Sub
    Private Sub RecPrint()

        ' This company code wins over any PrintFormat value.
        If UCase(Trim(conset.compcode)) = "SRR50" Then
            SalesPrint13()
        ElseIf Val(conset.PrintFormat) = 2 Then
            Print2()
        ElseIf Val(conset.PrintFormat) = 3 Then
            Print3()
        Else
            SalesPrint()
        End If
    End Sub

End Class
