' Runs part of an MDI child entry form. Key handlers move the user from project to cash counter,
' then date, then amount, and block future dates. A read-only total field is kept in step with the
' amounts in the list. The save button passes work on to SAV.
Partial Public Class FrmBranchCashTransfer
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        Me.MdiParent = MainForm
        ' The parent is assigned before it is shown, so this form opens inside the main window.
        MainForm.Show()

    End Sub
    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "SELECT THE PROJECT"
    End Sub

    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus
    End Sub


    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the projects ordered by code, skipping those marked 'N'; a null Active
            ' still counts as active.
            cboProject = conset.FillComboBox(Me.cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", conset.MainCon, "")
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If

        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter loads this node's active cash counters, doubling any quotes in the node id to
            ' keep the SQL literal intact. It then calls the counter's KeyDown handler directly
            ' with conset.E1.
            CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Replace(Trim(conset.Node_Id), "'", "''") & "'", conset.MainCon, "")
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
            Call CboCashCounter_KeyDown(CboCashCounter, conset.E1)
        End If
    End Sub
    Private Sub DtpDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDate.Enter
        LblHelp.Text = "SELECT THE DATE"
    End Sub
    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Turning the date into a string and back drops the time of day, so only the calendar
            ' date is compared with the server date.
            DtpDate.Value = Format(DtpDate.Value, "dd/MMM/yyyy")

            '-----TO FIND WHETHER THE SELECTED DATE IS HIGHER THAN SERVER DATE-----'
            If DtpDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ")
                DtpDate.Focus()
                Exit Sub
            End If
            TxtAmount.Focus()
        End If
    End Sub
    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        ' Every key is swallowed, so calc is the only code that writes the total.
        e.Handled = True
    End Sub

    Private Sub calc()
        Dim i As Integer = 0

        With LstAdd
            TxtTotal.Text = ""
            For i = 0 To .Items.Count - 1
                ' Column 3 of each row is summed with Val, so non-numeric text counts as 0; rows
                ' 100 and 25.5 give 125.5.
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Items(i).SubItems(3).Text)
            Next
            ' A zero total shows as blank; any other total gets two decimals, so 125.5 shows as
            ' 125.50.
            TxtTotal.Text = IIf(Val(TxtTotal.Text) = 0, "", Format(Val(TxtTotal.Text), "0.00"))
        End With
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        SAV()
    End Sub
End Class
