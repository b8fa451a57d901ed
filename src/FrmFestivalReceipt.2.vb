Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared

Partial Public Class FrmFestivalReceipt
    Inherits System.Windows.Forms.Form

    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click


    End Sub
    Private Sub RecPrint()

        ' Checked before the format number, so this company always gets its own layout, ignoring
        ' case and spaces.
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
