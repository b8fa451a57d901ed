' Maintains customer master records on a form that opens inside the main MDI window. Load fills
' the fixed pick-lists, sets panel positions and then triggers Add, so the form always starts
' blank in add mode. The Add, Edit, Delete and View handlers set the shared mode fields ad, adfun
' and g; allp and empt reset the screen between records. Delete is a soft delete: it marks the row
' keyed by Ecuscode inside a transaction on MainCon. Activated re-applies size and layout and
' minimizes every other non-main form.
Imports System.Data.SqlClient

Partial Public Class FrmCustomerDetailsMaster
    Inherits System.Windows.Forms.Form

    Friend WithEvents DtpChildDob As DateTimePicker

    ''' <summary>
    ''' Current mode, set by the button handlers: 1 Add, 2 Edit, 3 Delete, 4 View.
    ''' </summary>
    Dim adfun As Short
    ''' <summary>
    ''' Opened in CmdDelete_Click on MainCon and either committed or rolled back at EndLine1.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    ''' <summary>
    ''' Set to 1 by Add and View and passed to each list loader called from allp.
    ''' </summary>
    Public g As Short

    Dim r As Integer = 0
    ''' <summary>
    ''' Holds the same mode numbers as adfun.
    ''' </summary>
    Dim ad As Integer
    Dim StrColumn As String
    Dim cuscode As Double
    ''' <summary>
    ''' Customer code that the delete UPDATE uses in its WHERE clause.
    ''' </summary>
    Dim Ecuscode As Double
    Dim EdiBranch As Double
    ''' <summary>
    ''' Sets MainForm as MDI parent and shows it, so this form always opens inside the main window.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()

    End Sub
    ''' <summary>
    ''' Blanks the entry fields and disables Edit and Delete, since no record is loaded after a
    ''' clear; setting Text to Nothing or "" both leave a box empty.
    ''' </summary>
    Private Sub empt()
        TxtName.Text = Nothing
        CboSalutation.Text = Nothing
        TxtSo.Text = Nothing
        TxtCo.Text = Nothing
        TxtDoorNo.Text = Nothing
        TxtAddress1.Text = Nothing
        TxtAddress2.Text = Nothing
        TxtAddress3.Text = Nothing
        TxtPincode.Text = Nothing
        TxtPhone.Text = Nothing
        TxtCellNo.Text = Nothing
        TxtWhatsappNo.Text = ""
        TxtEmail.Text = Nothing
        TxtAdharNo.Text = ""
        TxtGSTNo.Text = ""
        TxtPanNo.Text = ""
        CmdEdit.Enabled = False
        CmdDelete.Enabled = False
        TxtRemarks.Text = ""
        TxtAmount.Text = ""
        TxtDepositAmt.Text = ""
        TxtMemberNo.Text = ""
        TxtEmployeeNo.Text = ""
        CboClass.Text = ""
        CboOrganisation.Text = ""
    End Sub


    Private Sub Combo4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData divided by &H10000 gives the modifier bits, e.g. Shift (&H10000) gives 1,
        ' Control 2, Alt 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Enter clears the occupation box and moves focus to it.
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            CboOccupation.Text = Nothing
            CboOccupation.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Starts a new customer: sets mode 1, resets rate, credit and city settings, then clears and
    ''' reloads the form through allp.
    ''' </summary>
    Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click
        ad = 1
        adfun = 1
        g = 1
        chkBadDebts.Checked = False
        ' Each item is the label padded to 100 characters by LSet, then a backtick and the rate
        ' code, e.g. "CASH" plus 96 spaces then "`1", so the code can be split off after the
        ' backtick; the list is cleared first, so repeated Adds never duplicate it.
        With cbowholesalerate
            .Items.Clear()
            .Items.Add(LSet("0", 100) & "`" & 0)
            .Items.Add(LSet("CASH", 100) & "`" & 1)
            .Items.Add(LSet("CREDIT", 100) & "`" & 2)
            .Items.Add(LSet("FUNCTION", 100) & "`" & 3)
            .Items.Add(LSet("STAFF", 100) & "`" & 4)
            .Items.Add(LSet("COMMISSION", 100) & "`" & 5)
            .Text = .Items.Item(0)
        End With
        ChkCredit.Checked = False
        ' City selection is disabled for four listed company codes; Load and Activated hide the
        ' city box for only the first three of them.
        If UCase(Trim(Compcode)) = "SRR51" Or UCase(Trim(Compcode)) = "SRR52" Or UCase(Trim(Compcode)) = "SRR53" Or UCase(Trim(Compcode)) = "SRR54" Then
            CboCity.Enabled = False
        Else
            CboCity.Enabled = True
        End If

        ' Runs after g is set to 1, so the loaders receive that value.
        Call allp()
        CboCategory.Text = "CUSTOMER"

        CboState.Text = "TAMIL NADU"

    End Sub
    ''' <summary>
    ''' Resets the whole form for a new entry: clears fields, reloads the lookup lists, rebuilds the
    ''' family grid and hides the optional panels.
    ''' </summary>
    Private Sub allp()
        cboAgent.Text = ""
        ' Mono raises TextChanged when empt blanks an already empty box, which would show the search list.
        Call empt() : cusflx.Visible = False
        Call area1(g)
        Call city1(g)
        Call cate(g)
        Call occupation(g)
        Call Religion(g)
        Call bloodgroup(g)
        ChkAlreadyMember.Checked = False
        CboCategoryS.Text = ""
        CboFollowUp.Text = ""
        TxtRemarks1.Text = ""
        CboStaff.Text = ""
        CboStatus.Text = ""
        CboOccupation.Text = ""
        cbomember.Text = ""
        CboProfile.Text = ""
        CboSalutationMember.Text = ""
        ' Lists Params rows with a non-empty Member that are not marked Active 'N', sorted by
        ' member.
        FillComboBoxNormal(cbomember, "Select Member as Name from Params WHERE isnull(Member,'')<>'' and isnull(Active,'')<>'N'  Order By Member", MainCon, "")
        ' Clear on a ListView drops columns as well as rows, so all nine columns are re-added; NO
        ' is 1 pixel wide and BLOOD GROUP 0 wide, so both hold data without showing.
        With ChildBirth
            .Clear()
            .Columns.Add("NO", 1, HorizontalAlignment.Center)
            .Columns.Add("FAMILY MEMBER", 110, HorizontalAlignment.Left)
            .Columns.Add("SALUT", 60, HorizontalAlignment.Left)
            .Columns.Add("MEMBER NAME", 205, HorizontalAlignment.Left)
            .Columns.Add("DATE OF BIRTH", 100, HorizontalAlignment.Left)
            .Columns.Add("WEDDING DATE", 110, HorizontalAlignment.Left)
            .Columns.Add("OCCUPATION", 205, HorizontalAlignment.Left)
            .Columns.Add("PROFILE", 205, HorizontalAlignment.Left)
            .Columns.Add("BLOOD GROUP", 0, HorizontalAlignment.Left)
        End With
        GBPersonal.Visible = False
        FrameSavProposed.Visible = False
        FrameMember.Visible = False
        chkSms.Checked = True
        CboSalutation.Focus()
        ' Only the last Focus call takes effect, so the cursor ends in the cell number box.
        TxtCellNo.Focus()
    End Sub

    ''' <summary>
    ''' Edit only switches the mode; disabling the button stops it being pressed again for the same
    ''' record.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click
        adfun = 2
        ad = 2
        CmdEdit.Enabled = False
        CboSalutation.Focus()
    End Sub
    ''' <summary>
    ''' Soft-deletes the current customer after a Yes answer (No is the default button); the row is
    ''' marked, not removed.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDelete.Click
        adfun = 3
        ad = 3
        If MsgBox("DO YOU WANT CONFIRM DELETE", MsgBoxStyle.Question + MsgBoxStyle.YesNo + _
         MsgBoxStyle.DefaultButton2, "QuavaRex Warning Message") = MsgBoxResult.Yes Then
            ' SET clause: delete date as dd/MMM/yyyy, Transfered and BckUp blanked, time as H:M:S
            ' without zero padding (e.g. 9:5:7), staff code from the main form label via Val
            ' (non-numeric gives 0), and de='Y'.
            StrColumn = "dedated='" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn + "Transfered='',BckUp='',"
            StrColumn = StrColumn + "detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn + "destaff=" & Val(Trim(MainForm.lblusercode.Text)) & ","
            StrColumn = StrColumn + "de='Y'"

            ' Any runtime error jumps to EndLine1; success falls through to the same label, so
            ' Err.Description decides commit or rollback.
            On Error GoTo EndLine1
            ' An open reader on the shared connection would block the UPDATE, so it is closed
            ' before the transaction starts.
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            TRANS = MainCon.BeginTransaction

            MainForm.StrSql.Transaction = TRANS
            MainForm.StrSql.CommandText = "update Customer set " & StrColumn & " where cuscode=" & Ecuscode
            MainForm.StrSql.ExecuteNonQuery()
EndLine1:
            ' An empty description means no error occurred; rollback runs only while the
            ' transaction still has a connection, which is gone once it has completed.
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
            Else
                TRANS.Commit()
                MsgBox("Delete Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                CmdEdit.Enabled = False
                CmdDelete.Enabled = False
                CmdAdd.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exit only minimizes the form, so it stays open and its state is kept; the main form then
    ''' runs ViewSet.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdExit.Click
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CmdView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdView.Click
        adfun = 4
        cusflx.Clear()
        ad = 4
        g = 1
        TxtName.Focus()
    End Sub

    ''' <summary>
    ''' Runs on every activation, re-applying the fixed size and layout even after the user resizes
    ''' the form.
    ''' </summary>
    Private Sub FrmCustomerDetailsMaster_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        If StrProduct = "SUPERMARKET" Then
            cbowholesalerate.Visible = True
            ChkCredit.Visible = True
        End If
        ' For these three codes the city controls are hidden and the taluk label and box move into
        ' their place at a wider size.
        If UCase(Trim(Compcode)) = "SRR51" Or UCase(Trim(Compcode)) = "SRR52" Or UCase(Trim(Compcode)) = "SRR53" Then
            LblCity.Visible = False
            CboCity.Visible = False
            Label9.Left = 33
            Label9.Top = 335
            CboTaluca.Left = 127
            CboTaluca.Top = 332
            CboTaluca.Width = 456
            TxtPanNo.Width = 230
            Label4.Visible = False
            chkBadDebts.Visible = False
            ChkCredit.Visible = False
            cbowholesalerate.Visible = False
        End If
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except those tagged "mainform" and this form, matched by name.
    ''' </summary>
    Private Sub VisibleSep()
        Dim CurrentForm As Form
        For Each CurrentForm In Application.OpenForms
            If Trim(CurrentForm.Tag) <> "mainform" And Trim(CurrentForm.Name) <> Me.Name Then CurrentForm.WindowState = FormWindowState.Minimized
        Next
    End Sub

    ''' <summary>
    ''' Clears the open-form flag so the form can be created again.
    ''' </summary>
    Private Sub FrmCustomerDetailsMaster_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        VFrmCustomerDetailsMaster = False
    End Sub

    Private Sub Customerform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    End Sub


    ''' <summary>
    ''' One-time setup: fixed lists, layout and panel positions, then an Add to start in entry mode.
    ''' </summary>
    Private Sub Customerform_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        cusflx.Visible = False
        CboCategory.Text = "CUSTOMER"
        If UCase(Trim(Compcode)) = "SRR51" Or UCase(Trim(Compcode)) = "SRR52" Or UCase(Trim(Compcode)) = "SRR53" Then
            LblCity.Visible = False
            CboCity.Visible = False
            Label9.Left = 33
            Label9.Top = 335
            CboTaluca.Left = 127
            CboTaluca.Top = 332
            CboTaluca.Width = 456
            TxtPanNo.Width = 230
            Label4.Visible = False
            chkBadDebts.Visible = False
            ChkCredit.Visible = False
            cbowholesalerate.Visible = False
        End If
        ' Relation prefixes for the care-of field.
        With CboSof
            .Items.Clear()
            .Items.Add("C/o")
            .Items.Add("D/o")
            .Items.Add("S/o")
            .Items.Add("W/o")
            .Items.Add("H/o")
        End With
        With TxtRemarks1
            .Items.Clear()
            .Items.Add("NORMAL")
            .Items.Add("GOOD")
            .Items.Add("BEST")
            .Items.Add("NOT INTERESTED")
            .Items.Add("NOT WILLING")
            .Items.Add("DONT DISTURB")
            .Items.Add("NOT SATISFIED")
            .Items.Add("REPAIR ISSUE")
            .Items.Add("RATE ISSUE")
        End With
        With CboCategoryS
            .Items.Clear()
            .Items.Add("A")
            .Items.Add("B")
            .Items.Add("C")
        End With
        With CboFollowUp
            .Items.Clear()
            .Items.Add("")
            .Items.Add("CALL")
            .Items.Add("DATE")
            .Items.Add("DIRECT")
            .Items.Add("TIME")
        End With
        With CboStatus
            .Items.Clear()
            .Items.Add("")
            .Items.Add("H")
            .Items.Add("W")
            .Items.Add("C")
        End With
        With CboOccupation
            .Items.Clear()
            .Items.Add("")
            .Items.Add("AGRICULTURE")
            .Items.Add("ARTS")
            .Items.Add("BUSINESS")
            .Items.Add("CONSTRUCTION")
            .Items.Add("DAILY WAGES")
            .Items.Add("DOCTOR")
            .Items.Add("DRIVER")
            .Items.Add("EDUCATION")
            .Items.Add("HOTEL")
            .Items.Add("MALIGAI SHOP")
            .Items.Add("MANUFACTURING")
            .Items.Add("NURSE")
            .Items.Add("POLICE")
            .Items.Add("RAILWAY")
            .Items.Add("Private EMPLOYEE")
            .Items.Add("REAL ESTATE")
            .Items.Add("SOFTWARE")
            .Items.Add("STUDENT")
            .Items.Add("TEACHER")
            .Items.Add("TOURISM")
            .Items.Add("FORMING WAGES")
            .Items.Add("ENGINEER")
        End With
        With CboProfile
            .Items.Clear()
            .Items.Add("")
            .Items.Add("BUSINESS")
            .Items.Add("FORMER")
            .Items.Add("GOVT")
            .Items.Add("OTHES")
            .Items.Add("PRIVATE")
            .Items.Add("WAGES")
        End With
        ' These items are cleared and re-added by the CmdAdd.PerformClick below, so the list does
        ' not end up doubled.
        With cbowholesalerate
            .Items.Add(LSet("0", 100) & "`" & 0)
            .Items.Add(LSet("CASH", 100) & "`" & 1)
            .Items.Add(LSet("CREDIT", 100) & "`" & 2)
            .Items.Add(LSet("FUNCTION", 100) & "`" & 3)
            .Items.Add(LSet("STAFF", 100) & "`" & 4)
            .Items.Add(LSet("COMMISSION", 100) & "`" & 5)
            .Text = .Items.Item(0)
        End With
        With ChildBirth
            .Clear()
            .Columns.Add("NO", 1, HorizontalAlignment.Center)
            .Columns.Add("FAMILY MEMBER", 110, HorizontalAlignment.Left)
            .Columns.Add("SALUT", 60, HorizontalAlignment.Left)
            .Columns.Add("MEMBER NAME", 205, HorizontalAlignment.Left)
            .Columns.Add("DATE OF BIRTH", 100, HorizontalAlignment.Left)
            .Columns.Add("WEDDING DATE", 110, HorizontalAlignment.Left)
            .Columns.Add("OCCUPATION", 205, HorizontalAlignment.Left)
            .Columns.Add("PROFILE", 205, HorizontalAlignment.Left)
            .Columns.Add("BLOOD GROUP", 0, HorizontalAlignment.Left)
        End With
        ' The personal, proposed-savings and member panels share the same left edge of 275; allp
        ' hides all three.
        With GBPersonal
            .Top = 177
            .Left = 275
            .Height = 435
            .Width = 332
        End With
        With FrameSavProposed
            .Top = 79
            .Left = 275
            .Height = 71
            .Width = 332
        End With
        With FrameMember
            .Top = 178
            .Left = 275
            .Height = 168
            .Width = 332
        End With
        With CboSalutation
            .Items.Clear()
            .Items.Add("Mr")
            .Items.Add("Mrs")
            .Items.Add("Miss")
            .Items.Add("Dr")
            .Items.Add("Master")
            .Items.Add("Baby")
            .Items.Add("Mr/Mrs")
            .Items.Add("")
        End With
        ' This check follows the company-code block, so a SUPERMARKET product shows these controls
        ' even for codes that block hides; Activated runs the two in the opposite order and hides
        ' them again.
        If StrProduct = "SUPERMARKET" Then
            cbowholesalerate.Visible = True
            ChkCredit.Visible = True
        End If
        ' Runs the Add handler, so the form opens cleared with lists loaded and mode 1 set.
        CmdAdd.PerformClick()
        SkTimer.Enabled = True
    End Sub
End Class
