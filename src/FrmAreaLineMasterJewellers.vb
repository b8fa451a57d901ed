' Maintains area lines, which are named groups of areas tied to either a day of the month (1 to
' 31) or a weekday (1 to 7), stored as one AreaLineMaster row per member area, and prints
' collection reports for one line. MsfReport lists the lines that are not deleted. Enter there
' loads a line into the Msf editor grid and Delete soft-deletes it. Escape in Msf validates the
' input and calls Save, which soft-deletes the old rows for the line code and inserts one row per
' marked area inside a single transaction. CmdRateShow_Click (outstanding bills) or SavReport
' (savings accounts) fills a scratch table and then MsfAreaReport, which can be exported, printed
' as a grid, or drawn by SKPrint_PrintPage as two-column sheets or per-customer slips. EntMode and
' the print fields LineCount, PrintCount and PrnCusCode carry state between these handlers and
' between printed pages.
Imports System.IO
Imports System.Data
Imports System.Math
Imports System.Data.DataTable
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.Management
Imports System.IO.StringReader
Imports System.Text.RegularExpressions
Public Class FrmAreaLineMasterJewellers
    ''' <summary>
    ''' R is the row index reused by the branch loops in Save and in the Delete key handler. CollBoy
    ''' holds the agent name typed before a sheet print and appears in every sheet header. LineCount
    ''' is the MsfAreaReport row where SKPrint_PrintPage starts the next page. PrintCount says which
    ''' half of a sheet page is being filled: 0 for the left half, 1 for the right. Both keep their
    ''' values between pages.
    ''' </summary>
    Dim R As Integer, PrintName As String, CollBoy As String = "", LineCount As Integer, PrintCount As Integer, Currow As Integer, PagNo As Integer
    ''' <summary>
    ''' EntMode is 1 for a new line and 2 for a line loaded from MsfReport; Save and the F1 listing
    ''' in Msf branch on it. HoCon is set only by HoConChk. MultyPrint and SlipPrint together choose
    ''' between a single slip, a run of slips and the two-column sheet in SKPrint_PrintPage.
    ''' </summary>
    Dim tcuscode As Double, cuspurity As Double = 0, StrPass As Boolean, MultyPrint As Boolean, EntMode As Integer, SkChk As Boolean, SlipPrint As Boolean, HoCon As Boolean, DefaultWt As Double
    ''' <summary>
    ''' StrColumn and StrInsert collect the column list and the value list of one insert in Save.
    ''' They are rebuilt from scratch for each marked area, so nothing carries over between rows.
    ''' </summary>
    Dim StrColumn As String, StrInsert As String, TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim SchemeYear As String, SchemeWC As String, cond As Integer
    Public g As Short
    ''' <summary>
    ''' SkCon receives the answer to Save's own confirmation. PrnCusCode is the customer code the
    ''' print routine is on; because it is a field, a customer's bills stay grouped across page
    ''' breaks, and 0 means no customer has been chosen yet.
    ''' </summary>
    Dim CUSNO As Short, SkCon As String, PStrInsert As String, PStrColumn As String, edno As Double, cuscode As Double, Ecuscode As Double, PrnCusCode As Double, b As String
    Dim camt As Double = 0, CWt As Double, CTotAmt As Double, CTotWt As Double, DAmt As Double, DWt As Double, DTotAmt As Double, DTotWt As Double
    ''' <summary>
    ''' Re-applies the fixed size and top-left position on every activation. It also keeps
    ''' KeyPreview on, so the form sees key presses before its controls do.
    ''' </summary>
    Private Sub FrmAreaLineMasterJewellers_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub
    ''' <summary>
    ''' Shows the main form's picture again and clears the VFrmAreaLineMasterJewellers flag, so the
    ''' main form treats this window as closed before ViewSet runs.
    ''' </summary>
    Private Sub FrmAreaLineMasterJewellers_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmAreaLineMasterJewellers = False
        MainForm.ViewSet()
    End Sub
    Private Sub FrmAreaLineMasterJewellers_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The timer runs for as long as the form is open and repeats the main form's date check on
        ' every tick.
        SkTimer.Enabled = True
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        ' For the company codes in this list, the Tamil-name option is shown and preselected and
        ' lines default to weekday mode. Every other company gets day-of-month lines and the
        ' option stays hidden. The same list of codes decides in MsfAreaReport_KeyDown whether
        ' slips and sheets are drawn or the plain grid print is used.
        If UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRAG" Or UCase(Trim(compcode)) = "SRR98" Or UCase(Trim(compcode)) = "SRR90" Or UCase(Trim(compcode)) = "SRR91" Or UCase(Trim(compcode)) = "SRR92" Or UCase(Trim(compcode)) = "SRRAC" Or UCase(Trim(compcode)) = "SRRAD" Or UCase(Trim(compcode)) = "SRRAE" Or UCase(Trim(compcode)) = "SRRAV" Or UCase(Trim(compcode)) = "SRRA9" Or UCase(Trim(compcode)) = "SRR75" Then
            ChkTamil.Visible = True
            ChkTamil.Checked = True
            CboDateDay.Text = "WEEKDAY"
        Else
            CboDateDay.Text = "DATE"
            ChkTamil.Visible = False
        End If
        ' The connections must be opened before anything queries HeadMainCon. When they fail to
        ' open, the flag is cleared and the form is closed.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            VFrmAreaLineMasterJewellers = False
            Me.Close()
        End If
        ' Fills the day picker for the current mode: the numbers 1 to 31 in date mode, or seven
        ' weekday entries, Sunday being 1, each ending in a backtick and its number. Every reader
        ' in this form takes the day as Val of the text after the backtick. The same strings are
        ' written back in MsfReport_KeyDown, so their spelling and padding must stay in step.
        With CboDayDate
            Dim K As Integer, J As Integer
            Dim I As Integer
            .Items.Clear()
            If CboDateDay.Text = "DATE" Then
                K = 0
                K = 1
                For J = K To 31
                    .Items.Add(J)
                Next
            Else
                .Items.Add("SUNDAY    `1")
                .Items.Add("MONDAY    `2")
                .Items.Add("TUESDAY   `3")
                .Items.Add("WEDNESDAY `4")
                .Items.Add("THURSDAY  `5")
                .Items.Add("FRIDAY    `6")
                .Items.Add("SATURDAY  `7")
            End If
            ' Index 1 is the second entry, so the default is day 2 in date mode and MONDAY `2 in
            ' weekday mode.
            .Text = .Items.Item(1)
        End With
    End Sub

    Private Sub SkTimer_Tick(sender As Object, e As EventArgs) Handles SkTimer.Tick
        ' Compares the main form's two date pickers. Once the from-date is later than the to-date,
        ' the timer stops, the message appears and End terminates the whole application, not just
        ' this form.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True

        ' Only minimizes the form, so FormClosed does not run and the VFrmAreaLineMasterJewellers
        ' flag stays set.
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Starts a new line. EntMode 1 makes the next F1 in Msf list the active areas unmarked,
        ' and makes the Escape save check the name against all existing lines and assign a fresh
        ' code.
        EntMode = 1
        MsfAreaReport.Visible = False
        CboDayDate.Focus()
        ' F4 drops down the list of the focused combo box, so the user starts by picking a day.
        SendKeys.Send("{F4}")
    End Sub
    Private Sub CboDayDate_Enter(sender As Object, e As EventArgs) Handles CboDayDate.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Colors the control aqua when Pattern is 1 and white for any other value. The argument is a
    ''' late-bound Object, so any control with a BackColor property can be passed.
    ''' </summary>
    Sub BackColorSk(ByVal [Str] As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            [Str].backcolor = Color.Aqua
        Else
            [Str].BackColor = Color.White
        End If
    End Sub

    Private Sub CboDayDate_KeyDown(sender As Object, e As KeyEventArgs) Handles CboDayDate.KeyDown
        ' Enter moves on to the line name. F1 rebuilds the day list with the same code as Load, so
        ' after CboDateDay changes, the list must be refreshed here for the entries to match the
        ' mode.
        If e.KeyCode = Keys.Enter Then
            CboLineName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CboDayDate
                Dim K As Integer, J As Integer
                Dim I As Integer
                .Items.Clear()
                If CboDateDay.Text = "DATE" Then
                    K = 0
                    K = 1
                    For J = K To 31
                        .Items.Add(J)
                    Next
                Else
                    .Items.Add("SUNDAY    `1")
                    .Items.Add("MONDAY    `2")
                    .Items.Add("TUESDAY   `3")
                    .Items.Add("WEDNESDAY `4")
                    .Items.Add("THURSDAY  `5")
                    .Items.Add("FRIDAY    `6")
                    .Items.Add("SATURDAY  `7")
                End If
                .Text = .Items.Item(1)
            End With
        End If
    End Sub
    Private Sub CboDayDate_Leave(sender As Object, e As EventArgs) Handles CboDayDate.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLineName.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLineName.KeyDown
        ' A blank line name keeps focus here. F1 lists the existing line names for the chosen day.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboLineName.Text) = "" Then
                MsgBox("Invalid Line Name")
            Else
                Msf.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' The day number is Val of the text after the backtick. For "WEDNESDAY `4" the
            ' backtick is at position 11, Mid from 12 gives "4" and Val gives 4. A date such as
            ' "15" has no backtick, so InStr returns 0, Mid starts at 1 and Val gives 15. Only
            ' Days is filtered, not WeekDayDate, so date 3 and TUESDAY `3 list the same lines.
            CboLineName = FillComboBoxNormal(CboLineName, "Select distinct AreaLineName Name from AreaLineMaster where isnull(de,'')<>'Y' and Days=" & Val(Trim(Mid(CboDayDate.Text, InStr(Trim(CboDayDate.Text), "`") + 1))) & " Order by AreaLineName", HeadMainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CboStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLineName.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub Msf_Click(sender As Object, e As EventArgs) Handles Msf.Click
    End Sub
    Private Sub Msf_GetRowErrorInfo(sender As Object, e As GetErrorInfoEventArgs) Handles Msf.GetRowErrorInfo
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Keys in the editor grid: Space toggles the mark on one row, Ctrl+A marks every row,
        ' Ctrl+R clears every mark, Escape validates and saves, and F1 loads the area list. Row 0
        ' is the header row, so nothing happens while it is current.
        Dim I As Integer = 0
        With Msf
            If .Row = 0 Then Exit Sub
            If e.KeyCode = Keys.Space Then
                I = .Row
                ' A row counts as marked when its Sele cell, trimmed and upper-cased, is Y.
                ' Unmarking writes an empty string rather than the single space the F1 query
                ' supplies.
                If UCase(Trim(.Item(I, "Sele") & "")) = "Y" Then
                    .Item(I, "Sele") = ""
                Else
                    .Item(I, "Sele") = "Y"
                End If
            ElseIf e.KeyCode = Keys.A And (Control.ModifierKeys = Keys.Control) Then
                For I = 1 To .Rows.Count - 1
                    .Item(I, "Sele") = "Y"
                Next
            ElseIf e.KeyCode = Keys.R And (Control.ModifierKeys = Keys.Control) Then
                For I = 1 To .Rows.Count - 1
                    .Item(I, "Sele") = ""
                Next
            ElseIf e.KeyCode = Keys.Escape Then
                ' Date mode needs a day above 0. Weekday mode needs a backtick followed by a
                ' positive number, so "MONDAY `2" passes but a typed "MONDAY" fails and returns
                ' focus to the day picker.
                If UCase(Trim(CboDateDay.Text)) = "DATE" Then
                    If Val(CboDayDate.Text) <= 0 Then
                        MsgBox("Invalid Day")
                        CboDayDate.Focus()
                        Exit Sub
                    End If
                Else
                    If InStr(Trim(CboDayDate.Text), "`") <= 0 Then
                        MsgBox("Invalid Day")
                        CboDayDate.Focus()
                        Exit Sub
                    End If
                    If Val(Mid(Trim(CboDayDate.Text), InStr(Trim(CboDayDate.Text), "`") + 1)) <= 0 Then
                        MsgBox("Invalid Day")
                        CboDayDate.Focus()
                        Exit Sub
                    End If
                End If
                If Trim(CboLineName.Text) = "" Then
                    MsgBox("Invalid Line Name")
                    Exit Sub
                End If
                Dim strsql As SqlDataReader = Nothing
                ' In add mode the name is checked against every AreaLineMaster row with no
                ' deletion filter, so the name of a soft-deleted line also blocks it. The new code
                ' is the highest code plus one: with codes up to 7 it becomes 8. On an empty table
                ' the maximum is NULL, Val of an empty string is 0, and the code becomes 1. The
                ' aggregate query always returns one row, so the earlier 1 is always overwritten.
                If EntMode = 1 Then
                    strsql = SKDATA("Select * from AreaLineMaster where AreaLineName='" & Replace(Trim(CboLineName.Text), "'", "''") & "'", HeadMainCon)
                    If strsql.Read Then
                        MsgBox("This Line Name Already Exist")
                        CboLineName.Focus()
                        Exit Sub
                    Else
                        TxtCode.Text = 1
                    End If
                    strsql = SKDATA("Select max(AreaLineCode) Code  from AreaLineMaster ", HeadMainCon)
                    If strsql.Read Then
                        TxtCode.Text = Val(strsql!Code & "") + 1
                    End If
                Else
                    ' In edit mode the name is rejected only when a row with a different code uses
                    ' it, so saving a line under its own name passes. TxtCode keeps the code
                    ' loaded from MsfReport.
                    strsql = SKDATA("Select * from AreaLineMaster where AreaLineName='" & Replace(Trim(CboLineName.Text), "'", "''") & "' and isnull(AreaLineCode,0)<>" & Val(TxtCode.Text) & "", HeadMainCon)
                    If strsql.Read Then
                        MsgBox("This Line Name Already Exist")
                        CboLineName.Focus()
                        Exit Sub
                    Else
                    End If
                End If
                ' Counts rows whose Sele is exactly Y. Zero blocks the save; otherwise the count
                ' is shown in the question, and Save then asks its own add or edit confirmation as
                ' well.
                Dim T1 As Long = 0
                For I = 1 To .Rows.Count - 1
                    If .Item(I, "Sele") = "Y" Then
                        T1 = T1 + 1
                    End If
                Next
                If T1 = 0 Then
                    MsgBox("No Areas Selected")
                    Msf.Focus()
                    Exit Sub
                Else
                    If MsgBox("Your Selected Areas " & T1 & " Are You Confirm Save", vbQuestion + vbYesNo, "S.Solsatro") = vbYes Then
                        Save()
                    End If
                End If
            ElseIf e.KeyCode = Keys.F1 Then
                ' F1 opens its own connection on HeadMainStr and rebinds Msf, which replaces any
                ' earlier list and discards marks made on it.
                Dim S As SqlConnection
                S = New SqlConnection
                S.ConnectionString = HeadMainStr
                S.Open()
                Dim D3 As SqlDataAdapter, D2 As New DataSet, SqlStr As String
                SqlStr = ""
                ' Edit mode lists the areas already on this line first, marked Y with Sno 0, then
                ' the remaining areas unmarked with Sno 1. Sorting by Sno keeps the members on
                ' top. Add mode lists only active areas, none marked.
                If EntMode = 2 Then
                    ' The areas come from AreaMaster, so each saved area keeps its AreaCode.
                    SqlStr = "Select  Distinct 'Y' Sele,AreaName City,0 Sno,AreaCode CityCode from AreaMaster where isnull(AreaName,'')<>'' and isnull(AreaCode,'') in(select distinct isnull(AreaCode,'') from AreaLineMaster where isnull(de,'')<>'Y' and AreaLineCode=" & Val(TxtCode.Text) & ") "
                    ' UNION also removes duplicate rows. Members and non-members differ in Sele
                    ' and Sno, so each area appears once, and ORDER BY Sno, City applies to the
                    ' combined result.
                    SqlStr = SqlStr + " union "
                    SqlStr = SqlStr + " Select  Distinct ' ' Sele,AreaName City,1 Sno,AreaCode CityCode from AreaMaster where isnull(AreaName,'')<>'' and isnull(AreaCode,'') not in(select distinct isnull(AreaCode,'') from AreaLineMaster where isnull(de,'')<>'Y' and AreaLineCode=" & Val(TxtCode.Text) & ") Order by Sno,City"
                Else
                    ' In add mode only areas whose Active is N are left out; a NULL Active counts
                    ' as active.
                    SqlStr = "Select  Distinct ' ' Sele,AreaName City,0 Sno,AreaCode CityCode from AreaMaster where isnull(AreaName,'')<>'' and isnull(Active,'')<>'N' order by City"
                End If
                D3 = New SqlDataAdapter(SqlStr, S)
                ' The DataSet table name gets Node_Id appended, and each F1 fills a new DataSet.
                D3.Fill(D2, "SKLines" & Node_Id)
                With Msf
                    ' Clearing DataSource before rebinding makes the grid rebuild its columns from
                    ' the new table. Save reads Sele, City and CityCode by column name, so these
                    ' query aliases must stay as they are.
                    .DataSource = Nothing
                    .DataSource = D2.Tables("SKLines" & Node_Id)
                    .Refresh()
                    .Cols(0).Width = 50
                    .Cols(1).Width = 350
                    .Cols(2).Visible = False
                    .Cols(3).Visible = False
                    .Focus()
                End With
            End If
        End With
    End Sub

    Private Sub Save()
        ' Runs only after the user confirms in Msf. The whole write happens on one new connection
        ' and one transaction: in edit mode the line's existing rows are soft-deleted, then one
        ' row is inserted per marked area. On success the work is committed and the lists are
        ' refreshed; any error shows its message and rolls everything back.
        Dim G3 As SqlDataReader = Nothing
        Dim TRANS As SqlTransaction
        Dim CMDINSERT As SqlCommand
        Dim S As SqlConnection
        If EntMode = 1 Then
            SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            SkCon = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        If SkCon = vbYes Then
            ' Any runtime error from here jumps to Save_Err. The success path also falls through
            ' into Save_Err, where an empty Err.Description is what tells the two apart.
            On Error GoTo Save_Err
            S = New SqlConnection(HeadMainStr)
            S.Open()
            ' A query whose condition is never true is run and its reader closed before
            ' BeginTransaction. The reader must be closed because a SqlConnection cannot run
            ' another command while a reader is open. Setting CMDINSERT.Transaction ties every
            ' later ExecuteNonQuery to this transaction.
            CMDINSERT = New SqlCommand("Select * from sysobjects where 1=2", S)
            G3 = CMDINSERT.ExecuteReader
            If G3.IsClosed = False Then G3.Close()
            TRANS = S.BeginTransaction
            CMDINSERT.Transaction = TRANS

            ' Editing means soft-deleting every row of this code and inserting the marked areas
            ' again, so areas left unmarked drop out of the line. Because both steps share the
            ' transaction, a failure on any insert also undoes the soft-delete.
            If EntMode = 2 Then
                Dim CMD8 As SqlCommandBuilder, DA8 As SqlDataAdapter, DT8 As DataTable, SqlConnectionstr8 As SqlConnection, strsql8 As String
                CMD8 = New SqlCommandBuilder
                DA8 = New SqlDataAdapter
                DT8 = New DataTable
                SqlConnectionstr8 = New SqlConnection
                SqlConnectionstr8.ConnectionString = HeadMainStr
                SqlConnectionstr8.Open()
                strsql8 = ""
                DT8 = New DataTable
                ' The branch table is read on a separate connection outside the transaction. Each
                ' branch with a nonzero code adds one BR column assignment: codes 0, 1 and 3 give
                ' "BR1='',BR3=''," so AreaLineMaster needs a BR column for every such branch, or
                ' the update fails and the save rolls back.
                DA8 = New SqlDataAdapter("Select * from branch Order by BranchCode", SqlConnectionstr8)
                CMD8 = New SqlCommandBuilder(DA8)
                DA8.Fill(DT8)
                R = 0
                Do While R < DT8.Rows.Count
                    If Val(DT8.Rows(R)("BranchCode") & "") <> 0 Then
                        strsql8 = strsql8 & "BR" & Val(DT8.Rows(R)("BranchCode") & "") & "='',"
                    End If
                    R = R + 1
                Loop
                ' Besides setting De to Y, this blanks Transfered and the branch columns and
                ' records the numeric user code and the time as unpadded hour:minute:second. For
                ' example, 9:05:07 is written as 9:5:7.
                CMDINSERT.CommandText = "update AreaLineMaster set Transfered=''," & strsql8 & "De='Y',destaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where AreaLineCode=" & Val(TxtCode.Text)
                CMDINSERT.ExecuteNonQuery()
            End If
            With Msf
                Dim J As Integer
                ' One insert per marked row. The line name, area name and area code are
                ' upper-cased and single quotes are doubled before being spliced into the SQL
                ' text.
                For J = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(J, "Sele") & "")) = "Y" Then
                        StrColumn = "AreaLineName,"
                        StrInsert = "'" & UCase(Replace(Trim(CboLineName.Text), "'", "''")) & "',"
                        StrColumn = StrColumn & "AreaLineCode,"
                        StrInsert = StrInsert & "" & Val(Trim(TxtCode.Text)) & ","
                        StrColumn = StrColumn & "Area,"
                        StrInsert = StrInsert & "'" & UCase(Replace(Trim(.Item(J, "City") & ""), "'", "''")) & "',"
                        StrColumn = StrColumn & "AreaCode,"
                        StrInsert = StrInsert & "'" & UCase(Replace(Trim(.Item(J, "CityCode") & ""), "'", "''")) & "',"
                        StrColumn = StrColumn & "Days,"
                        ' Days is parsed the same way as in CboStaff_KeyDown, and WeekDayDate
                        ' records D or W so readers know whether Days is a date or a weekday
                        ' number.
                        If UCase(Trim(CboDateDay.Text)) = "DATE" Then
                            StrInsert = StrInsert & "" & Val(Trim(CboDayDate.Text)) & ","
                        Else
                            StrInsert = StrInsert & "" & Val(Trim(Mid(CboDayDate.Text, InStr(Trim(CboDayDate.Text), "`") + 1))) & ","
                        End If
                        StrColumn = StrColumn & "WeekDayDate,"
                        If UCase(Trim(CboDateDay.Text)) = "DATE" Then
                            StrInsert = StrInsert & "'D',"
                        Else
                            StrInsert = StrInsert & "'W',"
                        End If
                        ' updated is stored as dd/MMM/yyyy text and uptime unpadded. upstaff
                        ' stores the user name, whereas the soft-delete stores the numeric user
                        ' code in destaff.
                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "upstaff"
                        StrInsert = StrInsert & "'" & Replace(Trim(MainForm.LBLUSERNAME.Text), "'", "''") & "'"
                        CMDINSERT.CommandText = "insert into AreaLineMaster(" & StrColumn & ") values (" & StrInsert & ")"
                        CMDINSERT.ExecuteNonQuery()
                    End If
                Next
            End With
' Reached both after a failure and after the last insert, so the following test has to decide
' which of the two happened.
Save_Err:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                If TRANS IsNot Nothing Then TRANS.Rollback()
                If S IsNot Nothing Then S.Dispose()
                Exit Sub
            Else
                ' Commits, refreshes MsfReport, then calls CmdAdd_Click, which sets EntMode back
                ' to 1 and reopens the day list for the next entry. Msf keeps the rows it showed.
                TRANS.Commit()
                S.Dispose()
                MsgBox("Saved", vbInformation + vbMsgBoxSetForeground, "S.Solsatro")
                CmdView_Click(CmdView, SKClick)
                CmdAdd_Click(CmdAdd, SKClick)
            End If
        End If
    End Sub
    Private Sub CboDayDate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboDayDate.SelectedIndexChanged
    End Sub

    Private Sub CboLineName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboLineName.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Lists every line that is not deleted as a group: a header row (Sno 0) followed by one row
    ''' per member area (Sno 1). It reads from a connection it opens and closes itself.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        MsfAreaReport.Visible = False
        Dim D1 As SqlConnection
        D1 = New SqlConnection
        D1.ConnectionString = HeadMainStr
        D1.Open()
        Dim D2 As SqlDataAdapter, D5 As New DataSet, SqlStr As String
        SqlStr = ""
        SqlStr = "Select 1 Sno,Area Area,AreaLineCode,AreaCode,WeekDayDate,Days,AreaLineName,0 AreaOrder from AreaLineMaster D where isnull(de,'')<>'Y' "
        ' The header text is the line name, four spaces from the padded char(4), then the weekday
        ' name; date lines get nothing after the spaces. Line NORTH with W and Days 2 shows "NORTH
        ' MONDAY". Grouping gives one header per name, code, mode and day. The header's AreaCode
        ' is NULL but its AreaLineCode is kept, so Enter on a header loads the line too.
        SqlStr = SqlStr + " union all Select 0 Sno,cast(AreaLineName as varchar(50))+ cast(' ' as char(4)) + cast((case when isnull(WeekDayDate,'')='W' then (case when isnull(days,0)=1 then 'SUNDAY' when isnull(days,0)=2 then 'MONDAY' when isnull(days,0)=3 then 'TUESDAY' when isnull(days,0)=4 then 'WEDNESDAY' when isnull(days,0)=5 then 'THURSDAY' when isnull(days,0)=6 then 'FRIDAY' when isnull(days,0)=7 then 'SATURDAY' end) else '' end) as varchar(50)) Area,AreaLineCode,Null,WeekDayDate,Days,AreaLineName,0 AreaOrder from AreaLineMaster D where isnull(de,'')<>'Y' group by AreaLineName,AreaLineCode,WeekDayDate,Days "
        ' Sorting by name and then Sno puts each header directly above its areas. AreaOrder is the
        ' constant 0 in both halves, so it never changes the order.
        SqlStr = SqlStr + " Order by AreaLineName,Sno,AreaOrder,Area"
        D2 = New SqlDataAdapter(SqlStr, D1)
        D2.Fill(D5, "SKLiness" & Node_Id)
        D1.Close()
        With MsfReport
            .DataSource = Nothing
            .DataSource = D5.Tables("SKLiness" & Node_Id)
            .Refresh()
            ' Only the second grid column stays visible. MsfReport_KeyDown still reads the hidden
            ' AreaLineCode, WeekDayDate, Days and AreaLineName by name.
            .Cols(0).Visible = False
            .Cols(1).Width = 350
            For J As Integer = 2 To .Cols.Count - 1
                .Cols(J).Visible = False
            Next
            ' Eight colored styles are registered on the grid, and only header rows get one:
            ' yellow, on every column.
            Dim F2 As CellStyle = Nothing
            Dim F1 As CellStyle = Nothing
            Dim F3 As CellStyle = Nothing
            Dim F6 As CellStyle = Nothing
            Dim F4 As CellStyle = Nothing
            Dim F7 As CellStyle = Nothing
            Dim F5 As CellStyle = Nothing
            Dim F8 As CellStyle = Nothing
            F3 = Nothing
            F3 = .Styles.Add("Yellow")
            F3.BackColor = Color.Yellow
            F8 = Nothing
            F8 = .Styles.Add("Cyan")
            F8.BackColor = Color.Cyan
            F2 = Nothing
            F2 = .Styles.Add("White")
            F2.BackColor = Color.White
            F1 = Nothing
            F1 = .Styles.Add("Blue")
            F1.BackColor = Color.MediumPurple
            F6 = Nothing
            F6 = .Styles.Add("Green")
            F6.BackColor = Color.LimeGreen
            F4 = Nothing
            F4 = .Styles.Add("Rose")
            F4.BackColor = Color.DeepPink
            F5 = Nothing
            F5 = .Styles.Add("Gray")
            F5.BackColor = Color.LightGray
            F7 = Nothing
            F7 = .Styles.Add("Orange")
            F7.BackColor = Color.Orange
            Dim K As Integer = 0
            Dim I As Integer
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, "Sno")) = 0 Then
                    For K = 0 To .Cols.Count - 1
                        .SetCellStyle(I, K, F3)
                    Next
                End If
            Next I
            .Focus()
        End With
    End Sub

    Private Sub MsfReport_Click(sender As Object, e As EventArgs) Handles MsfReport.Click
    End Sub

    Private Sub MsfReport_GetRowErrorInfo(sender As Object, e As GetErrorInfoEventArgs) Handles MsfReport.GetRowErrorInfo
    End Sub

    ''' <summary>
    ''' Keys on the line list: Enter loads the line for editing, Delete soft-deletes it, Ctrl+P
    ''' prints the grid and F4 exports it.
    ''' </summary>
    Private Sub MsfReport_KeyDown(sender As Object, e As KeyEventArgs) Handles MsfReport.KeyDown
        Dim I As Integer = 0
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Row <= 0 Then Exit Sub
            I = 0
            With MsfReport
                ' CmdAdd_Click runs first because it sets EntMode to 1, hides the report and opens
                ' the day list. EntMode becomes 2 only at the end of this branch, so moving that
                ' assignment earlier would let this call undo it.
                Call CmdAdd_Click(CmdAdd, SKClick)
                I = .Row
                If Val(.Item(I, "AreaLineCode") & "") <= 0 Then
                    MsgBox("Invalid Area Line")
                    Exit Sub
                End If
                ' Weekday lines set the day box to the day's entry; date lines set it to the day number.
                If UCase(Trim(.Item(I, "WeekDayDate") & "")) = "W" Then
                    If Val(.Item(I, "Days") & "") = 1 Then
                        CboDayDate.Text = "SUNDAY    `1"
                    ElseIf Val(.Item(I, "Days") & "") = 2 Then
                        CboDayDate.Text = "MONDAY    `2"
                    ElseIf Val(.Item(I, "Days") & "") = 3 Then
                        CboDayDate.Text = "TUESDAY   `3"
                    ElseIf Val(.Item(I, "Days") & "") = 4 Then
                        CboDayDate.Text = "WEDNESDAY `4"
                    ElseIf Val(.Item(I, "Days") & "") = 5 Then
                        CboDayDate.Text = "THURSDAY  `5"
                    ElseIf Val(.Item(I, "Days") & "") = 6 Then
                        CboDayDate.Text = "FRIDAY    `6"
                    ElseIf Val(.Item(I, "Days") & "") = 7 Then
                        CboDayDate.Text = "SATURDAY  `7"
                    End If
                Else
                    ' Date lines store the day number itself, so it goes straight into the text.
                    CboDayDate.Text = Val(.Item(I, "Days") & "")
                End If
                CboLineName.Text = Trim(.Item(I, "AreaLineName") & "")
                TxtCode.Text = Val(.Item(I, "AreaLineCode") & "")
                Dim D1 As SqlConnection
                D1 = New SqlConnection
                D1.ConnectionString = HeadMainStr
                D1.Open()
                Dim D2 As SqlDataAdapter, D5 As New DataSet, SqlStr As String
                SqlStr = ""
                ' The editor receives only the line's current areas, all marked Y, with each name
                ' looked up from AreaMaster by code; City is NULL when the code is missing there.
                ' Pressing F1 in Msf afterwards reloads the list in edit mode with the other areas
                ' listed below.
                SqlStr = "Select  Distinct 'Y' Sele,(select top 1 AreaName from AreaMaster where isnull(AreaCode,'')=isnull(D.AreaCode,'')) City,0 Sno,AreaCode CityCode from AreaLineMaster D where isnull(AreaLineCode,0)=" & Val(TxtCode.Text) & " and isnull(De,'')<>'Y' Order by City"
                D2 = New SqlDataAdapter(SqlStr, D1)
                D2.Fill(D5, "SKLines" & Node_Id)
                With Msf
                    .DataSource = Nothing
                    .DataSource = D5.Tables("SKLines" & Node_Id)
                    .Refresh()
                    .Cols(0).Width = 50
                    .Cols(1).Width = 350
                    .Cols(2).Visible = False
                    .Cols(3).Visible = False
                    .Focus()
                End With
                EntMode = 2
            End With
        ElseIf e.KeyCode = Keys.Delete Then
            ' The confirmation comes before the row check, so it is asked even while the header
            ' row of the grid is current.
            If MsgBox("Are You Confirm Delete", vbCritical + vbYesNo, "S.Solsatro") = vbNo Then
                Exit Sub
            End If
            If MsfReport.Row <= 0 Then Exit Sub
            Dim K As Integer = 0
            Dim strsql7 As String
            With MsfReport
                K = 0
                K = .Row
                ' The whole line, meaning every area row with this code, is soft-deleted with the
                ' same update as Save's edit step. It runs through SKCREATE on HeadMainCon without
                ' a transaction, and the list is refreshed only when SKCREATE reports success.
                If Val(.Item(K, "AreaLineCode") & "") <= 0 Then
                    MsgBox("Invalid Area Line")
                    Exit Sub
                End If
                TxtCode.Text = Val(.Item(K, "AreaLineCode") & "")
            End With
            Dim CMD8 As SqlCommandBuilder, DA8 As SqlDataAdapter, DT8 As DataTable, SqlConnectionstr8 As SqlConnection, strsql8 As String
            CMD8 = New SqlCommandBuilder
            DA8 = New SqlDataAdapter
            DT8 = New DataTable
            SqlConnectionstr8 = New SqlConnection
            SqlConnectionstr8.ConnectionString = HeadMainStr
            SqlConnectionstr8.Open()
            strsql8 = ""
            DT8 = New DataTable
            DA8 = New SqlDataAdapter("Select * from branch Order by BranchCode", SqlConnectionstr8)
            CMD8 = New SqlCommandBuilder(DA8)
            DA8.Fill(DT8)
            R = 0
            Do While R < DT8.Rows.Count
                If Val(DT8.Rows(R)("BranchCode") & "") <> 0 Then
                    strsql8 = strsql8 & "BR" & Val(DT8.Rows(R)("BranchCode") & "") & "='',"
                End If
                R = R + 1
            Loop
            strsql7 = "update AreaLineMaster set Transfered=''," & strsql8 & "De='Y',destaff=" & Val(Trim(MainForm.lblusercode.Text)) & ",detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where AreaLineCode=" & Val(TxtCode.Text)
            If SKCREATE(strsql7, HeadMainCon) Then
                CmdView_Click(CmdView, SKClick)
            Else
                MsgBox("Failed Kindly ReTry")
            End If
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim MName As String = ""
            MName = "AREA LINE MASTER as on " & Now.ToString("dd/MMM/yyyy")
            ' Prints with the grid fitted to page width and shows the preview, page setup and
            ' print dialogs. The title goes in the header, and the two tabs in the footer string
            ' push the page counter into the footer's right-hand section.
            MsfReport.PrintGrid("AREALINEMASTER", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, MName, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 saves the grid as an .xls file. Cancelling the dialog leaves FileName empty,
            ' which stops with a message.
            Dim SaveFileDialog1 As New SaveFileDialog
            Dim FileName As String = ""
            SaveFileDialog1.Filter = "(*.xls)|*.xls"
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FileName = SaveFileDialog1.FileName
            End If
            SaveFileDialog1.Dispose()
            If Trim(FileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The fixed header cells are included, so the sheet carries column titles. The file is
            ' already written when automation is tried, so a failure to start the spreadsheet
            ' application only skips opening it.
            MsfReport.SaveExcel(FileName, "AREALINEMASTER", FileFlags.IncludeFixedCells)
            Dim ExcelApp As Object
            Try
                ExcelApp = CreateObject("Excel.Application")
            Catch ex As Exception
                ExcelApp = Nothing
            End Try
            If ExcelApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ExcelApp.Workbooks.Open(FileName)
            ExcelApp.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Builds the savings collection list for the line typed in CboLineName. Open savings accounts
    ''' of the line's customers are copied with their totals into a scratch table, then shown in
    ''' MsfAreaReport under a line-name header row.
    ''' </summary>
    Private Sub SavReport()
        MsfAreaReport.Visible = False
        Dim D1 As SqlConnection
        D1 = New SqlConnection
        D1.ConnectionString = BackStr
        D1.Open()
        Dim D2 As SqlDataAdapter, D5 As New DataSet, SqlStr As String, StrPayments As Double
        SqlStr = ""
        ' The SELECT INTO below creates this table, and SQL Server rejects that when the table
        ' already exists, so SKCLEAR is called on the same name first.
        SKCLEAR("SKSavMArea" & Trim(Node_Id), BackCon)
        ' The SAVINGSCODE parameter must be set to a nonzero number. Only SavTran and SavTranL
        ' rows whose CusCode equals that value are counted in the totals below.
        SqlStr = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        If Val(SqlStr) = 0 Then
            MsgBox("Please Set SAVINGSCODE in ParamControl")
            Exit Sub
        End If
        StrPayments = Val(SqlStr)
        ' One row per account: area name through the customer's AreaCode, customer name (NameT
        ' when ChkTamil is checked and NameT is not blank), amount, scheme and join date.
        SqlStr = "select (select top 1 AreaName from " & MAINDB & ".Dbo.AreaMaster where AreaCode=(select Top 1 AreaCode from " & MAINDB & ".Dbo.Customer where cuscode=D.CusCode)) AreaName,(select top 1 " & IIf(ChkTamil.Checked = True, "(case when isnull(NameT,'')='' then CusName else NameT end)", "CusName") & " from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,CusCode,Amount,SchemeCode,SavNo,Jdate,(select top 1 SchemeName from " & MAINDB & ".Dbo.Scheme where SchemeCode=D.SchemeCode) SchemeName"
        ' RecAmount sums both tables, with R rows added and all others subtracted, and treats a
        ' missing side as 0. For example, SavTran R 500 and R 500 plus SavTranL R 1000 and I 200
        ' give 1800. No_Ins counts every matching row in both tables, and RecDate and RecDate1
        ' keep each table's latest date.
        SqlStr = SqlStr & ",isnull((select SUM(case when RecIss='R' then Amount else -Amount end) from " & TRANDB & ".Dbo.SavTran where SavNo=d.SavNo and SchemeCode=d.SchemeCode and ISNULL(de,'')<>'Y' and CusCode=" & StrPayments & "),0)+isnull((select SUM(case when RecIss='R' then Amount else -Amount end) from " & TRANDB & ".Dbo.SavTranL where SavNo=d.SavNo and SchemeCode=d.SchemeCode and ISNULL(de,'')<>'Y' AND CusCode=" & StrPayments & "),0) RecAmount "
        SqlStr = SqlStr & ",isnull((select count(*) from " & TRANDB & ".Dbo.SavTran where SavNo=d.SavNo and SchemeCode=d.SchemeCode and ISNULL(de,'')<>'Y' and CusCode=" & StrPayments & "),0)+isnull((select count(*) from " & TRANDB & ".Dbo.SavTranL where SavNo=d.SavNo and SchemeCode=d.SchemeCode and ISNULL(de,'')<>'Y' AND CusCode=" & StrPayments & "),0) No_Ins "
        SqlStr = SqlStr & ",(select max(RecDate) from " & TRANDB & ".Dbo.SavTran where SavNo=d.SavNo and SchemeCode=d.SchemeCode and ISNULL(de,'')<>'Y' and CusCode=" & StrPayments & ") RecDate,(select max(RecDate) from " & TRANDB & ".Dbo.SavTranL where SavNo=d.SavNo and SchemeCode=d.SchemeCode and ISNULL(de,'')<>'Y' AND CusCode=" & StrPayments & ") RecDate1 "
        SqlStr = SqlStr & " into SKSavMArea" & Trim(Node_Id) & " from " & TRANDB & ".Dbo.SavMaster D where ISNULL(de,'')<>'Y' "
        ' Only accounts that are not deleted and not closed, of customers whose AreaCode belongs
        ' to a live row of any line with this name. Because the match is by name, every code
        ' sharing the name is included.
        SqlStr = SqlStr & " and isnull(Closed,'')<>'Y' and CusCode in(Select distinct CusCode from " & MAINDB & ".Dbo.customer where ISNULL(AreaCode,'') in(select distinct isnull(AreaCode,'') from " & MAINDB & ".Dbo.AreaLineMaster where ISNULL(de,'')<>'Y' and AreaLineName='" & Replace(Trim(CboLineName.Text), "'", "''") & "')) "
        If SKCREATE(SqlStr, BackCon) = False Then
            MsgBox("Create Error Kindly ReTry")
            Exit Sub
        Else
            ' Detail rows (Sno 1) need an Amount above 0. For RecDates, a NULL RecDate passes
            ' through isnull as 1900-01-01, which equals the converted empty string, so it falls
            ' back to RecDate1; style 103 formats the result as dd/mm/yyyy. Received is always
            ' NULL. The address joins the customer's parts with blanks in place of NULL parts.
            SqlStr = "select 1 Sno,AreaName,CusName,(select top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,SavNo,convert(varchar,JDate,103) JoinDates,Amount,convert(varchar,(case when isnull(RecDate,'')='' then RecDate1 else RecDate end),103) RecDates,JDate,No_Ins,RecAmount,Null Received,CusCode,(select top 1 cast(isnull(Doorno,'') as varchar(40))  + ' ' + cast(isnull(Add1,'') as varchar(100))  + ' ' + cast(isnull(Add2,'') as varchar(100))  + ' ' + cast(isnull(Add3,'') as varchar(100))   + ' ' + cast(isnull(Area,'') as varchar(100))  + ' ' + cast(isnull(City,'') as varchar(100))  + ' ' + cast(isnull(Taluca,'') as varchar(100))    from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Address from SKSavMArea" & Trim(Node_Id) & " D where isnull(Amount,0)>0 "
            ' The header row (Sno 0) carries the line name in CusName. Because it is TOP 1 of the
            ' filtered table, it appears only when at least one detail row exists, and sorting by
            ' Sno puts it first.
            SqlStr = SqlStr & " union all select top 1 0 Sno,'Line Name : ' AreaName,'" & Replace(Trim(CboLineName.Text), "'", "''") & "' CusName,Null Cell,Null savNo,Null JoinDates,Null Amount,Null RecDates,Null JDate,Null No_Ins,Null RecAmount,Null Received,Null CusCode,Null Address from SKSavMArea" & Trim(Node_Id) & "  where isnull(Amount,0)>0 "
            SqlStr = SqlStr & "  " & " Order by Sno,AreaName,CusName,CusCode,SavNo "
            D2 = New SqlDataAdapter(SqlStr, D1)
            D2.Fill(D5, "SKLinesss" & Node_Id)
            With MsfAreaReport
                .Visible = True
                .DataSource = Nothing
                .DataSource = D5.Tables("SKLinesss" & Node_Id)
                .Refresh()
                .Cols(0).Visible = False
                .Cols(1).Visible = False
                .Cols(2).Width = 275
                .Cols(3).Width = 100
                .Cols(4).Width = 125
                .Cols(5).Visible = False
                .Cols(6).Width = 75
                .Cols(7).Width = 75
                .Cols(7).TextAlign = TextAlignEnum.RightCenter
                .Cols(8).Visible = False
                .Cols(9).Width = 50
                .Cols(10).Width = 100
                .Cols(11).Visible = False
                .Cols(12).Visible = False
                .Cols(13).Width = 300
                ' Word wrap together with AutoSizeRows lets rows grow to fit long addresses, and
                ' users may resize rows but not columns.
                .Styles("Normal").WordWrap = True
                .AllowResizing = AllowResizingEnum.Rows
                .AutoSizeRows()
                Dim F2 As CellStyle = Nothing
                Dim F1 As CellStyle = Nothing
                Dim F3 As CellStyle = Nothing
                Dim F6 As CellStyle = Nothing
                Dim F4 As CellStyle = Nothing
                Dim F7 As CellStyle = Nothing
                Dim F5 As CellStyle = Nothing
                Dim F8 As CellStyle = Nothing
                F3 = Nothing
                F3 = .Styles.Add("Yellow")
                F3.BackColor = Color.Yellow
                F8 = Nothing
                F8 = .Styles.Add("Cyan")
                F8.BackColor = Color.Cyan
                F2 = Nothing
                F2 = .Styles.Add("White")
                F2.BackColor = Color.White
                F1 = Nothing
                F1 = .Styles.Add("Blue")
                F1.BackColor = Color.MediumPurple
                F6 = Nothing
                F6 = .Styles.Add("Green")
                F6.BackColor = Color.LimeGreen
                F4 = Nothing
                F4 = .Styles.Add("Rose")
                F4.BackColor = Color.DeepPink
                F5 = Nothing
                F5 = .Styles.Add("Gray")
                F5.BackColor = Color.LightGray
                F7 = Nothing
                F7 = .Styles.Add("Orange")
                F7.BackColor = Color.Orange
                Dim K As Integer = 0
                Dim I As Integer
                ' Header rows (Sno 0) are painted yellow. Rows with Sno 2 would be painted cyan,
                ' but this query produces none.
                For I = 1 To .Rows.Count - 1
                    If Val(.Item(I, "Sno")) = 0 Then
                        For K = 0 To .Cols.Count - 1
                            .SetCellStyle(I, K, F3)
                        Next
                    ElseIf Val(.Item(I, "Sno")) = 2 Then
                        For K = 0 To .Cols.Count - 1
                            .SetCellStyle(I, K, F8)
                        Next
                    End If
                Next I
                .Focus()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Builds the outstanding-bill list for the line in CboLineName and shows it in MsfAreaReport.
    ''' For company SRR52 the savings list from SavReport is shown instead.
    ''' </summary>
    Private Sub CmdRateShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRateShow.Click
        If Trim(CboLineName.Text) = "" Then
            MsgBox("Invalid Line Name")
            CboLineName.Focus()
            Exit Sub
        End If
        If UCase(Trim(compcode)) = "SRR52" Then
            SavReport()
            Exit Sub
        End If
        MsfAreaReport.Visible = False
        Dim D1 As SqlConnection
        D1 = New SqlConnection
        D1.ConnectionString = BackStr
        D1.Open()
        Dim D2 As SqlDataAdapter, D5 As New DataSet, SqlStr As String, StrPayments As Double
        SqlStr = ""
        ' Same scratch-table pattern as SavReport: the name is cleared and then recreated by
        ' SELECT INTO on BackCon.
        SKCLEAR("SKOutStArea" & Trim(Node_Id), BackCon)
        ' Groups Outstanding by customer, bill number and bill date. Amount is issues minus
        ' receipts, BillAmount the issues, RecAmount the receipts and RecDate the last receipt:
        ' issue 5000 with receipts 2000 and 1000 gives 2000, 5000 and 3000. DueDate comes from a
        ' row of the same bill dated on the bill date. A customer without CusOrder gets 999999 and
        ' sorts after ordered customers.
        SqlStr = "select (select top 1 DueDate from " & TRANDB & ".Dbo.Outstanding where BillNo=D.BillNo and isnull(de,'')<>'Y' and CusCode=D.CusCode and RDate=D.BillDate and isnull(DueDate,'')<>'') DueDate,(select top 1 AreaOrder from " & MAINDB & ".Dbo.AreaMaster where AreaCode=(select Top 1 AreaCode from " & MAINDB & ".Dbo.Customer where cuscode=D.CusCode)) AreaOrder,(select top 1 AreaName from " & MAINDB & ".Dbo.AreaMaster where AreaCode=(select Top 1 AreaCode from " & MAINDB & ".Dbo.Customer where cuscode=D.CusCode)) AreaName,(select top 1 " & IIf(ChkTamil.Checked = True, "(case when isnull(NameT,'')='' then CusName else NameT end)", "CusName") & " from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,CusCode,SUM(Case when RecIss='I' then Amount Else -Amount end) Amount,SUM(Case when RecIss='I' then Amount else 0 end) BillAmount,SUM(Case when RecIss='R' then Amount else 0 end) RecAmount,max(Case when RecIss='R' then RDate else Null end) RecDate,Billno,BillDate,isnull((select top 1 CusOrder from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode),999999) CusOrder into SKOutStArea" & Trim(Node_Id) & " from " & TRANDB & ".Dbo.OutStanding D where ISNULL(de,'')<>'Y'"
        ' Only customers whose AreaCode belongs to a live row of any line with this name.
        SqlStr = SqlStr & " and CusCode in(Select distinct CusCode from " & MAINDB & ".Dbo.customer where ISNULL(AreaCode,'') in(select distinct isnull(AreaCode,'') from " & MAINDB & ".Dbo.AreaLineMaster where ISNULL(de,'')<>'Y' and AreaLineName='" & Replace(Trim(CboLineName.Text), "'", "''") & "'))"
        SqlStr = SqlStr & " group by CusCode,BillNo,BillDate Order by AreaName,CusName,CusCode,BillDate,BillNo "
        If SKCREATE(SqlStr, BackCon) = False Then
            MsgBox("Create Error Kindly ReTry")
            Exit Sub
        Else
            If ChkName.Checked = True Then
                ' Names-only mode: one row per customer with every bill column NULL and no Amount
                ' filter, so customers whose bills are fully paid appear too.
                SqlStr = "select 1 Sno,AreaName,CusName,Null BillNos,Null BillDates,Null RecDates,Null BillDate,Null BillNo,Null BillAmount,Null Amount,Null NoDays,Null Received,CusCode,AreaOrder,CusOrder,'' Sele from SKOutStArea" & Trim(Node_Id) & " group by AreaName,CusName,CusCode,AreaOrder,CusOrder "
            Else
                ' Bill mode keeps bills with a positive balance. BillNos takes the text before the
                ' first hyphen and returns it from its 8th character on: "ABCDEFG123-X" gives
                ' "123", so every bill number must contain a hyphen. NoDays is days since billing
                ' over days allowed until the due date, for example "40/30", and becomes NULL when
                ' DueDate is NULL.
                SqlStr = "select 1 Sno,AreaName,CusName,substring((substring(billno,1,CHARINDEX('-',billno)-1)),8,20) BillNos,convert(varchar(8),BillDate,3) BillDates,convert(varchar(8),RecDate,3) RecDates,BillDate,BillNo,BillAmount,Amount,cast(DATEDIFF(d,BillDate,'" & Now.ToString("dd/MMM/yyyy") & "') as varchar(40)) + '/'+ cast(datediff(D,BillDate,DueDate) as varchar(40)) NoDays,Null Received,CusCode,AreaOrder,CusOrder,'' Sele from SKOutStArea" & Trim(Node_Id) & " where isnull(Amount,0)>0 "
            End If
            ' The header row comes from TOP 1 of the bills with a positive balance, so it is
            ' missing when no bill is due, even in names-only mode. The column names of the union
            ' come from the first SELECT.
            SqlStr = SqlStr & " union all select top 1 0 Sno,'Line Name : ' AreaName,'" & Replace(Trim(CboLineName.Text), "'", "''") & "' CusName,Null BillNos,Null BillDates,Null RecDate,Null BillDate,Null BillNo,Null BillAmount,Null Amount,Null NoDays,Null Received,Null CusCode,0 AreaOrder,0 CusOrder,'' Sele from SKOutStArea" & Trim(Node_Id) & "  where isnull(Amount,0)>0 "
            If Not ChkName.Checked = True Then
                ' The TOTAL row (Sno 2) sums BillAmount and Amount over the bills with a positive
                ' balance. It exists only in bill mode, and its NULL CusCode separates it from
                ' every customer.
                SqlStr = SqlStr & " union all select 2 Sno,'' AreaName,'TOTAL' CusName,Null BillNos,Null BillDates,Null BillNos,Null BillDate,Null RecDate,sum(BillAmount) BillAmount,sum(Amount) Amount,Null Days,Null Received,Null CusCode,0 AreaOrder,0 CusOrder,'' Sele from SKOutStArea" & Trim(Node_Id) & "  where isnull(Amount,0)>0 "
            End If
            ' Sno sorts the header first and the total last; the details sort by area order, area,
            ' customer order and customer, then by bill.
            SqlStr = SqlStr & " " & " Order by Sno,AreaOrder,AreaName,CusOrder,CusName,CusCode,BillDate,BillNo "
            D2 = New SqlDataAdapter(SqlStr, D1)
            D2.Fill(D5, "SKLinesss" & Node_Id)
            With MsfAreaReport
                .Visible = True
                .DataSource = Nothing
                .DataSource = D5.Tables("SKLinesss" & Node_Id)
                ' Row height is fixed at 25. With free merging enabled on column 2, a customer's
                ' name repeated on consecutive bill rows shows as one top-aligned cell.
                .Rows.MaxSize = 25
                .Rows.MinSize = 25
                .Refresh()
                .Cols(0).Visible = False
                .Cols(1).Visible = False
                .Cols(2).Width = 250
                .Cols(3).Width = 75
                .Cols(4).Width = 75
                .Cols(5).Width = 75
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(8).Visible = False
                .Cols(9).Width = 100
                .Cols(10).Width = 50
                .Cols(11).Width = 175
                .Cols(12).Visible = False
                .Cols(13).Visible = False
                .Cols(14).Width = 3
                .Cols(15).Width = 25
                .AllowMerging = AllowMergingEnum.Free
                .Cols(2).AllowMerging = True
                .Cols(2).TextAlign = TextAlignEnum.LeftTop
                Dim F2 As CellStyle = Nothing
                Dim F1 As CellStyle = Nothing
                Dim F3 As CellStyle = Nothing
                Dim F6 As CellStyle = Nothing
                Dim F4 As CellStyle = Nothing
                Dim F7 As CellStyle = Nothing
                Dim F5 As CellStyle = Nothing
                Dim F8 As CellStyle = Nothing
                F3 = Nothing
                F3 = .Styles.Add("Yellow")
                F3.BackColor = Color.Yellow
                F8 = Nothing
                F8 = .Styles.Add("Cyan")
                F8.BackColor = Color.Cyan
                F2 = Nothing
                F2 = .Styles.Add("White")
                F2.BackColor = Color.White
                F1 = Nothing
                F1 = .Styles.Add("Blue")
                F1.BackColor = Color.MediumPurple
                F6 = Nothing
                F6 = .Styles.Add("Green")
                F6.BackColor = Color.LimeGreen
                F4 = Nothing
                F4 = .Styles.Add("Rose")
                F4.BackColor = Color.DeepPink
                F5 = Nothing
                F5 = .Styles.Add("Gray")
                F5.BackColor = Color.LightGray
                F7 = Nothing
                F7 = .Styles.Add("Orange")
                F7.BackColor = Color.Orange
                Dim K As Integer = 0
                Dim I As Integer
                ' The header row is painted yellow and the TOTAL row cyan on every column.
                For I = 1 To .Rows.Count - 1
                    If Val(.Item(I, "Sno")) = 0 Then
                        For K = 0 To .Cols.Count - 1
                            .SetCellStyle(I, K, F3)
                        Next
                    ElseIf Val(.Item(I, "Sno")) = 2 Then
                        For K = 0 To .Cols.Count - 1
                            .SetCellStyle(I, K, F8)
                        Next
                    End If
                Next I
                .Focus()
            End With
        End If
    End Sub
    Private Sub MsfAreaReport_Click(sender As Object, e As EventArgs) Handles MsfAreaReport.Click
    End Sub

    Private Sub MsfAreaReport_KeyDown(sender As Object, e As KeyEventArgs) Handles MsfAreaReport.KeyDown
        ' Escape hides the report grid. D prints one slip, Ctrl+P prints the whole report, and F4
        ' exports it to .xls the same way as for MsfReport.
        If e.KeyCode = Keys.Escape Then
            MsfAreaReport.Visible = False
        ElseIf e.KeyCode = Keys.D Then
            ' D works only for the listed company codes. It prints the slip of the customer on the
            ' current row: LineCount starts there, PrnCusCode 0 lets the print routine take that
            ' row's customer, and MultyPrint False ends the job after one slip.
            If UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRAG" Or UCase(Trim(compcode)) = "SRR98" Or UCase(Trim(compcode)) = "SRR90" Or UCase(Trim(compcode)) = "SRR91" Or UCase(Trim(compcode)) = "SRR92" Or UCase(Trim(compcode)) = "SRRAC" Or UCase(Trim(compcode)) = "SRRAD" Or UCase(Trim(compcode)) = "SRRAE" Or UCase(Trim(compcode)) = "SRRAV" Or UCase(Trim(compcode)) = "SRRA9" Or UCase(Trim(compcode)) = "SRR75" Then
                MultyPrint = False
                PrintCount = 0
                LineCount = MsfAreaReport.Row
                PrnCusCode = 0
                SKPrintDialog.ShowDialog()
                SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                SKPrint.PrinterSettings.Copies = 1
                SlipPrint = True
                SKPrint.Print()
            End If
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            ' MultyPrint True keeps slips coming page after page. For other companies the grid is
            ' printed as it stands.
            MultyPrint = True
            If UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRAG" Or UCase(Trim(compcode)) = "SRR98" Or UCase(Trim(compcode)) = "SRR90" Or UCase(Trim(compcode)) = "SRR91" Or UCase(Trim(compcode)) = "SRR92" Or UCase(Trim(compcode)) = "SRRAC" Or UCase(Trim(compcode)) = "SRRAD" Or UCase(Trim(compcode)) = "SRRAE" Or UCase(Trim(compcode)) = "SRRAV" Or UCase(Trim(compcode)) = "SRRA9" Or UCase(Trim(compcode)) = "SRR75" Then
                PrintCount = 0
                ' Printing starts at row 2 because row 1 is the header row, which sorts first and
                ' is read directly as the sheet title.
                LineCount = 2
                PrnCusCode = 0
                SKPrintDialog.ShowDialog()
                SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                SKPrint.PrinterSettings.Copies = 1
                SlipPrint = False
                ' The agent name goes into every sheet header. Answering Yes prints one slip per
                ' customer; the default No prints the two-column sheet.
                CollBoy = InputBox("Enter the Collection Agent Name", "", "")
                If MsgBox("Slip Print", vbQuestion + vbYesNo + vbDefaultButton2, "S.Solsatro") = vbYes Then
                    SlipPrint = True
                End If
                SKPrint.Print()
            Else
                Dim MName As String = ""
                MName = Trim(CboLineName.Text) & " Line Report as on " & Now.ToString("dd/MMM/yyyy")
                MsfAreaReport.PrintGrid("LINEREPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, MName, vbTab & vbTab & "Page {0} of {1}")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SaveFileDialog1 As New SaveFileDialog
            Dim FileName As String = ""
            SaveFileDialog1.Filter = "(*.xls)|*.xls"
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FileName = SaveFileDialog1.FileName
            End If
            SaveFileDialog1.Dispose()
            If Trim(FileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            MsfAreaReport.SaveExcel(FileName, "LINEREPORT", FileFlags.IncludeFixedCells)
            Dim ExcelApp As Object
            Try
                ExcelApp = CreateObject("Excel.Application")
            Catch ex As Exception
                ExcelApp = Nothing
            End Try
            If ExcelApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ExcelApp.Workbooks.Open(FileName)
            ExcelApp.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Draws one page from MsfAreaReport starting at LineCount, and is called again while
    ''' HasMorePages is True. Sheet mode fills a left half, then a right half offset by 360, before
    ''' moving to a new page. Slip mode prints one customer's bills and total per page. Where to
    ''' resume is held in LineCount, PrintCount and PrnCusCode.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        With MsfAreaReport
            Dim I As Integer = LineCount
            Dim mdr As SqlDataReader = Nothing
            Dim Y As Integer = 0
            Dim Str As String = ""
            Dim LinePen As New Pen(Drawing.Color.Black, 1.0F)
            Dim Pen1 As New Pen(Drawing.Color.Black, 0.5F)
            ' ST is the top margin and SL the left margin. Data rows are drawn at ST+10+Y*25, so Y
            ' 3 lands at 95 and Y 41 at 1045, just above the bottom border at 1065. That is why
            ' both halves break once Y passes 40.
            Dim Flag As Boolean = True, ST As Integer = 10, SL As Integer = 50
            Dim StLeft1 As New StringFormat
            StLeft1.Alignment = StringAlignment.Near
            Dim StRight As New StringFormat
            StRight.Alignment = StringAlignment.Far
            Dim SFCompany As New StringFormat
            SFCompany.Alignment = StringAlignment.Center
            Dim Rect As New RectangleF(80, 0, 150, 15)
            Dim fnt As New Font("Arial", 8, FontStyle.Regular)
            Dim fntB As New Font("Arial", 8, FontStyle.Bold)
            Dim fntDetail As New Font("Arial", 10, FontStyle.Regular)
            Dim fntDetailsB As New Font("Arial", 12, FontStyle.Bold)
            Dim fntDetailsB1 As New Font("Arial", 10, FontStyle.Bold)
            Dim fntCompnay As New Font("Arial", 12, FontStyle.Regular)
            Dim X As Integer = 0
            Dim CusProfit As Double = 0
            For I = LineCount To .Rows.Count - 1
                If SlipPrint = False Then
                    ' Flag is True only for the first row handled on each page, so the border,
                    ' title and column headings are drawn once per page. The title is the CusName
                    ' of grid row 1, which is the line name from the header row, followed by the
                    ' agent name, with today's date and weekday right-aligned.
                    If Flag = True Then
                        e.Graphics.DrawLine(LinePen, SL + 5, 5, SL + 5, 1065)
                        e.Graphics.DrawLine(LinePen, 765, 5, 765, 1065)
                        e.Graphics.DrawLine(LinePen, SL + 5, X - 20 + 25, 765, X - 20 + 25)
                        e.Graphics.DrawLine(LinePen, 765, 1065, SL + 5, 1065)
                        Y = 0
                        Str = Trim(.Item(1, "CusName") & "") & " -  Name : " & Trim(CollBoy)
                        e.Graphics.DrawString(Str, fntDetailsB, Brushes.Black, SL + 10, ST + 10 + (Y * 25))
                        Str = Now.ToString("dd-MM-yyyy") & "  " & Now.ToString("dddd")
                        Rect = New RectangleF(SL + 5, ST + 10 + (Y * 25), 700, 25)
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, Rect, StRight)
                        Y = Y + 1
                        e.Graphics.DrawLine(LinePen, 765, ST + 10 + (Y * 25), SL + 5, ST + 10 + (Y * 25))
                        ' The vertical line at 410 splits the page into halves. The right half
                        ' reuses the same headings and offsets, moved 360 to the right.
                        e.Graphics.DrawLine(LinePen, 410, ST + 10 + (Y * 25), 410, 1065)
                        Str = "BillNo"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10, ST + 15 + (Y * 25))
                        Str = "Day"
                        e.Graphics.DrawString(Str, fnt, Brushes.Black, SL + 65, ST + 15 + (Y * 25))
                        Str = "BillDate"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 105, ST + 15 + (Y * 25))
                        Str = "RectDate"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 165, ST + 15 + (Y * 25))
                        Str = "BalAmount"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 225, ST + 15 + (Y * 25))
                        Str = "Receive"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 300, ST + 15 + (Y * 25))

                        Str = "BillNo"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10 + 360, ST + 15 + (Y * 25))
                        Str = "Day"
                        e.Graphics.DrawString(Str, fnt, Brushes.Black, SL + 65 + 360, ST + 15 + (Y * 25))
                        Str = "BillDate"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 105 + 360, ST + 15 + (Y * 25))
                        Str = "RectDate"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 165 + 360, ST + 15 + (Y * 25))
                        Str = "BalAmount"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 225 + 360, ST + 15 + (Y * 25))
                        Str = "Receive"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 300 + 360, ST + 15 + (Y * 25))
                        Y = Y + 1
                        e.Graphics.DrawLine(LinePen, 765, ST + 10 + (Y * 25), SL + 5, ST + 10 + (Y * 25))
                        Flag = False
                    End If
                    ' PrintCount 0 draws in the left half. A row of the same customer as the one
                    ' before gets only its bill fields, on a new line.
                    If PrintCount = 0 Then
                        Y = Y + 1
                        If PrnCusCode = Val(.Item(I, "CusCode") & "") Then
                            Str = Trim(.Item(I, "BillNos") & "")
                            e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10, ST + 10 + (Y * 25))
                            Str = Trim(.Item(I, "NoDays") & "")
                            e.Graphics.DrawString(Str, fnt, Brushes.Black, SL + 65, ST + 10 + (Y * 25))
                            Str = Trim(.Item(I, "BillDates") & "")
                            e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 105, ST + 10 + (Y * 25))
                            Str = Trim(.Item(I, "RecDates") & "")
                            e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 165, ST + 10 + (Y * 25))
                            Str = Format(Val(Trim(.Item(I, "Amount") & "")), "0")
                            If Not Val(Str) = 0 Then
                                e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 225, ST + 10 + (Y * 25))
                            End If
                            Str = Trim(.Item(I, "Received") & "")
                            e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 300, ST + 10 + (Y * 25))
                            ' Once the left half passes Y 40, drawing continues from Y 2 in the
                            ' right half of the same page.
                            If Y > 40 Then
                                Y = 2
                                PrintCount = 1
                            End If
                        Else
                            ' A new customer prints its name on one line and its first bill on the
                            ' next. The TOTAL row prints only its label and amount.
                            PrnCusCode = Val(.Item(I, "CusCode") & "")
                            Str = Trim(.Item(I, "CusName") & "")
                            If UCase(Trim(Str)) = "TOTAL" Then
                                e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10, ST + 10 + (Y * 25))
                                Str = Format(Val(Trim(.Item(I, "Amount") & "")), "0")
                                If Not Val(Str) = 0 Then
                                    e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 225, ST + 10 + (Y * 25))
                                End If
                            Else
                                e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10, ST + 10 + (Y * 25))
                                ' When the left half is full before a customer's name, the loop
                                ' index steps back one, so the loop's Next brings the same grid
                                ' row round again for the right half.
                                If Y > 40 Then
                                    Y = 2
                                    PrintCount = 1
                                    I = I - 1
                                Else
                                    Y = Y + 1
                                    Str = Trim(.Item(I, "BillNos") & "")
                                    e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10, ST + 10 + (Y * 25))
                                    Str = Trim(.Item(I, "NoDays") & "")
                                    e.Graphics.DrawString(Str, fnt, Brushes.Black, SL + 65, ST + 10 + (Y * 25))
                                    Str = Trim(.Item(I, "BillDates") & "")
                                    e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 105, ST + 10 + (Y * 25))
                                    Str = Trim(.Item(I, "RecDates") & "")
                                    e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 165, ST + 10 + (Y * 25))
                                    Str = Format(Val(Trim(.Item(I, "Amount") & "")), "0")
                                    If Not Val(Str) = 0 Then
                                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 225, ST + 10 + (Y * 25))
                                    End If
                                    Str = Trim(.Item(I, "Received") & "")
                                    e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 300, ST + 10 + (Y * 25))
                                    If Y > 40 Then
                                        Y = 2
                                        PrintCount = 1
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Right half: the same layout offset by 360, but a full half now ends the
                        ' page.
                        Y = Y + 1
                        If PrnCusCode = Val(.Item(I, "CusCode") & "") Then
                            Str = Trim(.Item(I, "BillNos") & "")
                            e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10 + 360, ST + 10 + (Y * 25))
                            Str = Trim(.Item(I, "NoDays") & "")
                            e.Graphics.DrawString(Str, fnt, Brushes.Black, SL + 65 + 360, ST + 10 + (Y * 25))
                            Str = Trim(.Item(I, "BillDates") & "")
                            e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 105 + 360, ST + 10 + (Y * 25))
                            Str = Trim(.Item(I, "RecDates") & "")
                            e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 165 + 360, ST + 10 + (Y * 25))
                            Str = Format(Val(Trim(.Item(I, "Amount") & "")), "0")
                            If Not Val(Str) = 0 Then
                                e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 225 + 360, ST + 10 + (Y * 25))
                            End If
                            Str = Trim(.Item(I, "Received") & "")
                            e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 300 + 360, ST + 10 + (Y * 25))
                            ' When the right half fills after a bill, the next page resumes at the
                            ' following row, and PrintCount 0 makes it start in the left half.
                            If Y > 40 Then
                                Y = 2
                                PrintCount = 0
                                LineCount = I + 1
                                e.HasMorePages = True
                                Exit Sub
                            End If
                        Else
                            PrnCusCode = Val(.Item(I, "CusCode") & "")
                            Str = Trim(.Item(I, "CusName") & "")
                            If UCase(Trim(Str)) = "TOTAL" Then
                                e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10 + 360, ST + 10 + (Y * 25))
                                Str = Format(Val(Trim(.Item(I, "Amount") & "")), "0")
                                If Not Val(Str) = 0 Then
                                    e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 225 + 360, ST + 10 + (Y * 25))
                                End If
                            Else
                                e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10 + 360, ST + 10 + (Y * 25))
                                ' When the right half is full before a new customer's name,
                                ' LineCount is this row, so the next page handles it again.
                                If Y > 40 Then
                                    Y = 2
                                    PrintCount = 0
                                    LineCount = I
                                    e.HasMorePages = True
                                    Exit Sub
                                Else
                                    Y = Y + 1
                                    Str = Trim(.Item(I, "BillNos") & "")
                                    e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10 + 360, ST + 10 + (Y * 25))
                                    Str = Trim(.Item(I, "NoDays") & "")
                                    e.Graphics.DrawString(Str, fnt, Brushes.Black, SL + 65 + 360, ST + 10 + (Y * 25))
                                    Str = Trim(.Item(I, "BillDates") & "")
                                    e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 105 + 360, ST + 10 + (Y * 25))
                                    Str = Trim(.Item(I, "RecDates") & "")
                                    e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 165 + 360, ST + 10 + (Y * 25))
                                    Str = Format(Val(Trim(.Item(I, "Amount") & "")), "0")
                                    If Not Val(Str) = 0 Then
                                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 225 + 360, ST + 10 + (Y * 25))
                                    End If
                                    Str = Trim(.Item(I, "Received") & "")
                                    e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 300 + 360, ST + 10 + (Y * 25))
                                    If Y > 40 Then
                                        Y = 2
                                        PrintCount = 0
                                        LineCount = I + 1
                                        e.HasMorePages = True
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Slip mode gives one customer per page: the heading is the name on the page's
                    ' first row, and CusProfit restarts at 0.
                    If Flag = True Then
                        CusProfit = 0
                        Y = 0
                        Str = Trim(.Item(I, "CusName") & "")
                        e.Graphics.DrawString(Str, fntDetailsB, Brushes.Black, SL + 10, ST + 10 + (Y * 25))
                        Y = Y + 1
                        e.Graphics.DrawLine(LinePen, 460, ST + 10 + (Y * 25), SL + 5, ST + 10 + (Y * 25))
                        Str = "BillNo"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10, ST + 15 + (Y * 25))
                        Str = "BillDate"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 65, ST + 15 + (Y * 25))
                        Str = "Day"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 140, ST + 15 + (Y * 25))
                        Str = "RectDate"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 190, ST + 15 + (Y * 25))
                        Str = "BalAmount"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 265, ST + 15 + (Y * 25))
                        Str = "Received"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 340, ST + 15 + (Y * 25))
                        Y = Y + 1
                        e.Graphics.DrawLine(LinePen, 460, ST + 10 + (Y * 25), SL + 5, ST + 10 + (Y * 25))
                        Flag = False
                    End If
                    Y = Y + 1
                    ' PrnCusCode 0 means no customer yet, so the current row's customer is
                    ' adopted; a D print starting at any row therefore works.
                    If PrnCusCode = 0 Then
                        PrnCusCode = Val(.Item(I, "CusCode") & "")
                    End If
                    ' Each bill of the current customer prints on its own line and its balance,
                    ' rounded to whole units, is added to CusProfit. Balances of 1500 and 2500
                    ' give a slip total of 4000.
                    If PrnCusCode = Val(.Item(I, "CusCode") & "") Then
                        Str = Trim(.Item(I, "BillNos") & "")
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10, ST + 10 + (Y * 25))
                        Str = Trim(.Item(I, "BillDates") & "")
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 65, ST + 10 + (Y * 25))
                        Str = Trim(.Item(I, "NoDays") & "")
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 140, ST + 10 + (Y * 25))
                        Str = Trim(.Item(I, "RecDates") & "")
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 190, ST + 10 + (Y * 25))
                        Str = Format(Val(Trim(.Item(I, "Amount") & "")), "0")
                        CusProfit = CusProfit + Val(Str)
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 265, ST + 10 + (Y * 25))
                        Str = Trim(.Item(I, "Received") & "")
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 340, ST + 10 + (Y * 25))
                    Else
                        ' A different customer code ends the slip with its total and a date and
                        ' name line. LineCount keeps this row, so the next page begins with the
                        ' new customer. When a TOTAL row follows, its NULL CusCode reads as 0,
                        ' which differs from the last customer and closes that customer's slip.
                        e.Graphics.DrawLine(LinePen, 460, ST + 10 + (Y * 25), SL + 5, ST + 10 + (Y * 25))
                        Y = Y + 1
                        Str = "TOTAL"
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10, ST + 10 + (Y * 25))
                        Str = Format(CusProfit, "0")
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 265, ST + 10 + (Y * 25))
                        Y = Y + 1
                        e.Graphics.DrawLine(LinePen, 460, ST + 10 + (Y * 25), SL + 5, ST + 10 + (Y * 25))
                        PrnCusCode = Val(.Item(I, "CusCode") & "")
                        Y = Y + 1
                        Str = "Date : " & Now.ToString("dd/MMM/yyyy") & "        Name : "
                        e.Graphics.DrawString(Str, fntDetail, Brushes.Black, SL + 10, ST + 10 + (Y * 25))
                        LineCount = I
                        ' A single-slip print stops here. A multi-slip print asks for another
                        ' page, which starts at LineCount.
                        If Not MultyPrint Then
                            e.HasMorePages = False
                        Else
                            e.HasMorePages = True
                        End If
                        Exit Sub
                    End If
                End If
            Next
            ' Reached only after the last grid row. In sheet mode for SRR50, a label is drawn near
            ' the bottom right before the job ends.
            If UCase(Trim(compcode)) = "SRR50" And SlipPrint = False Then
                Str = "Petrol Amount : "
                Rect = New RectangleF(SL + 375, 1040, 325, 25)
                e.Graphics.DrawString(Str, fntDetail, Brushes.Black, Rect, StLeft1)
            End If
        End With
        e.HasMorePages = False
    End Sub
    ''' <summary>
    ''' Reopens the shared head-office connections from their stored connection strings, and sets
    ''' HoCon only when both open.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo L0
        HoCon = False
        ' State is nonzero for anything but Closed, so an open connection is closed first;
        ' SqlConnection accepts a new ConnectionString only while closed.
        If HeadMainCon.State Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        If HeadTranCon.State Then HeadTranCon.Close()
        HeadTranCon.ConnectionString = HeadTranStr
        HeadTranCon.Open()
        ' Any failure above jumps to L0, which shows the error and leaves HoCon False, so Load
        ' closes the form.
        HoCon = True
        Exit Sub
L0:
        MsgBox(Err.Description)
        Exit Sub
    End Sub
End Class
