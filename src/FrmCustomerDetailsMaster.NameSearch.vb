' Supports the customer master form's name search and keyboard entry for some address fields.
' Typing at least four characters in the name box fills the cusflx list with matching customers.
' Pressing Enter checks the customer table for an exact name match among rows whose de is not 'Y',
' then either warns or moves focus on; the next field depends on the company code. The handlers
' share MainForm.strsql as the command, MainForm.rss as the reader and MainCon as the connection,
' and each query closes and reopens that connection first. Enter in the other fields moves focus
' along a fixed order, and the area box also fills in the pincode.
Imports System.Data.SqlClient

Partial Public Class FrmCustomerDetailsMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On Enter, checks the typed name against existing customers before entry can continue. On
    ''' Down arrow, moves focus into the search list so a match can be picked with the keyboard.
    ''' </summary>
    Private Sub TxtName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank name becomes %% and is fully selected, so the next keystroke replaces it.
            ' The test below then skips %%, and no check or focus change happens.
            If Trim(TxtName.Text) = "" Then
                TxtName.Text = "%%"
                TxtName.SelectionStart = 0
                TxtName.SelectionLength = Len(TxtName.Text)
            End If

            ' Only a real name reaches the checks, and it is matched exactly after trimming. There
            ' are three branches. With duplicates allowed, the user may be asked to confirm.
            ' Otherwise, when ad is 1 any match blocks entry. For other values of ad, customer
            ' codes listed in Ecuscode are left out of the match.
            If Trim(TxtName.Text) <> "" And Trim(TxtName.Text) <> "%%" Then
                ' With duplicates allowed, a match raises the prompt only when ad equals 1. In
                ' every other case focus moves straight on, the same as when no match is found.
                If DublicateCusNameAllow = True Then
                    MainForm.rs = New DataTable
                    MainForm.strsql = New SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@cusname order by cusname", MainCon)
                    MainForm.strsql.Parameters.AddWithValue("@cusname", Trim(TxtName.Text))
                    ' The shared connection may still be open from an earlier query or reader, so
                    ' it is closed first. Calling Open on an already open SqlConnection throws.
                    If MainForm.strsql.Connection.State <> ConnectionState.Closed Then
                        MainForm.strsql.Connection.Close()
                    End If
                    MainForm.strsql.Connection.Open()
                    MainForm.strsql.ExecuteNonQuery()
                    MainForm.rss = MainForm.strsql.ExecuteReader()
                    If MainForm.rss.Read = True And ad = 1 Then
                        ' No leaves focus on the name so it can be changed. Yes accepts the
                        ' duplicate and continues exactly as the no-match path does.
                        If MsgBox("Party_Name Already Exists Are You Accept", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            cusflx.Visible = False
                            TxtName.Focus()
                        Else
                            cusflx.Visible = False
                            ' For these three company codes, the category is set to CBE CUSTOMER
                            ' and focus jumps to the cell number. All other codes go to CboSof.
                            If UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Then
                                CboCategory.Text = "CBE CUSTOMER"
                                TxtCellNo.Focus()
                            Else
                                CboSof.Focus()
                            End If
                        End If
                    Else
                        cusflx.Visible = False
                        If UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Then
                            CboCategory.Text = "CBE CUSTOMER"
                            TxtCellNo.Focus()
                        Else
                            CboSof.Focus()
                        End If
                    End If
                Else
                    If ad = 1 Then
                        MainForm.rs = New DataTable
                        MainForm.strsql = New SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@cusname order by cusname", MainCon)
                        MainForm.strsql.Parameters.AddWithValue("@cusname", Trim(TxtName.Text))
                        If MainForm.strsql.Connection.State <> ConnectionState.Closed Then
                            MainForm.strsql.Connection.Close()
                        End If
                        MainForm.strsql.Connection.Open()
                        MainForm.strsql.ExecuteNonQuery()
                        MainForm.rss = MainForm.strsql.ExecuteReader()
                        If MainForm.rss.Read = True Then
                            MsgBox("Party_Name Already Exists")
                            cusflx.Visible = False
                            TxtName.Focus()
                            ' Leaving here keeps focus on the name box, so entry cannot move past
                            ' a name that already exists.
                            Exit Sub
                        Else
                            cusflx.Visible = False
                            If UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Then
                                CboCategory.Text = "CBE CUSTOMER"
                                TxtCellNo.Focus()
                            Else
                                CboSof.Focus()
                            End If
                        End If
                    Else
                        MainForm.rs = New DataTable
                        ' Ecuscode is placed into the statement as raw SQL inside NOT IN. It must
                        ' therefore already hold a comma-separated list of values that are valid
                        ' there.
                        MainForm.strsql = New SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@cusname" & " and Cuscode not in(" & Ecuscode & ") order by cusname", MainCon)
                        MainForm.strsql.Parameters.AddWithValue("@cusname", Trim(TxtName.Text))
                        If MainForm.strsql.Connection.State <> ConnectionState.Closed Then
                            MainForm.strsql.Connection.Close()
                        End If
                        MainForm.strsql.Connection.Open()
                        MainForm.strsql.ExecuteNonQuery()
                        MainForm.rss = MainForm.strsql.ExecuteReader()
                        If MainForm.rss.Read = True Then
                            MsgBox("Party_Name Already Exists")
                            cusflx.Visible = False
                            TxtName.Focus()
                            Exit Sub
                        Else
                            cusflx.Visible = False
                            If UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Then
                                CboCategory.Text = "CBE CUSTOMER"
                                TxtCellNo.Focus()
                            Else
                                CboSof.Focus()
                            End If
                        End If
                    End If
                End If
            End If
        Else
            ' Down arrow moves focus into the result list so its rows can be browsed with the
            ' arrow keys.
            If e.KeyCode = Keys.Down Then
                cusflx.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on every text change unless ad is 7. The list is always shown and positioned. It is
    ''' cleared and refilled only when the trimmed text has four or more characters. For example,
    ''' after typing "ab" the list is visible but still holds the previous search's rows.
    ''' </summary>
    Private Sub TxtName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.TextChanged
        If ad <> 7 Then
            With cusflx
                .Visible = True
                .Left = 35
                .Top = 180
                .Width = 900
                .Height = 460
                If Len(Trim(TxtName.Text)) >= 4 Then
                    .Clear()
                    ' This column is 1 pixel wide, which keeps the row number as each item's text
                    ' while hiding it from view.
                    .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                    .Columns.Add("     Customer Name", 200, HorizontalAlignment.Left)
                    .Columns.Add("Mobile/Phone", 150, HorizontalAlignment.Left)
                    .Columns.Add("Sof", 125, HorizontalAlignment.Left)
                    .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                    .Columns.Add("     City", 145, HorizontalAlignment.Left)
                    .Columns.Add("Cuscode", 125, HorizontalAlignment.Left)
                    .Columns.Add("     Address", 145, HorizontalAlignment.Left)
                    ' With ChkDelete checked, the query also returns rows marked de = 'Y';
                    ' unchecked, those rows are filtered out. In each pair of company-code
                    ' branches, both branches build the same statement.
                    If ChkDelete.Checked Then
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            ' The typed text matches as a prefix of the name, Oper_ShName or the
                            ' cell number. CusID is the floor of a numeric Oper_ShName, so '12.7'
                            ' gives 12. A non-numeric value gives 9999999999, which sorts last
                            ' when ChkShNameAsc orders by CusID.
                            MainForm.strsql = New SqlCommand("select distinct Sof,Add2,Add3,(case when ISNUMERIC(Oper_ShName + 'e0') = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) CusID,Oper_ShName,rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where (cusname like @name + '%' or Oper_SHName like @name + '%' or cell like @name + '%') order by " & IIf(ChkShNameAsc.Checked, "CusId,Oper_ShName,CusNAme ", "cusname"), MainCon)
                        Else
                            MainForm.strsql = New SqlCommand("select distinct Sof,Add2,Add3,(case when ISNUMERIC(Oper_ShName + 'e0') = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) CusID,Oper_ShName,rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where (cusname like @name + '%' or Oper_SHName like @name + '%' or cell like @name + '%') order by " & IIf(ChkShNameAsc.Checked, "CusId,Oper_ShName,CusNAme ", "cusname"), MainCon)
                        End If
                    Else
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            MainForm.strsql = New SqlCommand("select distinct Sof,Add2,Add3,(case when ISNUMERIC(Oper_ShName + 'e0') = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) CusID,Oper_ShName,rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where isnull(de,'')<>'Y' and (cusname like @name + '%'  or Oper_SHName like @name + '%' or cell like @name + '%') order by " & IIf(ChkShNameAsc.Checked, "CusId,Oper_ShName,CusNAme ", "cusname"), MainCon)
                        Else
                            MainForm.strsql = New SqlCommand("select distinct Sof,Add2,Add3,(case when ISNUMERIC(Oper_ShName + 'e0') = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) CusID,Oper_ShName,rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where isnull(de,'')<>'Y' and (cusname like @name + '%'  or Oper_SHName like @name + '%' or cell like @name + '%') order by " & IIf(ChkShNameAsc.Checked, "CusId,Oper_ShName,CusNAme ", "cusname"), MainCon)
                        End If
                    End If
                    ' Only the trimmed text is bound to the parameter. A % or _ that the user
                    ' types still works as a LIKE wildcard inside the prefix match.
                    MainForm.strsql.Parameters.AddWithValue("@name", Trim(TxtName.Text))
                    If MainForm.strsql.Connection.State <> ConnectionState.Closed Then
                        MainForm.strsql.Connection.Close()
                    End If
                    MainForm.strsql.Connection.Open()
                    MainForm.strsql.ExecuteNonQuery()
                    MainForm.rss = MainForm.strsql.ExecuteReader()
                    ' The counter starts at 0 because the list was just cleared. It indexes the
                    ' item added in each pass so that item's subitems can be appended.
                    r = 0
                    Do While MainForm.rss.Read = True
                        ' Each field is concatenated with an empty string, so a DBNull value
                        ' compares as blank instead of failing the comparison.
                        .Items.Add(IIf(MainForm.rss("Rno") & "" = "", "", MainForm.rss("Rno")))
                        .Items(r).SubItems.Add(0).Text = IIf(MainForm.rss("CusName") & "" = "", "", MainForm.rss("CusName"))
                        ' Cell and phone are joined as "cell, phone". With a blank cell and phone
                        ' 2345, the column shows ", 2345".
                        .Items(r).SubItems.Add(1).Text = IIf(MainForm.rss("Cell") & "" = "", "", MainForm.rss("Cell") & "") & IIf(MainForm.rss("Phone") & "" = "", "", ", " & MainForm.rss("Phone"))
                        .Items(r).SubItems.Add(2).Text = IIf(MainForm.rss("Sof") & "" = "", "", MainForm.rss("Sof"))
                        .Items(r).SubItems.Add(3).Text = IIf(MainForm.rss("Area") & "" = "", "", MainForm.rss("Area"))
                        .Items(r).SubItems.Add(4).Text = IIf(MainForm.rss("City") & "" = "", "", MainForm.rss("City"))
                        .Items(r).SubItems.Add(5).Text = IIf(MainForm.rss("CusCode") & "" = "", "", MainForm.rss("CusCode"))
                        ' The door number is followed by ", ", while Add1, Add2 and Add3 are
                        ' appended with no separator between them.
                        .Items(r).SubItems.Add(6).Text = IIf(MainForm.rss("DoorNo") & "" = "", "", MainForm.rss("DoorNo") & ", ") & IIf(MainForm.rss("Add1") & "" = "", "", MainForm.rss("Add1")) & IIf(MainForm.rss("Add2") & "" = "", "", MainForm.rss("Add2")) & IIf(MainForm.rss("Add3") & "" = "", "", MainForm.rss("Add3"))
                        r = r + 1
                    Loop
                    ' Closing the reader frees the shared connection, which an open reader keeps
                    ' busy.
                    MainForm.rss.Close()
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Entering and leaving the name box pass the sender to BackColorSk, with 1 on enter and 0 on
    ''' leave.
    ''' </summary>
    Private Sub TxtName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Enter
        BackColorSk(eventSender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves focus along a fixed field order. Shift holds the modifier bits of KeyData moved
    ''' down by 16 bits, so Shift+Enter gives 1, Ctrl gives 2 and Alt gives 4.
    ''' </summary>
    Private Sub TxtSo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtSo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = Keys.Enter Then
            TxtAddress2.Focus()
        End If
    End Sub
    Private Sub TxtCo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = Keys.Enter Then
            TxtDoorNo.Focus()
        End If
    End Sub
    Private Sub TxtDoorNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDoorNo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = Keys.Enter Then
            TxtPanNo.Focus()
        End If
    End Sub
    Private Sub TxtAddress1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = Keys.Enter Then
            TxtAddress2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' F1 replaces CboArea with what AreaBox returns and reopens its list. Enter checks the area
    ''' against Params and fills the pincode. F3 opens the area master form.
    ''' </summary>
    Private Sub CboArea_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboArea.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = Keys.F1 Then
            CboArea = AreaBox(CboArea)
            CboArea.Focus()
            ' Focus is set before F4 is sent so the keystroke reaches the combo box and drops its
            ' list open.
            SendKeys.Send("{f4}")
        End If
        If KeyCode = Keys.Enter Then
            Dim rs As SqlDataReader
            ' A blank area skips the lookup, leaves the pincode unchanged and moves focus on.
            If Trim(CboArea.Text) <> "" Then
                ' Single quotes in the area are doubled before the name is embedded in the SQL, so
                ' "St John's" is sent as "St John''s". Areas with Active = 'N' do not count as
                ' found.
                rs = SKDATA("select * from Params where isnull(area,'')='" & Replace(Trim(CboArea.Text), "'", "''") & "' and isnull(Active,'')<>'N' ", MainCon)
                If rs.Read = True Then
                    TxtPincode.Text = Trim(rs("PinCode") & "")
                Else
                    ' An unknown area ends the handler here, so focus stays on the area and the
                    ' pincode keeps its previous value.
                    MsgBox("Please Create Area in Area Master")
                    Exit Sub
                End If
            End If
            ' These four company codes send focus to CboTaluca next; all other codes go to
            ' CboCity.
            If UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Or UCase(Trim(compcode)) = "SRR53" Or UCase(Trim(compcode)) = "SRR54" Then
                CboTaluca.Focus()
            Else
                CboCity.Focus()
            End If
        End If
        If KeyCode = Keys.F3 Then
            ' CustSearch is set to CUSTOMERAREA before frmarea is closed and shown again, then its
            ' caption and label are set for area entry.
            CustSearch = "CUSTOMERAREA"
            frmarea.Close()
            frmarea.Show()
            frmarea.Label1.Text = "AREA"
            frmarea.Text = "AREA MASTER"
        End If
    End Sub
End Class
