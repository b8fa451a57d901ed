' Runs the customer form's name search and drives the keyboard flow through the address fields.
' Typing four or more characters in TxtName runs a prefix search on the customer table and fills
' the cusflx list. It uses the shared MainForm.StrSql command, the MainForm.RSS reader, MainCon
' and the row counter r. Enter moves focus along a fixed chain of fields, and the area and city
' combos check the Params table to fill pincode and district. Enter and Leave handlers call
' BackColorSk with 1 and 0 to mark the focused field, and KeyPress handlers uppercase typed
' letters in the text fields.
Imports System.Data.SqlClient
Partial Public Class frmCustomerDob
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every keystroke in TxtName. Nothing happens while ad equals 7. Otherwise the result
    ''' list is shown at a fixed position and size before the length test, so it is visible even
    ''' when no new search runs.
    ''' </summary>
    Private Sub TxtName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.TextChanged

        If ad <> 7 Then
            With cusflx
                .Visible = True

                .Left = 35
                .Top = 150
                .Width = 900
                .Height = 460
                ' The trimmed text must be at least four characters. For example, "RAM" leaves the
                ' list as it was, neither cleared nor refreshed, while "RAMU" clears it and
                ' searches again.
                If Len(Trim(TxtName.Text)) >= 4 Then
                    ' Clear removes the columns as well as the items, which is why all eight
                    ' columns are added again on each search.
                    .Clear()
                    ' The first column holds Rno as each item's own text. Its width of 1 keeps it
                    ' practically hidden while the value stays readable from the item.
                    .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                    .Columns.Add("     Customer Name", 200, HorizontalAlignment.Left)
                    .Columns.Add("Mobile/Phone", 150, HorizontalAlignment.Left)
                    .Columns.Add("Sof", 125, HorizontalAlignment.Left)
                    .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                    .Columns.Add("     City", 145, HorizontalAlignment.Left)
                    .Columns.Add("Cuscode", 125, HorizontalAlignment.Left)
                    .Columns.Add("     Address", 145, HorizontalAlignment.Left)

                    ' With ChkDelete checked, the query also returns rows whose de flag is 'Y'.
                    ' When unchecked, isnull(de,'') <> 'Y' drops them, and a null de counts as not
                    ' deleted.
                    If ChkDelete.Checked = True Then
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            ' The search text is passed only as @Name and matched as a prefix on
                            ' cusname, Oper_ShName or cell; only the ORDER BY fragment is built
                            ' into the string. CusID is numeric only when Oper_ShName + 'e0'
                            ' parses as a number. For example, '123' gives 123, while 'AB12' gives
                            ' 9999999999. With ChkShNameAsc checked, numeric short names therefore
                            ' sort first by value and the others follow.
                            MainForm.StrSql = New SqlCommand("select distinct Sof,Add2,Add3,(case when ISNUMERIC(Oper_ShName + 'e0') = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) CusID,Oper_ShName,rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where (cusname like @Name + '%' or Oper_SHName like @Name + '%' or cell like @Name + '%') order by " & IIf(ChkShNameAsc.Checked = True, "CusId,Oper_ShName,CusNAme ", "cusname") & "", MainCon)
                        Else
                            MainForm.StrSql = New SqlCommand("select distinct Sof,Add2,Add3,(case when ISNUMERIC(Oper_ShName + 'e0') = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) CusID,Oper_ShName,rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where (cusname like @Name + '%' or Oper_SHName like @Name + '%' or cell like @Name + '%') order by " & IIf(ChkShNameAsc.Checked = True, "CusId,Oper_ShName,CusNAme ", "cusname") & "", MainCon)
                        End If
                    Else
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            MainForm.StrSql = New SqlCommand("select distinct Sof,Add2,Add3,(case when ISNUMERIC(Oper_ShName + 'e0') = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) CusID,Oper_ShName,rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where isnull(de,'')<>'Y' and (cusname like @Name + '%'  or Oper_SHName like @Name + '%' or cell like @Name + '%') order by " & IIf(ChkShNameAsc.Checked = True, "CusId,Oper_ShName,CusNAme ", "cusname") & "", MainCon)
                        Else
                            MainForm.StrSql = New SqlCommand("select distinct Sof,Add2,Add3,(case when ISNUMERIC(Oper_ShName + 'e0') = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) CusID,Oper_ShName,rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where isnull(de,'')<>'Y' and (cusname like @Name + '%'  or Oper_SHName like @Name + '%' or cell like @Name + '%') order by " & IIf(ChkShNameAsc.Checked = True, "CusId,Oper_ShName,CusNAme ", "cusname") & "", MainCon)
                        End If
                    End If
                    ' The value is the trimmed text. Any % or _ the user types still acts as a
                    ' LIKE wildcard, because '%' is appended in SQL.
                    MainForm.StrSql.Parameters.AddWithValue("@Name", Trim(TxtName.Text))
                    ' SqlConnection.Open throws if the connection is already open. Closing it
                    ' first lets each keystroke reopen the shared connection left open by the
                    ' previous search.
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader()
                    ' r is the index of the item just added, so the SubItems calls land on that
                    ' row. This depends on the Clear above, which restarts the indices at 0.
                    r = 0
                    While MainForm.RSS.Read
                        ' Appending "" turns a DBNull into an empty string, so the emptiness test
                        ' works for null columns. The same pattern is used for every field below.
                        .Items.Add(IIf(MainForm.RSS("Rno") & "" = "", "", MainForm.RSS("Rno")))
                        ' The number passed to SubItems.Add is only placeholder text and is
                        ' overwritten through .Text at once. Column order comes from the order of
                        ' these Add calls, not from the numbers.
                        .Items(r).SubItems.Add(0).Text = IIf(MainForm.RSS("CusName") & "" = "", "", MainForm.RSS("CusName"))
                        ' Cell comes first, then ", " and Phone only when Phone has a value. Cell
                        ' "9876543210" with Phone "0442" gives "9876543210, 0442". An empty cell
                        ' with that phone gives ", 0442".
                        .Items(r).SubItems.Add(1).Text = (IIf(MainForm.RSS("Cell") & "" = "", "", MainForm.RSS("Cell") & "") & IIf(MainForm.RSS("Phone") & "" = "", "", ", " & MainForm.RSS("Phone")))
                        .Items(r).SubItems.Add(2).Text = IIf(MainForm.RSS("Sof") & "" = "", "", MainForm.RSS("Sof"))
                        .Items(r).SubItems.Add(3).Text = IIf(MainForm.RSS("Area") & "" = "", "", MainForm.RSS("Area"))
                        .Items(r).SubItems.Add(4).Text = IIf(MainForm.RSS("City") & "" = "", "", MainForm.RSS("City"))
                        .Items(r).SubItems.Add(5).Text = IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode"))
                        ' Only DoorNo gets a ", " after it. Add1, Add2 and Add3 are joined with no
                        ' separator, so "12", "MAIN RD" and "NEAR PARK" show as "12, MAIN RDNEAR
                        ' PARK".
                        .Items(r).SubItems.Add(6).Text = IIf(MainForm.RSS("DoorNo") & "" = "", "", MainForm.RSS("DoorNo") & ", ") & IIf(MainForm.RSS("Add1") & "" = "", "", MainForm.RSS("Add1")) & IIf(MainForm.RSS("Add2") & "" = "", "", MainForm.RSS("Add2")) & IIf(MainForm.RSS("Add3") & "" = "", "", MainForm.RSS("Add3"))
                        r = r + 1
                    End While
                    ' Only the reader is closed. The connection stays open until the next search
                    ' closes it at the check above.
                    MainForm.RSS.Close()
                End If
            End With
        End If

    End Sub
    ''' <summary>
    ''' Leave handlers pass 0 and Enter handlers pass 1 to BackColorSk. The same pairing repeats for
    ''' every field in this file.
    ''' </summary>
    Private Sub TxtName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Leave
        BackColorSk(eventSender, 0)

    End Sub
    Private Sub TxtName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Enter
        BackColorSk(eventSender, 1)

    End Sub

    ''' <summary>
    ''' F1 calls cate with 1, and Enter moves on to cboAgent. Other keys are left to the combo.
    ''' </summary>
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        Dim x As Double
        If e.KeyCode = Keys.F1 Then
            x = 1
            cate(x)
        End If
        If e.KeyCode = Keys.Enter Then
            cboAgent.Focus()
        End If
    End Sub
    Private Sub TxtSo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtSo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData divided by &H10000 shifts the modifier flags down. Shift alone gives 1, Ctrl
        ' gives 2 and Alt gives 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' The Enter chains are TxtSo to CboArea, TxtCo to TxtDoorNo to TxtPanNo, TxtAddress1 to
        ' TxtAddress2, and TxtPincode to TxtPhone to TxtCellNo to CboSalutation.
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            CboArea.Focus()
        End If

    End Sub
    Private Sub TxtCo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtDoorNo.Focus()
        End If

    End Sub

    Private Sub TxtDoorNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDoorNo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtPanNo.Focus()
        End If

    End Sub

    Private Sub TxtAddress1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtAddress2.Focus()
        End If

    End Sub
    Private Sub CboArea_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboArea.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 replaces CboArea with the combo returned by AreaBox, focuses it, and sends F4 to
            ' drop its list open.
            CboArea = AreaBox(CboArea)
            CboArea.Focus()
            SendKeys.Send("{f4}")
        End If
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            ' A blank area skips the lookup, and focus still moves on.
            If Trim(CboArea.Text) <> "" Then
                Dim dr As SqlDataReader
                ' Quotes are doubled before the area is built into the SQL, so O'NEIL becomes
                ' 'O''NEIL'. Rows with Active set to 'N' are excluded, while a null Active counts
                ' as active.
                dr = SKDATA("select * from Params where isnull(area,'')='" & Replace(Trim(CboArea.Text), "'", "''") & "' and isnull(Active,'')<>'N' ", MainCon)
                ' Only the first matching Params row is read, and its PinCode fills TxtPincode.
                If dr.Read Then
                    TxtPincode.Text = Trim((dr("PinCode") & ""))
                Else
                    ' An unknown area shows a message and exits, so focus stays on CboArea instead
                    ' of moving to DtpChildDob.
                    MsgBox("Please Create Area in Area Master")
                    Exit Sub

                End If
            End If
            ' Calls chkSms's key handler directly, passing E1 cast to KeyEventArgs, before
            ' focusing the child date field.
            chkSms_KeyDown(chkSms, CType(E1, System.Windows.Forms.KeyEventArgs))
            DtpChildDob.Focus()
        ElseIf KeyCode = Keys.F3 Then
            ' F3 is tested only when Enter was not pressed. It sets CustSearch to "CUSTOMERAREA",
            ' then closes and reshows frmarea and sets its label and title for area entry.
            CustSearch = "CUSTOMERAREA"
            frmarea.Close()
            frmarea.Show()
            frmarea.Label1.Text = "AREA"
            frmarea.Text = "AREA MASTER"
        End If
    End Sub

    Private Sub CboCity_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' F1 replaces CboCity with the combo from CityBox and drops it open, the same way the area
        ' combo works.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            CboCity = CityBox(CboCity)
            CboCity.Focus()
            SendKeys.Send("{f4}")
        End If

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            If Trim(CboCity.Text) <> "" Then
                Dim dr As SqlDataReader
                ' Same quote doubling and Active filter as the area lookup, matched on city. The
                ' District of the first matching row fills CboDistrict.
                dr = SKDATA("select * from Params where isnull(city,'')='" & Replace(Trim(CboCity.Text), "'", "''") & "' and isnull(Active,'')<>'N' ", MainCon)
                If dr.Read Then
                    CboDistrict.Text = Trim((dr("District") & ""))
                Else
                    ' An unknown city shows a message and exits before focus moves to CboTaluca.
                    MsgBox("Please Create City in City Master")
                    Exit Sub

                End If
            End If
            CboTaluca.Focus()
        ElseIf KeyCode = Keys.F3 Then
            ' Uses the same frmarea form as the area field but sets CustSearch to "CUSTOMERCITY",
            ' with a city label and title.
            CustSearch = "CUSTOMERCITY"
            frmarea.Close()
            frmarea.Show()
            frmarea.Label1.Text = "CITY"
            frmarea.Text = "CITY MASTER"
        End If
    End Sub
    Private Sub txtPincode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPincode.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtPhone.Focus()
        End If
    End Sub


    Private Sub TxtcellNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCellNo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Enter hides the search list before validating the number.
            cusflx.Visible = False
            ' The trimmed number must have at least 10 characters. "98765" shows the message and
            ' keeps focus, while "9876543210" passes to CboSalutation.
            If Len(Trim(TxtCellNo.Text)) < 10 Then MsgBox("Invalid CellNo") : TxtCellNo.Focus() : Exit Sub
            CboSalutation.Focus()
        Else
            ' Down arrow moves focus into the search list so a listed customer can be picked from
            ' the keyboard.
            If eventArgs.KeyCode = Keys.Down Then
                cusflx.Focus()
            End If
        End If
    End Sub
    Private Sub TxtPhone_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPhone.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtCellNo.Focus()
        End If
    End Sub
    Private Sub TxtSo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSo.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtSo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSo.Enter
        BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtCo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtCo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Enter
        BackColorSk(eventSender, 1)
    End Sub


    Private Sub TxtDoorNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtDoorNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtAddress1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtPincode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtPincode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Enter
        BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtPhone_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtPhone_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtCellNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtCellNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub CboArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub CboArea_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Enter
        BackColorSk(eventSender, 1)
        ' Entering any of the three combos sends F4, which opens its dropdown as soon as it gets
        ' focus.
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboCity_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub CboCity_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Enter
        BackColorSk(eventSender, 1)
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboCategory_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub CboCategory_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(eventSender, 1)
        SendKeys.Send("{f4}")
    End Sub

    Private Sub TxtSo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSo.KeyPress
        ' Replaces the typed character with its uppercase form, so 'a' is entered as 'A'. TxtName,
        ' TxtCo, TxtDoorNo and TxtAddress1 do the same, so search text and stored fields are
        ' uppercase.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtName.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtCo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCo.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtDoorNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDoorNo.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtAddress1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress1.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtPincode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPincode.KeyPress
        ' Unlike the other text fields, the pincode character is passed back without UCase.
        e.KeyChar = (Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub DtpWeddingDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpWeddingDate.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub DtpWeddingDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpWeddingDate.GotFocus
        ' Puts the selection at position 0 each time the control gets focus.
        DtpWeddingDate.SelectionStart = 0

    End Sub
End Class
