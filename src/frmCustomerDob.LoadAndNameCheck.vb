' Sets up a customer entry form and checks a typed customer name against the customer table. Load
' and Activated size the form, fill the rate and salutation lists, build the list view columns and
' place the panels, hiding and moving some controls for certain company codes or products.
' Pressing Enter in TxtName looks up non-deleted customers with the same name through the command,
' reader and connection held on MainForm and conset. The result either blocks the name, asks the
' user, or moves focus on, depending on conset.DublicateCusNameAllow and the fields ad and
' Ecuscode.
Imports System.Data.SqlClient

Partial Public Class frmCustomerDob
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read by TxtName_KeyDown, where the value 1 picks the plain duplicate lookup and any other
    ''' value picks the lookup that leaves out Ecuscode.
    ''' </summary>
    Dim ad As Integer
    Dim cuscode As Double
    ''' <summary>
    ''' Written into the duplicate-name query text so that rows whose Cuscode equals this value are
    ''' not counted as matches.
    ''' </summary>
    Dim Ecuscode As Double

    Private Sub FrmCustomerDob_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Activated runs on every activation, unlike Load, so the size, KeyPreview and the
        ' company-code layout are applied again each time the form regains focus.
        Me.Width() = 1020 : Me.Height() = 650 : Me.KeyPreview = True
        If conset.StrProduct = "SUPERMARKET" Then : cbowholesalerate.Visible = True : chkcredit.Visible = True
        End If : If UCase(Trim(conset.compcode)) = "SRR51" Or UCase(Trim(conset.compcode)) = "SRR52" Or UCase(Trim(conset.compcode)) = "SRR53" Then
            ' For company codes SRR51 to SRR53 the city controls are hidden and the Taluca label
            ' and combo move into their place, with the combo widened to 456.
            LblCity.Visible = False : CboCity.Visible = False : Label9.Left = 33 : Label9.Top = 335 : CboTaluca.Left = 127 : CboTaluca.Top = 332
            CboTaluca.Width = 456 : TxtPanNo.Width = 230 : Label4.Visible = False : chkBadDebts.Visible = False
            chkcredit.Visible = False : cbowholesalerate.Visible = False
        End If : Me.WindowState = FormWindowState.Normal : VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except this one, matched by Name, and any form whose trimmed Tag
    ''' is "mainform".
    ''' </summary>
    Private Sub VisibleSep()
        Dim fr As Form
        For Each fr In Application.OpenForms
            If Trim(fr.Tag) <> "mainform" And Trim(fr.Name) <> Me.Name Then
                fr.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub FrmCustomerDob_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the flag on conset when the form closes.
        conset.VFrmCustomerDob = False
    End Sub
    Private Sub Customerform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    End Sub
    Private Sub Customerform_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Width() = 1020 : Me.Height() = 650 : Me.KeyPreview = True : cusflx.Visible = False : CboCategory.Text = "CUSTOMER"
        If UCase(Trim(conset.compcode)) = "SRR51" Or UCase(Trim(conset.compcode)) = "SRR52" Or UCase(Trim(conset.compcode)) = "SRR53" Then
            LblCity.Visible = False : CboCity.Visible = False : Label9.Left = 33 : Label9.Top = 335 : CboTaluca.Left = 127 : CboTaluca.Top = 332
            CboTaluca.Width = 456 : TxtPanNo.Width = 230 : Label4.Visible = False : chkBadDebts.Visible = False : chkcredit.Visible = False : cbowholesalerate.Visible = False
        End If : With cbowholesalerate
            ' Each entry is the caption padded by LSet to 100 characters, then a backtick, then
            ' its code, so "CASH" becomes 100 characters followed by "`1".
            .Items.Add(LSet("0", 100) & "`" & 0) : .Items.Add(LSet("CASH", 100) & "`" & 1)
            .Items.Add(LSet("CREDIT", 100) & "`" & 2) : .Items.Add(LSet("FUNCTION", 100) & "`" & 3) : .Items.Add(LSet("STAFF", 100) & "`" & 4) : .Items.Add(LSet("COMMISSION", 100) & "`" & 5)
            ' Starts the rate combo on the first entry, the "0" item with code 0.
            .Text = .Items.Item(0)
        End With : With ChildBirth : .Clear() : .Columns.Add("No", 1, HorizontalAlignment.Center) : .Columns.Add("           Member's Name", 205, HorizontalAlignment.Left)
            ' Follows a "No" column only 1 pixel wide, so the visible columns start with the
            ' member's name.
            .Columns.Add(" BirthDate", 90, HorizontalAlignment.Left) : .Columns.Add(" Member   ", 90, HorizontalAlignment.Left) : .Columns.Add(" BloodGroup", 90, HorizontalAlignment.Left)
            .Columns.Add(" Occupation", 90, HorizontalAlignment.Left) : .Columns.Add("  Wed_Date", 90, HorizontalAlignment.Left)
        End With : With GBPersonal : .Top = 177 : .Left = 275 : .Height = 435 : .Width = 332 : End With : With FrameSavProposed
            ' GBPersonal and FrameMember get nearly the same top and left (177 and 178, both 275)
            ' and share the same area below this frame.
            .Top = 79 : .Left = 275 : .Height = 71 : .Width = 332
        End With : With FrameMember : .Top = 178 : .Left = 275 : .Height = 168 : .Width = 332 : End With
        With CboSalutation : .Items.Clear() : .Items.Add("Mr") : .Items.Add("Mrs") : .Items.Add("Miss")
            ' The final empty item lets the salutation be left blank.
            .Items.Add("Dr") : .Items.Add("Master") : .Items.Add("Baby") : .Items.Add("Mr/Mrs") : .Items.Add("") : End With
        ' CmdAdd is clicked only after every list and panel is set up, and the timer is enabled
        ' last.
        If conset.StrProduct = "SUPERMARKET" Then : cbowholesalerate.Visible = True : chkcredit.Visible = True : End If : Me.CmdAdd.PerformClick() : SkTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter runs the duplicate-name check and Down moves focus to cusflx. Focus goes to TxtSo, or
    ''' to TxtCellNo for company codes SRR15 to SRR17 after the category is set to "CBE CUSTOMER".
    ''' </summary>
    Private Sub TxtName_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty name becomes "%%" and is selected, and the next test skips "%%", so this
            ' Enter does nothing more.
            If Trim(TxtName.Text) = "" Then : TxtName.Text = "%%" : TxtName.SelectionStart = 0 : TxtName.SelectionLength = Len(TxtName.Text) : End If
            If Trim(TxtName.Text) <> "" And Trim(TxtName.Text) <> "%%" Then
                ' When duplicates are allowed, a match only raises a yes/no prompt instead of
                ' blocking.
                If conset.DublicateCusNameAllow = True Then
                    MainForm.rs = New DataTable : MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@cusname order by cusname", conset.MainCon) : MainForm.StrSql.Parameters.AddWithValue("@cusname", Trim(TxtName.Text))
                    ' Any open connection is closed first, because SqlConnection.Open throws on a
                    ' connection that is already open.
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then : MainForm.StrSql.Connection.Close()
                    End If : MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' The prompt needs both a match and ad = 1. With ad = 2 and an existing name,
                    ' the Else branch runs and focus moves on as if no match was found.
                    If MainForm.RSS.Read = True And ad = 1 Then
                        ' Answering No keeps focus on the name. Yes goes on as if the name were
                        ' new.
                        If MsgBox("Party_Name Already Exists Are You Accept", vbYesNo) = vbNo Then : cusflx.Visible = False : TxtName.Focus()
                        Else : cusflx.Visible = False : If UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Then
                                CboCategory.Text = "CBE CUSTOMER" : TxtCellNo.Focus() : Exit Sub
                            End If : TxtSo.Focus()
                        End If
                    Else : cusflx.Visible = False
                        If UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Then
                            CboCategory.Text = "CBE CUSTOMER" : TxtCellNo.Focus() : Exit Sub
                        End If : TxtSo.Focus()
                    End If
                Else
                    ' When duplicates aren't allowed, any match shows a message, returns focus to
                    ' TxtName and exits.
                    If ad = 1 Then
                        MainForm.rs = New DataTable : MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@cusname order by cusname", conset.MainCon) : MainForm.StrSql.Parameters.AddWithValue("@cusname", Trim(TxtName.Text))
                        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then : MainForm.StrSql.Connection.Close()
                        End If : MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
                        If MainForm.RSS.Read = True Then : MsgBox("Party_Name Already Exists", MsgBoxStyle.OkOnly)
                            cusflx.Visible = False : TxtName.Focus() : Exit Sub
                        Else : cusflx.Visible = False
                            If UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Then
                                CboCategory.Text = "CBE CUSTOMER" : TxtCellNo.Focus() : Exit Sub
                            End If : TxtSo.Focus()
                        End If
                    Else
                        ' Same lookup as above, but customers with Cuscode equal to Ecuscode are
                        ' left out, so that record's own name is not a conflict.
                        MainForm.rs = New DataTable : MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@cusname and Cuscode not in(" & Ecuscode & ") order by cusname", conset.MainCon) : MainForm.StrSql.Parameters.AddWithValue("@cusname", Trim(TxtName.Text))
                        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then : MainForm.StrSql.Connection.Close()
                        End If : MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
                        If MainForm.RSS.Read = True Then : MsgBox("Party_Name Already Exists", MsgBoxStyle.OkOnly)
                            cusflx.Visible = False : TxtName.Focus() : Exit Sub
                        Else : cusflx.Visible = False
                            If UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Then
                                CboCategory.Text = "CBE CUSTOMER" : TxtCellNo.Focus() : Exit Sub
                            End If : TxtSo.Focus()
                        End If
                    End If
                End If
            End If
        ElseIf e.KeyCode = Keys.Down Then : cusflx.Focus()
        End If
    End Sub
End Class
