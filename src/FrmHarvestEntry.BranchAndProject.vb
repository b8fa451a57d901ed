' Handles the keyboard steps and list loading for the branch, party-branch and project combo boxes
' of the harvest entry form. Pressing Enter moves the user along a chain: CboBranch, then
' CboPBranch, then cboProject, then RadioPB or CmbParty. Some of these steps call the next handler
' directly, passing conset.E1 as its event arguments. F1 reloads a box from MainCon, and the SQL
' is chosen by the company code in compcode, the HeadOffice flag and the MULTYBRANCHCODE
' parameter. Items are a name and a code joined by a backtick, and later steps read the code after
' the backtick.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D.DashStyle
Imports System.Drawing.Printing
Imports System.Object
Imports System.Drawing.Brush
Imports System.Drawing.SolidBrush
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmHarvestEntry
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboPBranch As System.Windows.Forms.ComboBox
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Enter hands off straight to the party-branch handler. F1 and Alt+1 rebuild the branch list,
    ''' using a filter that depends on which group of company codes compcode belongs to.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboPBranch_KeyDown(CboPBranch, conset.E1)
        ElseIf e.KeyCode = Keys.F1 Then
            ' For this group, the list is limited to the branch codes in the MULTYBRANCHCODE
            ' parameter, which are pasted into the IN list. If that parameter is blank,
            ' DefaultBranch is used instead. For example, "3,5" gives in(3,5), and a blank
            ' parameter with DefaultBranch "7" gives in(7).
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or _
            UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or _
            UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Or UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = conset.FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
            Else
                ' This group sees every active branch, ordered by name, whatever HeadOffice is set
                ' to.
                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "CPRKE" Or UCase(Trim(compcode)) = "HOANN" Then
                    CboBranch = conset.FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
                Else
                    ' A branch office sees only the branch whose row carries its own compcode. Any
                    ' single quote in compcode is doubled so that it stays inside the SQL literal.
                    If HeadOffice = False Then
                        CboBranch = conset.FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
                    Else
                        CboBranch = conset.FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                    End If
                End If
            End If
            ' Selects the first row so that Text is filled after a reload, but only when the query
            ' returned rows.
            If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            ' This group lacks SRR18, so for that code Alt+1 falls through to the HeadOffice test
            ' instead of the parameter list.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or _
            UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or _
            UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                ' Unlike F1, this adds DefaultBranch after the parameter list. For example, "3,5"
                ' with DefaultBranch 7 gives in(3,5,7).
                CboBranch = conset.FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "", 1)
            Else
                If HeadOffice = False Then
                    CboBranch = conset.FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
                Else
                    CboBranch = conset.FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                End If
            End If
            If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        End If
    End Sub
    ''' <summary>
    ''' Highlights the box while it has focus.
    ''' </summary>
    Private Sub CboPBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' On Enter, if there is exactly one project, the project step is skipped by running its Enter
    ''' handler directly; otherwise focus moves to cboProject. F1 rebuilds the party-branch list
    ''' from PARAMS.
    ''' </summary>
    Private Sub CboPBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPBranch.KeyDown
        With Me.CboPBranch
            If e.KeyCode = Keys.Enter Then
                If cboProject.Items.Count = 1 Then
                    cboProject_KeyDown(cboProject, conset.E1)
                Else
                    cboProject.Focus()
                End If
            ElseIf e.KeyCode = Keys.F1 Then
                CboPBranch.Items.Clear()
                ' An ALL entry with code 0 is always placed first. Names are padded to 100
                ' characters before the backtick and the code.
                CboPBranch.Items.Add(LSet("ALL", 100) & "`" & "0")
                MainForm.StrSql = New SqlCommand("select issBRANCH AS CUSNAME,code as cuscode from PARAMS where ISNULL(issBRANCH,'')<>''  and isnull(Active,'')<>'N' Order By issBRANCH", MainCon)
                ' State is a ConnectionState value, and any value other than Closed counts as
                ' True. So a connection left open is closed before it is opened again.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' R counts only rows read from the database. The message below therefore appears
                ' when PARAMS has no branches, even though ALL is already in the list.
                R = 0
                While MainForm.RSS.Read
                    ' Concatenating with "" turns a database null into an empty string before the
                    ' comparison, so null names and codes are stored as blanks.
                    CboPBranch.Items.Add(LSet(IIf(MainForm.RSS.Item("CusName") & "" = "", "", Trim(MainForm.RSS.Item("CusName"))), 100) & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode")))
                    R = R + 1
                End While
                MainForm.RSS.Close()
                If R > 0 Then
                    CboPBranch.Text = CboPBranch.Items(0)
                    CboPBranch.Focus()
                Else
                    MsgBox("Party Branch Name Empty")
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Sets the help line to show the keys this box responds to.
    ''' </summary>
    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
    ''' <summary>
    ''' Selects the first project when the list has any, then sends F4 so the box opens its
    ''' drop-down list.
    ''' </summary>
    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        SendKeys.Send("{f4}")
    End Sub
    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' For this group of company codes, F1 loads only the project with code 20. All other
            ' companies get every active project.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "CPRKE" Then
                cboProject = conset.FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and projectcode=20 Order By ProjectCode", MainCon, "")
            Else
                cboProject = conset.FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "")
            End If
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            ' Reads the number after the backtick. For "Paddy`4", InStr gives 6 and Mid returns
            ' "4". With no backtick, InStr returns 0, so Mid starts at the first character and Val
            ' of a name gives 0. A zero code blocks the move to the next field.
            If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then
                MsgBox("Project Name Empty")
                Exit Sub
            End If
            ' The same company group that sees all branches moves on to RadioPB. Every other
            ' company goes to CmbParty.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "CPRKE" Or UCase(Trim(compcode)) = "HOANN" Then
                RadioPB.Focus()
            Else
                CmbParty.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' CmbParty1 gets the same highlight and help text as the project box.
    ''' </summary>
    Private Sub CmbParty1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
End Class
