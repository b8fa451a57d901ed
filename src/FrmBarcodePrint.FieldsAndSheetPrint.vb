' FrmBarcodePrint: the handlers its controls are joined to that no piece held: focus colours, the
' expiry/rate labels, and the A4 sheet print (Button1, or Enter in TxtBarTagNo, the first free label).
Imports System.Data.SqlClient
Partial Public Class FrmBarcodePrint

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.Leave, CmbSubProduct.Leave, TxtMRP.Leave, TxtBarTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ' Joined, with nothing in the form's code for them to do.
    Private Sub NoAction(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.SelectedIndexChanged, CmbSubProduct.SelectedIndexChanged, TxtBarTagNo.TextChanged
    End Sub

    Private Sub DtpTranDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged
        lblPKD.Text = "PKD " & Format(DtpTranDate.Value, "dd/MM/yy")
    End Sub

    Private Sub DtpExpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpExpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            LblExpDate.Text = "EXP " & Format(DtpExpDate.Value, "dd/MM/yy")
            TxtMRP.Focus()
        End If
    End Sub

    Private Sub TxtMRP_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMRP.TextChanged
        lblRs.Text = "Rs." & Format(Val(TxtMRP.Text), "0.00")
    End Sub

    Private Sub TxtBarTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBarTagNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBarTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBarTagNo.KeyDown
        If e.KeyCode = Keys.Enter Then Button1_Click(Button1, SKClick)
    End Sub

    ' The A4 sheet (13 x 5 labels) from label TxtBarTagNo on; the item picked in CmbSubProduct is the record
    ' the per-record layout reads (TxtNo_Tags labels, its active rate and EAN, DtpExpDate when ticked).
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        StartTagPosition = IIf(Val(TxtBarTagNo.Text) >= 1 And Val(TxtBarTagNo.Text) <= 65, Val(TxtBarTagNo.Text), 1) : PrintF = False
        Dim Cmd As New SqlCommand("select top 1 @Pcs BarcodePcs,isnull(R.EanCode,S.EanCode) EanCode,S.SubProName,R.SalRate,(select top 1 Type from TagType where TagTypeCode=S.TagType) Brand,@Exp ExpDate from SubProduct S left join RateMaster R on R.SubCode=S.SubCode and isnull(R.Active,'')='Y' where S.SubCode=@SubCode order by R.Rno desc", MainCon)
        Cmd.Parameters.AddWithValue("@Pcs", Val(TxtNo_Tags.Text)) : Cmd.Parameters.AddWithValue("@SubCode", Val(Trim(Mid(Trim(CmbSubProduct.Text), InStr(Trim(CmbSubProduct.Text), "`") + 1))))
        Cmd.Parameters.Add("@Exp", SqlDbType.DateTime).Value = IIf(DtpExpDate.Checked, DtpExpDate.Value.Date, DBNull.Value)
        Reopen(MainCon) : RsBarCode = Cmd.ExecuteReader
        SKPrint.Print()
        RsBarCode.Close()
    End Sub
End Class
