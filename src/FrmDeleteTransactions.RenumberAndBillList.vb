' Loads a branch's sales bills for a date range into the grid Msf and can then renumber those
' bills' RecIssNo values in one database transaction. SRR60BillNo fills Msf in RDate, bill-number
' and RecIssNo order. ReSetNo walks the grid in that order and gives each run of rows with the
' same BillNo and RefNo one new number. It writes that number to the Collection, Sales,
' OutStanding and Inventorytrans rows that still hold the old one. Both routines read the branch
' code from CboBranch and the company code from compcode, so a branch must be chosen first.
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    Private Sub ReSetNo()
        Dim con As SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand
        Dim Tran As SqlClient.SqlTransaction
        Dim Flag As Integer = 0
        Dim dr, dr1, drp As SqlClient.SqlDataReader
        Dim VStartNo As Integer
        Dim VCompCode As String = ""
        Dim HeadDB As String = ""
        Dim S As String
        Dim Reccon As SqlClient.SqlConnection
        Dim Paycon As SqlClient.SqlConnection



        Reccon = New SqlClient.SqlConnection
        Paycon = New SqlClient.SqlConnection
        con = New SqlClient.SqlConnection

        ' Val turns text that is not a number, or a cancelled box, into 0, which the next check
        ' rejects before anything is opened.
        VStartNo = Val(InputBox("Enter the Start No", ""))

        If Val(VStartNo) <= 0 Then Exit Sub


        Try

            ' The branch code is the text after the first backtick in the combo text, for example
            ' "Main`3" gives 3. Text with no backtick makes InStr return 0, so Mid starts at 1 and
            ' Val reads the whole text.
            dr = SKDATA("Select * from Branch where BranchCode=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), MainCon)
            If dr.Read Then
                VCompCode = Trim(dr("CompCode") & "")
            End If

            If Trim(VCompCode) = "" Then
                MsgBox("Transaction DataBase Not Found")
                Exit Sub
            End If

            ' The Branch row only proves the branch has a company code. The code actually used
            ' comes from compcode, followed by characters 6 to 9 of TRANDB.
            VCompCode = compcode
            HeadDB = VCompCode & "MAIN"
            VCompCode = VCompCode & Mid(Trim(TRANDB), 6, 4)


            S = ""
            S = TranStr
            S = Replace(S, Trim(TRANDB), Trim(VCompCode), 1)


                con = New SqlClient.SqlConnection(TranStr)
                con.Open()
                cmd = New SqlClient.SqlCommand("select * from sysobjects where name='BControl'", con)
                drp = cmd.ExecuteReader
                ' This reader is closed before the transaction starts, because the same command
                ' and connection run every later statement.
                If Not drp.IsClosed Then drp.Close()
                cmd.CommandTimeout = Val(SqlTimeOut)
                Tran = con.BeginTransaction
                cmd.Transaction = Tran
                ' Flag records that Tran now exists, so the Catch block rolls back only a
                ' transaction that was actually begun.
                Flag = 1

                ' This self-assignment changes no data, but it updates every BControl row inside
                ' the transaction. Their locks are therefore held until commit or rollback.
                cmd.CommandText = "Update BControl set Lok=Lok"
                cmd.ExecuteNonQuery()

                ' The number is lowered by one because the first grid row always differs from the
                ' empty Dummy values and raises it again. The first bill therefore gets exactly
                ' the entered number.
                VStartNo = VStartNo - 1
                Dim Dummy As String = ""
                Dim DDummy As Double = 0
                With Msf
                    For I As Integer = 1 To .Rows.Count - 1
                        ' A new number starts whenever BillNo (trimmed and compared
                        ' case-insensitively) or RefNo differs from the previous row. Starting at
                        ' 100, rows (A,1),(A,1),(B,1),(B,2) get 100, 100, 101 and 102. Only
                        ' adjacent rows are grouped, so the grid order from SRR60BillNo decides
                        ' the numbering.
                        If UCase(Trim(Dummy)) <> UCase(Trim(.Item(I, "BillNo") & "")) Or Val(DDummy) <> Val(Trim(.Item(I, "RefNo") & "")) Then
                            VStartNo = VStartNo + 1
                            Dummy = UCase(Trim(.Item(I, "BillNo") & ""))
                            DDummy = Val(Trim(.Item(I, "RefNo") & ""))
                        End If

                        ' Parameters are cleared for each row, because the same command object is
                        ' reused and adding @YearControl twice would fail.
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@YearControl", Trim(.Item(I, "YearControl") & ""))
                        cmd.Parameters.AddWithValue("@BillNo", Trim(.Item(I, "BillNo") & ""))

                        ' Rows are found by their old RecIssNo together with RefNo, date, branch,
                        ' YearControl and BillNo. Each matched row is also given cash counter
                        ' BYR01.
                        cmd.CommandText = "UpDate Collection Set CashcounterCode='BYR01',RecIssNo=" & VStartNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") &
                                            " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") &
                                            "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl and BillNo=@BillNo "
                        cmd.ExecuteNonQuery()

                        cmd.CommandText = "UpDate Sales Set CashcounterCode='BYR01',RecIssNo=" & VStartNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") &
                                           " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") &
                                            "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl and BillNo=@BillNo "
                        cmd.ExecuteNonQuery()

                        cmd.CommandText = "UpDate OutStanding Set CashcounterCode='BYR01',RecIssNo=" & VStartNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") &
                                           " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") &
                                            "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl and BillNo=@BillNo "
                        cmd.ExecuteNonQuery()

                        ' Inventorytrans keeps its date in TranDate, so the grid's RDate is
                        ' compared against that column.
                        cmd.CommandText = "UpDate Inventorytrans Set CashcounterCode='BYR01',RecIssNo=" & VStartNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") &
                                           " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and TranDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") &
                                            "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl and BillNo=@BillNo "
                        cmd.ExecuteNonQuery()

                        .Row = I
                        .TopRow = I
                        .Refresh()
                    Next
                End With
                ' All four tables for every row are committed together. Any failure before this
                ' point lands in Catch and undoes the whole run.
                Tran.Commit()
                MsgBox("FINISHED")

        Catch ex As Exception
            ' The rollback has its own Try, so a failed rollback still shows a message instead of
            ' raising a new exception.
            Try
                If Flag > 0 Then Tran.Rollback()
                MsgBox(Err.Description)

            Catch ex1 As Exception
                MsgBox(Err.Description)
            End Try
        Finally
            con.Close()
        End Try

    End Sub
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marking every key press handled stops typed characters from reaching the grid.
        e.Handled = True
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        ' Pressing Enter reloads the cash counter list from the CashCounter table in code order.
        If e.KeyCode = Keys.Enter Then CboCashCounter = FillComboBoxNormal(CboCashCounter, "Select CashCounterCode Name from CashCounter Order by CashCounterCode", MainCon, "")
    End Sub

    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The file is opened for output, so each click replaces the earlier contents of
        ' D:\SupSalPrint.txt.
        FileOpen(1, "D:\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        ' The word is surrounded by ESC ! printer-mode sequences, which switch the print mode
        ' before the text and again after it.
        PrintLine(1, "" & Chr(27) & Chr(33) & Chr(1) & "DisCount" & Chr(27) & Chr(33) & Chr(2) & "")

        FileClose(1)
    End Sub

    Private Sub SRR60BillNo()
        Dim constrbu As SqlClient.SqlConnectionStringBuilder
        Dim con As SqlClient.SqlConnection
        Dim dt, dt1, dt2, dt3 As SqlClient.SqlDataReader
        Dim VCompCode As String
        Dim HeadDB As String
        Dim S As String
        Dim DA As SqlClient.SqlDataAdapter
        Dim DS As DataSet
        Dim F As C1.Win.C1FlexGrid.C1FlexGrid
        ' The branch is checked before any connection is opened. A missing or zero code stops here
        ' with a message.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Branch") : Exit Sub

        VCompCode = ""
        HeadDB = ""
        dt = SKDATA("Select * from Branch where BranchCode=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), MainCon)
        If dt.Read Then
            VCompCode = Trim(dt("CompCode") & "")
        End If
        dt.Close()

        If Trim(VCompCode) = "" Then
            MsgBox("Transaction DataBase Not Found")
            Exit Sub
        End If
        VCompCode = compcode
        HeadDB = VCompCode & "MAIN"
        VCompCode = VCompCode & Mid(Trim(TRANDB), 6, 4)

        S = ""
        S = TranStr
        ' The first occurrence of HeadTranDB in TranStr is replaced with the company code plus the
        ' year characters. This points the connection at that company's transaction database.
        S = Replace(S, Trim(HeadTranDB), Trim(VCompCode), 1)


        con = New SqlClient.SqlConnection

        constrbu = New SqlClient.SqlConnectionStringBuilder(S)
        constrbu.ConnectTimeout = 60

        con = New SqlClient.SqlConnection(constrbu.ToString)
        con.Open()
        F = Msf
        ' The connection is opened before Try, so an open failure skips the Finally block and
        ' leaves the wait form unshown and the form enabled.
        Try
        FrmPleaseWait.Show()
        Me.Enabled = False
        ' The form is disabled while the wait form is shown. Finally turns it back on even if the
        ' query fails.
        FrmEnableForm = Me

        ' Each result row is one bill group, keyed by customer, date, metal, RecIssNo, bill, year,
        ' branch, serial number and RefNo. The customer name comes from the Customer table in the
        ' company's MAIN database.
        S = "select convert(varchar,Rdate,103) BillDates,(Select Top 1 CusName From " & HeadDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,TCusCode,RecIssNo,"
        ' Issue (I) rows add up to Sales and receipt (R) rows add up to Purchase. Weight is summed
        ' over both kinds.
        S = S & "Metal,sum(Weight) Weight,Sum(CASE WHEN RECISS='I' THEN Total END) Sales,Sum(CASE WHEN RECISS='R' THEN Total END) Purchase,"
        ' Each payment column sums non-deleted Collection rows with one flag: C is Cash, CR is
        ' Credit, CH is Chit, R is Card and Q is Cheque. Issues count as positive and receipts as
        ' negative. A group with no rows for a flag shows NULL.
        S = S & "(select sum(case when flag='C' then (case when RecIss='I' then Amount else -Amount end) end) from "
        S = S & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Cash,"
        S = S & "(select sum(case when flag='CR' then (case when RecIss='I' then Amount else -Amount end) end) from "
        S = S & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Credit,"
        S = S & "(select sum(case when flag='CH' then (case when RecIss='I' then Amount else -Amount end) end) from "
        S = S & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Chit,"
        S = S & "(select sum(case when flag='R' then (case when RecIss='I' then Amount else -Amount end) end) from "
        S = S & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Card,"
        S = S & "(select sum(case when flag='Q' then (case when RecIss='I' then Amount else -Amount end) end) from "
        S = S & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Cheque,"
        S = S & " RDate,De,BillNo,YearControl,Branch,RefNo,SerNo SalBillNo,"
        ' BillNos is the integer in BillNo from character 8 up to the first hyphen, for example
        ' ABCDEFG123-24 gives 123. Every BillNo in range must contain a hyphen, or SUBSTRING
        ' receives length -1 and the query fails.
        S = S & "'Y' Allow,cast(substring(substring(BillNo,1,CHARINDEX('-',BillNo)-1),8,200) as int) BillNos "
        S = S & " from Sales D "
        S = S & " Where Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))

        S = S & " and Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
        S = S & " group by TCusCode,RDate,Metal,De,RecIssNo,BillNo,YearControl,Branch,SerNo,RefNo"
        ' This ordering groups the rows of the same bill next to each other, and ReSetNo depends
        ' on that when it numbers consecutive rows.
        S = S & " order by RDate,BillNos,RecIssNo"
        DA = New SqlClient.SqlDataAdapter(S, con)
        DS = New DataSet
        ' Node_Id is appended to the table name, and that same name is used to bind the grid.
        DA.Fill(DS, "SKSalDel" & Node_Id)
        F.DataSource = Nothing
        F.DataSource = DS.Tables("SKSalDel" & Node_Id)
        F.Refresh()
        ' Columns are sized and hidden by position, so a change to the select list moves these
        ' settings onto different columns. ReSetNo reads its columns by name instead.
        F.Cols(0).Width = 75
        F.Cols(1).Width = 250
        F.Cols(2).Visible = False
        F.Cols(3).Width = 75
        F.Cols(4).Width = 50
        F.Cols(5).Width = 50
        F.Cols(6).Width = 75
        F.Cols(7).Width = 90
        F.Cols(8).Width = 90
        F.Cols(9).Width = 90
        F.Cols(10).Width = 90
        F.Cols(11).Width = 90
        F.Cols(12).Width = 90
        F.Cols(13).Visible = False
        F.Cols(14).Visible = False
        F.Cols(15).Visible = False
        F.Cols(16).Visible = False
        F.Cols(17).Visible = False
        F.Cols(18).Visible = False

        Call calc()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            FrmPleaseWait.Close()
            Me.Enabled = True
            con.Close()
        End Try
        F = Nothing
    End Sub


End Class
