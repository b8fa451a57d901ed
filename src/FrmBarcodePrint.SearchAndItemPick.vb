' Drives item lookup and label setup for a barcode print form. Typing in the search box fills a
' grid of matching active items. In the sub-product box, F1 loads every active sub-product as a
' "name`code" entry, and Enter parses the code back out of that text, reads the item and its
' latest active rate, and fills the barcode, label code, name and rate. Enter in the tag count
' then prints and sends focus back to the search box. The queries share MainForm.StrSql and
' MainForm.RSS, and each handler closes the shared connection before reopening it.
Partial Public Class FrmBarcodePrint
    Inherits System.Windows.Forms.Form

    Private Sub TxtSearch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.DtpTranDate.ShowCheckBox = False
            Me.DtpTranDate.Focus()
            Me.DtpTranDate.ShowCheckBox = True
            ' SendKeys.Send queues a Right arrow for whichever control has focus, so the key
            ' reaches the date picker after focus has moved there.
            SendKeys.Send("{Right}")
            Me.DtpTranDate.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ' The search list: items whose name starts with the text, or whose EAN is the text, with their active rates.
        If Trim(TxtSearch.Text) = "" Then DataSearch.Visible = False : Exit Sub
        ' The left join keeps items that have no active rate, with null rate columns. An item with
        ' several active rates appears once per rate. A null Active flag counts as active for both
        ' tables.
        Dim Da As New SqlClient.SqlDataAdapter("select S.SubProName,S.SubCode,S.ProCode,R.EanCode,R.MRP,R.SalRate from SubProduct S left join RateMaster R on R.SubCode=S.SubCode and isnull(R.Active,'')='Y' where isnull(S.Active,'')<>'N' and (S.SubProName like @Name or R.EanCode=@Ean or S.EanCode=@Ean) order by S.SubProName", MainStr)
        ' Only the name test gets a trailing %, so it matches by prefix: "SOA" finds "SOAP 100G".
        ' The EAN must equal the trimmed text exactly.
        Da.SelectCommand.Parameters.AddWithValue("@Name", Trim(TxtSearch.Text) & "%") : Da.SelectCommand.Parameters.AddWithValue("@Ean", Trim(TxtSearch.Text))
        Dim Tb As New DataTable : Da.Fill(Tb)
        ' Shown under the search box; no new-row line (Mono's grid keeps only that line when rebound after Enter on it).
        DataSearch.SetBounds(TxtSearch.Left, TxtSearch.Bottom, TxtSearch.Width, 120) : DataSearch.AllowUserToAddRows = False
        DataSearch.DataSource = Tb : DataSearch.Visible = Tb.Rows.Count > 0 : DataSearch.BringToFront()
    End Sub

    Private Sub CmbSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the number after the backtick. For "SOAP 100G`245", InStr finds the
            ' backtick, Mid takes "245" and Val gives 245. With no backtick, InStr returns 0, so
            ' Mid keeps the whole text and Val of a name that starts with letters gives 0, which
            ' is rejected here.
            If Val(Trim(Mid(Trim(cmbSubProduct.Text), InStr(Trim(cmbSubProduct.Text), "`") + 1))) = 0 Then
                MsgBox("SubProduct Name Invalid")
                cmbSubProduct.Focus()
            Else
                ' Tax is the PTax of the category of the item's product, taking the first row at
                ' each lookup step.
                MainForm.StrSql = New SqlClient.SqlCommand("select (select top 1 PTax from Category where categorycode=(select top 1 category from product where procode=s.procode)) Tax, * from SubProduct S where subcode=" & Val(Trim(Mid(Trim(cmbSubProduct.Text), InStr(Trim(cmbSubProduct.Text), "`") + 1))) & "", MainCon)
                ' The connection is shared, so it is closed before opening, so that Open does not
                ' fail on an already open connection.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read = False Then
                    MsgBox("SubProduct Name Invalid")
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    cmbSubProduct.Focus()
                    Exit Sub
                End If
                ' The tag count is cleared for each newly chosen item.
                TxtNo_Tags.Text = ""
                _c1BarCode.Text = Trim(MainForm.RSS.Item("SubCode") & "")
                ' For these company codes, an existing label code is kept. A blank one is filled
                ' from EanCode first and then SubCode. Every other company always gets the
                ' SubCode.
                If UCase(Trim(compcode)) = "SRRAC" Or UCase(Trim(compcode)) = "SRRAD" Or UCase(Trim(compcode)) = "SRRAE" Or UCase(Trim(compcode)) = "SRRAV" Then
                    If Trim(lblprocode.Text) = "" Then lblprocode.Text = Trim(MainForm.RSS.Item("EanCode") & "")
                    If Trim(lblprocode.Text) = "" Then lblprocode.Text = Trim(MainForm.RSS.Item("SubCode") & "")
                Else
                    lblprocode.Text = Trim(MainForm.RSS.Item("subcode") & "")
                End If
                ' LSet pads or cuts the name to 27 characters and Trim removes the padding, so the
                ' label name holds at most 27 characters.
                lblproname.Text = Trim(LSet(Trim((MainForm.RSS.Item("SubProName") & "")), 27))

                _c1BarCode.Visible = True 'barcode
                _c1BarCode.Refresh()
                ' The active rate with the highest Rno comes first. Its SalRate is shown with two
                ' decimals, so 12.5 becomes "12.50"; with no active rate, the box is blanked.
                MainForm.StrSql = New SqlClient.SqlCommand("select * from RateMaster where isnull(Active,'')='Y' and subcode=" & Val(Trim(Mid(Trim(cmbSubProduct.Text), InStr(Trim(cmbSubProduct.Text), "`") + 1))) & " Order by Rno Desc", MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read = True Then
                    TxtMRP.Text = Format(Val(MainForm.RSS.Item("SalRate") & ""), "0.00")
                Else
                    TxtMRP.Text = ""
                End If
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                DtpTranDate.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            With cmbSubProduct
                .Items.Clear()
                MainForm.StrSql = New SqlClient.SqlCommand("select *  from SubProduct where isnull(active,'')<>'N' order by SubProName", MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read = True
                    ' Each entry is built as "name`code", the format that the Enter branch parses.
                    .Items.Add(IIf(MainForm.RSS.Item("SubProName") & "" = "", "", Trim(MainForm.RSS.Item("SubProName") & "")) & "`" & IIf(MainForm.RSS.Item("SubCode") & "" = "", "", MainForm.RSS.Item("SubCode")))
                    R = R + 1
                Loop
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                ' R counts the loaded rows. When any exist, the first entry is preselected.
                If R > 0 Then
                    .Text = .Items.Item(0)
                    .Focus()
                Else
                    MsgBox("SubProduct Does't Exist")
                    cmbSubProduct.Focus()
                End If
            End With
        End If
    End Sub

    Private Sub TxtNo_Tags_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNo_Tags.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtNo_Tags_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNo_Tags.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter prints through the print button's handler, then returns focus to the search
            ' box for the next item.
            cmdPrint_Click(cmdPrint, SKClick)
            Me.TxtSearch.Focus()
        Else

        End If
    End Sub

    Private Sub TxtNo_Tags_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNo_Tags.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtNo_Tags_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNo_Tags.TextChanged

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MdiParent = MainForm
        ' The form becomes an MDI child of MainForm, which is shown so that the child has a
        ' visible parent.
        MainForm.Show()
    End Sub
End Class
