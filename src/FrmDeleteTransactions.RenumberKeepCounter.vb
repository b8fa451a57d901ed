' Renumbers RecIssNo for the rows listed in the Msf grid, starting from a number the user enters.
' It checks that the selected branch has a company code, opens a connection with TranStr and
' starts one transaction. It then walks the grid in order, giving each run of rows with the same
' BillNo and RefNo its own number. Each row's new number is written to Collection, Sales,
' OutStanding and Inventorytrans, and all of it commits together or rolls back on error.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    Private Sub SRR60ReSetNo()
        Dim Con As New SqlConnection
        Dim cmd As SqlCommand, DiscMstTrans As SqlTransaction, RecCnt As Integer = 0
        Dim RsUpdate As SqlDataReader
        Dim RsDB As SqlDataReader, DbStr As String = "", DbName1 As String = ""
        Dim Rscontrol As SqlDataReader
        Dim CTDB As SqlConnection, STR3 As String, CT As SqlConnection, NewNo As Integer
        CT = New SqlConnection
        CTDB = New SqlConnection()
        ' Val returns 0 for a cancelled or non-numeric entry, so those cases exit here without
        ' touching the database.
        NewNo = Val(InputBox("Enter the Start No", , ))
        If Val(NewNo) <= 0 Then Exit Sub
        Try
            ' The branch code is the text after the first backtick in the combo text.
            RsDB = SKDATA("Select * from Branch where BranchCode=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), MainCon)
            If RsDB.Read Then DbStr = Trim(RsDB.Item("CompCode") & "")
            If Trim(DbStr) = "" Then MsgBox("Transaction DataBase Not Found") : Exit Sub
            ' DbStr is replaced by compcode, so the branch lookup only decides whether the method
            ' goes on.
            DbStr = compcode : DbName1 = DbStr & "MAIN"
            DbStr = DbStr & Mid(Trim(TRANDB), 6, 4)
            STR3 = "" : STR3 = TranStr : STR3 = Replace(STR3, Trim(TRANDB), Trim(DbStr))
            CTDB = New SqlConnection(TranStr)
            CTDB.Open()
            cmd = New SqlCommand("select * from sysobjects where name='BControl'", CTDB)
            Rscontrol = cmd.ExecuteReader
            If Not Rscontrol.IsClosed Then Rscontrol.Close()
            cmd.CommandTimeout = Val(SqlTimeOut)
            ' The reader above must be closed before cmd is reused and joined to the transaction.
            DiscMstTrans = CTDB.BeginTransaction : cmd.Transaction = DiscMstTrans
            RecCnt = 1
            ' This update changes no data but locks BControl rows until commit or rollback, so
            ' concurrent renumbering has to wait.
            cmd.CommandText = "Update BControl set Lok=Lok" : cmd.ExecuteNonQuery()
            ' Subtracting one first lets the first row's increment produce the entered number. For
            ' example, entering 100 gives 99, and the first row gets 100.
            NewNo = NewNo - 1
            Dim TBillNo As String = ""
            Dim TRefNo As Double = 0
            With Msf
                For I As Integer = 1 To .Rows.Count - 1
                    ' Rows with the same BillNo (case-insensitive) and RefNo as the row before
                    ' share a number. For example, (A,1),(A,1),(B,1) get 100,100,101.
                    If UCase(Trim(TBillNo)) <> UCase(Trim(.Item(I, "BillNo") & "")) Or Val(TRefNo) <> Val(Trim(.Item(I, "RefNo") & "")) Then
                        NewNo = NewNo + 1
                        TBillNo = UCase(Trim(.Item(I, "BillNo") & "")) : TRefNo = Val(Trim(.Item(I, "RefNo") & ""))
                    End If
                    ' AddWithValue appends, so the parameters are cleared for each row.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@YearControl", Trim(.Item(I, "YearControl") & ""))
                    cmd.Parameters.AddWithValue("@BillNo", Trim(.Item(I, "BillNo") & ""))
                    cmd.CommandText = "UpDate Collection Set RecIssNo=" & NewNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl and BillNo=@BillNo "
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "UpDate Sales Set RecIssNo=" & NewNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl and BillNo=@BillNo "
                    cmd.ExecuteNonQuery()

                    cmd.CommandText = "UpDate OutStanding Set RecIssNo=" & NewNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl and BillNo=@BillNo "
                    cmd.ExecuteNonQuery()
                    ' This table names its date column TranDate but is matched against the same
                    ' grid RDate.
                    cmd.CommandText = "UpDate Inventorytrans Set RecIssNo=" & NewNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and TranDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl and BillNo=@BillNo "
                    cmd.ExecuteNonQuery()

                    ' Scrolls the grid to the current row to show progress.
                    .Row = I : .TopRow = I : .Refresh()
                Next
            End With
            DiscMstTrans.Commit()
            MsgBox("FINISHED")
        Catch ex As Exception
            Try
                ' RecCnt becomes 1 only after BeginTransaction, so a rollback is tried only when a
                ' transaction exists.
                If RecCnt > 0 Then DiscMstTrans.Rollback()
                MsgBox(Err.Description)
            Catch ex1 As Exception
                MsgBox(Err.Description)
            End Try
        Finally
            CTDB.Dispose()
        End Try
    End Sub

End Class
