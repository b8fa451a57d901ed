Imports System.Data.SqlClient

Public Class FrmExcel
    Dim adfun As Int16
    ''' <summary>
    ''' Transaction shared by both save paths. Each path begins a new one on MainCon, and its L0
    ''' block commits or rolls back whichever one is current.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Public g As Int16
    Dim R, hCap As Integer
    Dim CUSNO As Int16
    Dim ad As Integer
    Dim PictSavname As String
    Dim SkCon As String
    ''' <summary>
    ''' SQL fragments rebuilt for every grid row. StrColumn holds the column list (or the SET list
    ''' for an update) and StrInsert holds the matching values, in the same order.
    ''' </summary>
    Dim StrInsert, StrColumn As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    ''' <summary>
    ''' cuscode is the customer code carried through EditSave. After the row loop it holds the code
    ''' of the last row handled.
    ''' </summary>
    Dim edno, cuscode, Ecuscode, EdiBranch As Double
   
    Private Sub CmdImport_Click(sender As System.Object, e As System.EventArgs) Handles CmdImport.Click
        Dim DS As DataSet
        Dim DT As DataTable
        Dim DA As OleDb.OleDbDataAdapter
        Dim CN As OleDb.OleDbConnection
        Dim i As Integer
        Dim S As String = ""
        Dim sh As String
        ' Cancelling the dialog leaves FileName empty, which the next check rejects.
        SKOpenFileDialog.ShowDialog()
        S = SKOpenFileDialog.FileName
        If Trim(S) = "" Then MsgBox("Invalid File Name") : Exit Sub
        sh = "Sheet1"
        ' Mid from Len-3 takes the last four characters. So "book.xls" passes in any letter case,
        ' while "book.xlsx" ends in "XLSX" and is rejected.
        If UCase(Mid(Trim(S), Len(Trim(S)) - 3)) = ".XLS" Then
        Else
            MsgBox("Invaild File") : Exit Sub
        End If
        ' Jet 4.0 with Excel 8.0 reads the legacy workbook format. With default settings the first
        ' sheet row supplies the column names, and Jet turns a '.' in a header into '#'. That is
        ' why the save code asks for columns such as "S#No" and "Sub#No".
        CN = New OleDb.OleDbConnection("provider=Microsoft.Jet.OLEDB.4.0;data source=" & Trim(S) & ";Extended Properties=Excel 8.0")
        ' Only the sheet named Sheet1 is read. A workbook without that sheet makes Fill throw.
        DA = New OleDb.OleDbDataAdapter("select * from [" & Trim(sh) & "$]", CN)
        DS = New DataSet
        DA.Fill(DS)
        DT = DS.Tables(0)
        With DataGrid
            ' Clearing DataSource first makes the grid drop the columns of a previous import
            ' before it binds the new table.
            .DataSource = Nothing
            .DataSource = DT
        End With
        DataGrid.VirtualMode = True
        MsgBox("Kidly Check and Save")
    End Sub

    Private Sub CmdView_Click(sender As System.Object, e As System.EventArgs) Handles CmdView.Click

    End Sub

    ''' <summary>
    ''' Saves each grid row with a non-blank Name as a customer, all inside one transaction. A row
    ''' whose Sub#No matches an existing EmployeeNo updates that customer. Any other row is inserted
    ''' under the lowest free code from 2 upward.
    ''' </summary>
    Private Sub EditSave()
        Dim I As Integer
        Dim S As String = ""
        Dim DrSrch As SqlDataReader
        Dim SAVCHK As Boolean
        ReturnText = 0
        SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Lantalor Question?")
        If SkCon <> vbYes Then Exit Sub
        ' From here any runtime error jumps to L0, which is also where the normal path ends. A
        ' non-empty Err.Description there is what separates rollback from commit.
        On Error GoTo L0
        Dim sCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("Select * from code", MainCon)
        DrSrch = SKDATA("select * from code", MainCon)
        ' Set to Code.cuscode plus one, or 1 when that is empty; e.g. 40 gives 41. The row loop
        ' replaces this value, so it only reaches the final Code update and the message when no
        ' row is saved.
        cuscode = 1
        If DrSrch.Read Then
            cuscode = If((DrSrch.Item("cuscode") & "") = "", 1, DrSrch.Item("cuscode") + 1)
        End If
        ' Closing the reader matters because MainCon runs commands next. An open reader would
        ' block them unless the connection allows multiple active result sets.
        If DrSrch.IsClosed = False Then DrSrch.Close()
        TRANS = MainCon.BeginTransaction
        ' Every command on MainCon must carry the open transaction, otherwise SqlClient refuses to
        ' execute it.
        sCmd.Transaction = TRANS
        ' Raises the stored counter by one inside the transaction, so the change reverts if
        ' anything later fails.
        sCmd.CommandText = "Update Code set cuscode=cuscode+1"
        sCmd.ExecuteNonQuery()
        With DataGrid
            For I = 0 To DataGrid.RowCount - 1
                SAVCHK = False
                ' Rows with a blank Name are skipped entirely, neither inserted nor updated.
                If Trim(DataGrid.Item("Name", I).Value & "") <> "" Then
                    ' Matches the row's Sub#No against EmployeeNo on the separate TranCon
                    ' connection. A hit turns this row into an update of that customer under its
                    ' existing code.
                    DrSrch = SKDATA("Select * from " & MAINDB & ".Dbo.Customer with (nolock) where EmployeeNo='" & Trim(DataGrid.Item("Sub#No", I).Value & "").Replace("'", "''") & "'", TranCon)
                    If DrSrch.Read Then
                        cuscode = Val((DrSrch.Item("CusCode") & ""))
                        SAVCHK = True
                    Else
                        ' New customers are probed from code 2 upward for each row, independent of
                        ' the Code counter read earlier.
                        cuscode = 1
                        If DrSrch.IsClosed = False Then DrSrch.Close()
                        cuscode = cuscode + 1
' NOLOCK lets this read see rows that earlier rows already inserted, uncommitted, through TRANS on
' MainCon, so codes used in the same batch are skipped. Example: if codes 2, 3 and 4 exist, the
' loop tries 2, 3 and 4 and settles on 5.
check:                  DrSrch = SKDATA("Select * from " & MAINDB & ".Dbo.Customer with (nolock) where CusCode=" & cuscode, TranCon)
                        If DrSrch.Read Then
                            cuscode = cuscode + 1
                            GoTo check
                        End If
                        If DrSrch.IsClosed = False Then DrSrch.Close()
                    End If
                    Dim SNO As String = ""
                    Dim savno As String = ""
                    Dim sof As String = ""
                    Dim Name As String = ""
                    Dim sof1 As String = ""
                    Dim add1 As String = ""
                    Dim Doorno As String = ""
                    Dim add2 As String = ""
                    Dim area As String = ""
                    Dim City As String = ""
                    Dim Phno As String = ""
                    SNO = Trim(DataGrid.Item("S#No", I).Value & "")
                    savno = Trim(DataGrid.Item("Sub#No", I).Value & "")
                    sof = Trim(DataGrid.Item("sof", I).Value & "")
                    Name = Trim(DataGrid.Item("Name", I).Value & "")
                    sof1 = Trim(DataGrid.Item("sof1", I).Value & "")
                    add1 = Trim(DataGrid.Item("Add 1", I).Value & "")
                    Doorno = Trim(DataGrid.Item("Door No", I).Value & "")
                    area = Trim(DataGrid.Item("Town", I).Value & "")
                    City = Trim(DataGrid.Item("District", I).Value & "")
                    Phno = Trim(DataGrid.Item("Ph#No", I).Value & "")
                    ' Single quotes are doubled because these values are spliced into SQL text.
                    ' Name and Doorno go through NameFilter instead, which turns quotes into
                    ' spaces.
                    savno = savno.Replace("'", "''")
                    sof = sof.Replace("'", "''")
                    sof1 = sof1.Replace("'", "''")
                    add1 = add1.Replace("'", "''")
                    area = area.Replace("'", "''")
                    City = City.Replace("'", "''")
                    Phno = Phno.Replace("'", "''")
                    If Not (SAVCHK) Then
                        ' Each column name is appended just before its value, so the nth column
                        ' lines up with the nth value. The grid's sof1 and Add 1 cells are joined
                        ' with a space into sof.
                        StrColumn = "cusname,"
                        Name = NameFilter(Trim(Name))
                        StrInsert = "'" & UCase(Trim(Name)) & "',"
                        StrColumn = StrColumn & "Salutation,"
                        StrInsert = StrInsert & "'" & Trim(sof) & "',"
                        StrColumn = StrColumn & "sof,"
                        StrInsert = StrInsert & "'" & Trim(Trim(sof1) & " " & Trim(add1)) & "',"
                        StrColumn = StrColumn & "cof,"
                        StrInsert = StrInsert & "'" & "" & "',"
                        StrColumn = StrColumn & "doorno,"
                        Doorno = NameFilter(Trim(Doorno))
                        ' The door number is cut to its first 20 characters before upper-casing.
                        StrInsert = StrInsert & "'" & UCase(Trim(Mid(Trim(Doorno), 1, 20))) & "',"
                        StrColumn = StrColumn & "add1,"
                        StrInsert = StrInsert & "'" & Trim(add2) & "',"
                        StrColumn = StrColumn & "add2,"
                        StrInsert = StrInsert & "'" & "" & "',"
                        StrColumn = StrColumn & "add3,"
                        StrInsert = StrInsert & "'" & "" & "',"
                        StrColumn = StrColumn & "area,"
                        StrInsert = StrInsert & "'" & Trim(area) & "',"
                        StrColumn = StrColumn & "city,"
                        StrInsert = StrInsert & "'" & Trim(City) & "',"
                        StrColumn = StrColumn & "State,"
                        StrInsert = StrInsert & "'" & "TAMIL NADU" & "',"
                        StrColumn = StrColumn & "District,"
                        StrInsert = StrInsert & "'" & "SALEM" & "',"
                        StrColumn = StrColumn & "Taluca,"
                        StrInsert = StrInsert & "'" & "" & "',"
                        StrColumn = StrColumn & "Country,"
                        StrInsert = StrInsert & "'" & "INDIA" & "',"
                        StrColumn = StrColumn & "pincode,"
                        StrInsert = StrInsert & "'" & "" & "',"
                        StrColumn = StrColumn & "phone,"
                        StrInsert = StrInsert & "'" & "" & "',"
                        StrColumn = StrColumn & "cell,"
                        StrInsert = StrInsert & "'" & UCase(Trim(Phno)) & "',"
                        StrColumn = StrColumn & "email,"
                        StrInsert = StrInsert & "'" & "" & "',"
                        StrColumn = StrColumn & "AadharNo,"
                        StrInsert = StrInsert & "'" & "" & "',"
                        StrColumn = StrColumn & "GSTNos,"
                        StrInsert = StrInsert & "'" & "" & "',"
                        StrColumn = StrColumn & "category,"
                        StrInsert = StrInsert & "'" & "CUSTOMER" & "',"
                        StrColumn = StrColumn & "Religion,"
                        StrInsert = StrInsert & "'" & "CHRISTIAN" & "',"


                        PStrColumn = PStrColumn & "Gender,"
                        PStrInsert = PStrInsert & "'" & "" & "',"

                        StrColumn = StrColumn & "updated,"
                        ' The date is written as text in dd/MMM/yyyy form with the month
                        ' abbreviated. uptime is written as unpadded hour:minute:second, e.g.
                        ' 9:05:07 is stored as 9:5:7.
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "upstaff,"
                        ' Val makes a non-numeric user code 0.
                        StrInsert = StrInsert & "" & Val(Trim(MainForm.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'" & "N" & "',"
                        StrColumn = StrColumn & "PanNo,"
                        StrInsert = StrInsert & "'" & "" & "',"

                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'X',"
                        StrColumn = StrColumn & "sms,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn & "Branch,"

                        StrInsert = StrInsert & "" & Val(DefaultBranch) & ","


                        StrColumn = StrColumn & "EmployeeNo,"
                        StrInsert = StrInsert & "'" & UCase(Trim(savno)) & "',"
                        StrColumn = StrColumn & "MemberEmployeeNo,"
                        StrInsert = StrInsert & "'" & UCase(Trim(savno)) & "',"
                        StrColumn = StrColumn & "MemberJDate,"
                        StrInsert = StrInsert & "'" & "01/Feb/2020" & "',"
                        StrColumn = StrColumn & "WholeSaleRate,"
                        StrInsert = StrInsert & "" & 0 & ","
                        ' Cuscode is the last column written without a trailing comma, so each
                        ' column added after it starts with a comma instead.
                        StrColumn = StrColumn & "Cuscode"
                        StrInsert = StrInsert & cuscode

                        StrColumn = StrColumn & ",Pictpath"
                        StrInsert = StrInsert & ",'" & Val(cuscode) & ".jpg" & "'"

                        StrColumn = StrColumn & ",Oper_ShName"
                        StrInsert = StrInsert & "," & cuscode

                        StrColumn = StrColumn & ",CusOrder"
                        ' Val keeps the leading number of the S#No cell and gives 0 for blank
                        ' text, e.g. "12A" becomes 12.
                        StrInsert = StrInsert & "," & Val(SNO)
                        sCmd.CommandText = "insert into Customer(" & StrColumn & ") values (" & StrInsert & ")"
                        sCmd.ExecuteNonQuery()

                    Else

                        ' The update keeps the customer's existing code and sets fewer columns
                        ' than the insert. doorno, cof, cell, State, District and Country keep
                        ' their stored values.
                        Name = NameFilter(Trim(Name))
                        StrColumn = "cusname='" & UCase(Trim(Name)) & "',"
                        StrColumn = StrColumn & "Salutation='" & Trim(sof) & "',"
                        StrColumn = StrColumn & "sof='" & Trim(Trim(sof1) & " " & Trim(add1)) & "',"

                        StrColumn = StrColumn & "add1='" & Trim(add2) & "',"
                        StrColumn = StrColumn & "area='" & Trim(area) & "',"
                        StrColumn = StrColumn & "city='" & Trim(City) & "',"
                        StrColumn = StrColumn & "category='CUSTOMER',"
                        StrColumn = StrColumn & "Religion='CHRISTIAN',"
                        StrColumn = StrColumn & "updated='" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "upstaff=" & Val(Trim(MainForm.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "uptime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi='N',"
                        StrColumn = StrColumn & "de='X',"
                        StrColumn = StrColumn & "sms='Y',"
                        StrColumn = StrColumn & "Branch=" & Val(DefaultBranch) & ","
                        StrColumn = StrColumn & "EmployeeNo='" & UCase(Trim(savno)) & "',"
                        StrColumn = StrColumn & "MemberEmployeeNo='" & UCase(Trim(savno)) & "',"
                        StrColumn = StrColumn & "MemberJDate='01/Feb/2020',"
                        StrColumn = StrColumn & "WholeSaleRate=" & 0 & ","
                        StrColumn = StrColumn & "Pictpath='" & Val(cuscode) & ".jpg',"
                        StrColumn = StrColumn & "Oper_ShName=" & cuscode & ","
                        StrColumn = StrColumn & "CusOrder=" & Val(SNO)

                        sCmd.CommandText = "Update Customer Set " & StrColumn & " where Cuscode=" & cuscode
                        sCmd.ExecuteNonQuery()

                    End If
                End If
            Next I
        End With
        ' Moves the counter up to the last handled row's code but never down, since the WHERE
        ' skips it when the counter is already at or above that code. Example: with the counter at
        ' 41 after the earlier increment, a last code of 57 gives 57, while a last code of 12
        ' leaves 41. It uses the last row's code, not the largest one.
        sCmd.CommandText = "Update Code set cuscode=" & cuscode & " where CusCode<" & cuscode
        sCmd.ExecuteNonQuery()

L0:     If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description)
            ' TRANS.Connection is Nothing once a transaction has been committed or rolled back, so
            ' a transaction finished by an earlier save is not rolled back again. An error before
            ' BeginTransaction leaves TRANS Nothing or finished.
            If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
        Else
            ' The commit happens only when Err.Description is empty, meaning no error jumped here.
            TRANS.Commit()
            MsgBox("Saved Customer code " & cuscode, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
        End If

    End Sub
    ''' <summary>
    ''' Company code SRRB0 imports the grid as products under its own transaction. Any other company
    ''' falls through to EditSave and imports customers.
    ''' </summary>
    Private Sub CmdSave_Click(sender As System.Object, e As System.EventArgs) Handles CmdSave.Click
        Dim I As Integer
        Dim S As String = ""
        Dim DrSrch As SqlDataReader
        If UCase(Trim(compcode)) = "SRRB0" Then
            ReturnText = 0
            SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Lantalor Question?")
            If SkCon <> vbYes Then Exit Sub
            On Error GoTo L0
            Dim sCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("Select * from code", MainCon)
            DrSrch = SKDATA("select * from code", MainCon)
            cuscode = 1
            If DrSrch.Read Then
                cuscode = If((DrSrch.Item("cuscode") & "") = "", 1, DrSrch.Item("cuscode") + 1)
            End If
            If DrSrch.IsClosed = False Then DrSrch.Close()
            TRANS = MainCon.BeginTransaction
            sCmd.Transaction = TRANS
            ' Writes Code without changing its value, so the transaction holds that row until
            ' commit or rollback. No product step uses the counter read above.
            sCmd.CommandText = "Update Code set cuscode=cuscode"
            sCmd.ExecuteNonQuery()
            With DataGrid
                For I = 0 To DataGrid.RowCount - 1
                    ' Only rows with a Tamil product name are considered; rows missing it are
                    ' skipped.
                    If Trim(DataGrid.Item("PRODUCT NAME TAMIL", I).Value & "") <> "" Then
                        Dim Code As String = ""
                        Dim PTName As String = ""
                        Dim PEName As String = ""
                        Code = Trim(DataGrid.Item("CODE NO", I).Value & "")
                        PTName = Trim(DataGrid.Item("PRODUCT NAME TAMIL", I).Value & "")
                        PEName = Trim(DataGrid.Item("PRODUCT NAME ENGLISH", I).Value & "")
                        PEName = NameFilter(Trim(PEName))
                        PTName = NameFilter(Trim(PTName))
                        ' A row counts as a duplicate when any one of its code, English name or
                        ' Tamil name already exists. isnull makes null columns compare as 0 or
                        ' empty, and the N prefix keeps the Tamil text as Unicode.
                        DrSrch = SKDATA("Select * from " & MAINDB & ".Dbo.SubProduct with (nolock) where (isnull(SubCode,0)=" & Val(Code) & " or isnull(SubProName,'')='" & Trim(PEName) & "' or isnull(SubProNameT,'')= N'" & Trim(PTName) & "')", TranCon)
                        If DrSrch.Read Then
                            ' A duplicate is only reported. The loop goes on, and the remaining
                            ' rows are still inserted and committed.
                            MsgBox("This Product Already Exist Code : " & Code & " ProdcutName : " & PEName & " TamilName : " & PTName)
                        Else
                            If DrSrch.IsClosed = False Then DrSrch.Close()
                            StrColumn = "SubProName,"
                            StrInsert = "'" & Trim(PEName) & "',"
                            StrColumn = StrColumn & "SubProNameT,"
                            StrInsert = StrInsert & "N'" & Trim(PTName) & "',"
                            StrColumn = StrColumn & "SubCode"
                            ' Val turns a non-numeric code into 0, the same value the duplicate
                            ' check above compared against SubCode.
                            StrInsert = StrInsert & Val(Trim(Code))
                            sCmd.CommandText = "insert into SubProduct(" & StrColumn & ") values (" & StrInsert & ")"
                            sCmd.ExecuteNonQuery()
                        End If
                    End If
                Next I
            End With
L0:         If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
            Else
                TRANS.Commit()
                MsgBox("Save Product Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
            End If
            ' Exit Sub keeps the product path from continuing into EditSave.
            Exit Sub
        End If


        EditSave()


    End Sub
    ''' <summary>
    ''' Replaces every single quote in Name with a space, trimming the text around each replacement,
    ''' so the result can be embedded in SQL text. Example: "D'Souza's" becomes "D Souza s". A
    ''' string without quotes comes back unchanged, including its outer spaces.
    ''' </summary>
    Private Function NameFilter(ByVal Name As String) As String
        NameFilter = Name
        Dim Nam As String
        Nam = Name
        Do While InStr(Trim(Nam), "'") > 0
            ' Each pass rebuilds the trimmed text as the part before the first quote, a space, and
            ' the part after it. The loop ends once no quote remains.
            Nam = Mid(Trim(Nam), 1, InStr(Trim(Nam), "'") - 1) & " " & Mid(Trim(Nam), InStr(Trim(Nam), "'") + 1)
        Loop
        NameFilter = Nam
    End Function
End Class
