' Drives a customer-record entry form that runs as an MDI child of MainForm. The Add, Edit, Delete
' and View buttons each record a mode code in adfun and in ad. Add and View also reset the form
' through allp, which blanks the inputs through empt, reloads the lookup lists and rebuilds the
' member list. Delete does not remove the row; it flags the Customer row chosen by Ecuscode inside
' a transaction. Ecuscode must therefore already hold a customer code before Delete is pressed.
Option Strict Off
Option Explicit On
Imports System
Imports ADODB
Imports System.Math
Imports VB = Microsoft.VisualBasic
Partial Public Class frmCustomerDob
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtEmployeeNo As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents TxtMemberNo As System.Windows.Forms.TextBox
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents CboOrganisation As System.Windows.Forms.ComboBox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents DtpJDate As System.Windows.Forms.DateTimePicker
    Public WithEvents TxtDepositAmt As System.Windows.Forms.TextBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents CboClass As System.Windows.Forms.ComboBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents TxtGSTNo As System.Windows.Forms.TextBox
    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents TxtAdharNo As System.Windows.Forms.TextBox
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents ChkShNameAsc As System.Windows.Forms.CheckBox
    Public WithEvents TxtCustID As System.Windows.Forms.TextBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents TxtAddress2 As System.Windows.Forms.ComboBox
    Public WithEvents TxtAddress3 As System.Windows.Forms.ComboBox
    Public WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents CmdShow As System.Windows.Forms.Button
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents TxtNoOfDays As System.Windows.Forms.TextBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

    Dim r As Short = 0
    ''' <summary>
    ''' Mode code set by the buttons: 1 for add, 2 for edit, 3 for delete, 4 for view.
    ''' </summary>
    Dim adfun As Short
    Public g As Short
    Public Sub New()

        ' InitializeComponent has to run before MdiParent is set, so the controls exist when the
        ' form is attached to MainForm.
        MyBase.New()
        'This call is required by the Windows Form Designer.

        'This form is an MDI child.
        'This code simulates the VB6 
        ' functionality of automatically
        ' loading and showing an MDI
        ' child's parent.
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub empt()
        ' Blanks every customer input and disables Edit and Delete, so no record action is offered
        ' on an empty form.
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

    ''' <summary>
    ''' On Enter it clears the occupation box and moves focus there. The sub has no Handles clause,
    ''' so it runs only if it is wired up by other code.
    ''' </summary>
    Private Sub Combo4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = Keys.Enter Then
            CboOccupation.Text = Nothing
            CboOccupation.Focus()

        End If

    End Sub

    Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click
        ' Mode values are set before allp runs, and g is set to 1 before it is passed to each
        ' areacitycate loader.
        ad = 1
        adfun = 1
        g = 1

        Panel1.Visible = True
        Panel2.Visible = True
        chkBadDebts.Checked = False
        DtpChildDob.Text = "__-__-____"
        DtpWeddingDate.Text = "__-__-____"

        ' Each entry is the label padded to 100 characters, then a backtick, then its numeric
        ' code. For example "CASH" becomes 100 characters followed by "`1", so the code can be
        ' read from after the backtick. The first entry, "0", is preselected.
        With cbowholesalerate : .Items.Clear()
            .Items.Add(VB.Strings.LSet("0", 100) & "`" & (0))
            .Items.Add(VB.Strings.LSet("CASH", 100) & "`" & (1))
            .Items.Add(VB.Strings.LSet("CREDIT", 100) & "`" & (2))
            .Items.Add(VB.Strings.LSet("FUNCTION", 100) & "`" & (3))
            .Items.Add(VB.Strings.LSet("STAFF", 100) & "`" & (4))
            .Items.Add(VB.Strings.LSet("COMMISSION", 100) & "`" & (5))
            .Text = .Items(0)
        End With

        ChkCredit.Checked = False
        ' Four specific company codes lock the city box. Every other code leaves it editable.
        If UCase(Trim(conset.compcode)) = "SRR51" Or UCase(Trim(conset.compcode)) = "SRR52" Or UCase(Trim(conset.compcode)) = "SRR53" Or UCase(Trim(conset.compcode)) = "SRR54" Then
            CboCity.Enabled = False
        Else
            CboCity.Enabled = True
        End If
        allp()
        ' These defaults are set after allp, so the clearing and list reloads run first and cannot
        ' overwrite them.
        CboCategory.Text = "CUSTOMER"
        CboState.Text = "TAMIL NADU"


    End Sub
    Private Sub allp()
        cboAgent.Text = ""
        ' Mono raises TextChanged when empt blanks an already empty box, which would show the search list.
        empt() : cusflx.Visible = False
        ' Every loader is passed the same g value set by the calling handler.
        Call areacitycate.area1(g)
        Call areacitycate.city1(g)
        Call areacitycate.cate(g)
        Call areacitycate.occupation(g)
        Call areacitycate.religion(g)
        Call areacitycate.bloodgroup(g)
        Call areacitycate.Member(g)
        ' ListView.Clear removes the columns as well as the rows, so all seven columns are added
        ' again. The "No" column is only one pixel wide.
        With ChildBirth
            .Clear()
            .Columns.Add("No", 1, HorizontalAlignment.Center)
            .Columns.Add("           Member's Name", 205, HorizontalAlignment.Left)
            .Columns.Add(" BirthDate", 90, HorizontalAlignment.Left)
            .Columns.Add(" Member   ", 90, HorizontalAlignment.Left)
            .Columns.Add(" BloodGroup", 90, HorizontalAlignment.Left)
            .Columns.Add(" Occupation", 90, HorizontalAlignment.Left)
            .Columns.Add("  Wed_Date", 90, HorizontalAlignment.Left)
        End With
        ' The personal, proposed-savings and member sections start hidden on each reset. SMS
        ' starts ticked.
        GBPersonal.Visible = False
        FrameSavProposed.Visible = False
        FrameMember.Visible = False
        chkSms.Checked = True
        TxtCellNo.Focus()
    End Sub

    ''' <summary>
    ''' Disabling Edit stops a second press until the button is enabled again. adfun and ad still
    ''' hold the edit mode.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click
        adfun = 2
        ad = 2
        CmdEdit.Enabled = False
        TxtName.Focus()
    End Sub

    Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDelete.Click
        adfun = 3
        ad = 3
        ' Nothing changes unless the user answers Yes. No is the default button.
        If MsgBox(Prompt:="DO YOU WANT CONFIRM DELETE", Buttons:=MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Title:="QuavaRex Warning Message") = MsgBoxResult.Yes Then
            ' This is a soft delete: de is set to 'Y' and the deletion date, time and staff code
            ' are stamped on the row. The time has no zero padding, so 09:05:07 is stored as
            ' 9:5:7.
            StrColumn = "dedated='" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Transfered='',BckUp='',"
            StrColumn = StrColumn & "detime='" & VB.Now.Hour & ":" & VB.Now.Minute & ":" & VB.Now.Second & "',"
            StrColumn = StrColumn & "destaff=" & Val(Trim(MainForm.lblusercode.Text)) & ","
            StrColumn = StrColumn & "de='Y'"

            ' Any error in the update jumps to L0. Successful execution also falls through to L0.
            ' Both paths share the check below, which uses Err.Description to decide between
            ' rollback and commit.
            On Error GoTo L0
            ' An open reader on MainForm.RSS is closed first so the shared command can run on the
            ' connection.
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
            TRANS = conset.MainCon.BeginTransaction
            MainForm.StrSql.Transaction = TRANS
            MainForm.StrSql.CommandText = "update Customer set " & StrColumn & " where cuscode=" & Ecuscode & ""
            MainForm.StrSql.ExecuteNonQuery()
L0:
1:
            ' A non-empty description means the update failed. The rollback is attempted only if
            ' the transaction still has a connection.
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
            Else
                TRANS.Commit()
                MsgBox("Delete Sucess", Buttons:=MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, Title:="P.Sample")
                ' After a delete, Edit and Delete are disabled and focus returns to Add.
                CmdEdit.Enabled = False
                CmdDelete.Enabled = False
                CmdAdd.Focus()
            End If
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdExit.Click
        ' The form is minimized rather than closed, so it keeps its state, and MainForm.ViewSet
        ' then runs.
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CmdView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdView.Click
        adfun = 4
        ' The cusflx grid is cleared before allp hides it, so the view starts with no earlier
        ' results.
        cusflx.Clear()
        ad = 4
        g = 1
        allp()
        TxtCellNo.Focus()
    End Sub

End Class
