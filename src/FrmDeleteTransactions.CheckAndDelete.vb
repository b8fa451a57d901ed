' Deletes the ticked rows of the grid from the Collection and Sales tables in two databases: the
' head transaction database and a branch database whose name is built from the chosen branch's
' company code. DATACheck checks first that no ticked row is waiting to be transferred in the
' branch database or backed up in the head database. DATADELETE then removes those rows from both
' databases, with one transaction per connection. Both methods work out the database name and
' connection string the same way, and both use the same six grid columns to match records.
Imports System.Data.SqlClient
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every ticked row passed both checks. Any early exit, and any
    ''' exception, leaves it False.
    ''' </summary>
    Private Function DATACheck() As Boolean
        DATACheck = False
        Dim ComCon As New SqlConnection, SqlComp As String = "", SqlComp1 As String = "", UPConn As New SqlConnection, UpConnect As String
        Dim RsCompCode As SqlDataReader
        Dim I, J As Integer
        Try
            ' The branch code is the text after the first backtick in the combo box, read with
            ' Val. "Main`12" gives 12. With no backtick, InStr returns 0, Mid starts at 1, and Val
            ' reads the leading digits of the whole text.
            RsCompCode = SKDATA("Select * from Branch where BranchCode=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), MainCon)
            If RsCompCode.Read Then SqlComp = Trim(RsCompCode!CompCode & "")
            If Trim(SqlComp) = "" Then MsgBox("Transaction DataBase Not Found") : Exit Function
            SqlComp1 = SqlComp & "MAIN"
            ' Characters 6 to 9 of TranDb are added to the company code. With code "AB" and TranDb
            ' "XXXXX2024", this gives "AB2024".
            SqlComp = SqlComp & Mid(Trim(TranDb), 6, 4)
            UpConnect = ""
            UpConnect = HeadTranStr
            ' Every case-sensitive occurrence of the head database name in the head connection
            ' string is changed to the branch name. UPConn therefore uses the same server and
            ' credentials, but a different database.
            UpConnect = Replace(UpConnect, Trim(HeadTranDb), Trim(SqlComp), 1, , CompareMethod.Binary)
            UPConn = New SqlConnection(UpConnect)
            ComCon = New SqlConnection(HeadTranStr)
            ComCon.Open()
            UPConn.Open()
            With Msf
                ' The loop starts at row 1, so row 0 is never checked. Only rows whose Allow cell
                ' trims to "Y" in any case are checked.
                For I = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(I, "Allow") & "")) = "Y" Then
                        ' Numbers go through Val, so text that is not a number matches as 0. Text
                        ' values have single quotes doubled. The date is written as dd/MMM/yyyy,
                        ' for example 05/Mar/2024. One matching unflagged row in either table is
                        ' enough to block the delete.
                        RsCompCode = SKDATA("Select Rno From Collection where isnull(Transfered,'')<>'Y' and RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(I, "YearControl") & ""), "'", "''") & "' and BillNo='" & Replace(Trim(.Item(I, "BillNo") & ""), "'", "''") & "' union Select Rno From Sales where isnull(Transfered,'')<>'Y' and RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(I, "YearControl") & ""), "'", "''") & "' and BillNo='" & Replace(Trim(.Item(I, "BillNo") & ""), "'", "''") & "'", UPConn)
                        If RsCompCode.Read Then
                            ' The check stops at the first blocked row and selects it, so the user
                            ' sees which line to resolve.
                            MsgBox("Transfered Pending At Line" & I) : .Row = I : .Focus() : Exit Function
                        End If
                    End If
                Next
            End With

            With Msf
                For J = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(J, "Allow") & "")) = "Y" Then
                        ' This repeats the check on the head database, and it fails for rows whose
                        ' BCKUP flag is not "Y".
                        RsCompCode = SKDATA("Select Rno From Collection where isnull(BCKUP,'')<>'Y' and RecIssNo=" & Val(.Item(J, "RecIssNo") & "") & " and RefNo=" & Val(.Item(J, "RefNo") & "") & " and RDate='" & Format(.Item(J, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(J, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(J, "YearControl") & ""), "'", "''") & "' and BillNo='" & Replace(Trim(.Item(J, "BillNo") & ""), "'", "''") & "' union Select Rno From Sales where isnull(BCKUP,'')<>'Y' and RecIssNo=" & Val(.Item(J, "RecIssNo") & "") & " and RefNo=" & Val(.Item(J, "RefNo") & "") & " and RDate='" & Format(.Item(J, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(J, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(J, "YearControl") & ""), "'", "''") & "' and BillNo='" & Replace(Trim(.Item(J, "BillNo") & ""), "'", "''") & "'", ComCon)
                        If RsCompCode.Read Then
                            MsgBox("BackUp Pending At Line" & J) : .Row = J : .Focus() : Exit Function
                        End If
                    End If
                Next
            End With
            DATACheck = True
        Catch ex As Exception
            ' If showing the message throws as well, the result still stays False.
            Try
                DATACheck = False
                MsgBox(Err.Description)
            Catch ex1 As Exception
                DATACheck = False
                MsgBox(Err.Description)
            End Try
        Finally
            ' Both connections are closed on every path, including the early Exit Function
            ' returns.
            ComCon.Close() : UPConn.Close()
        End Try
    End Function
    ''' <summary>
    ''' The deletes have no Transfered or BCKUP filter, so the pending checks depend on DATACheck
    ''' returning True first.
    ''' </summary>
    Private Sub DATADELETE()
        Dim ComTrans As SqlClient.SqlTransaction, UpTrans As SqlClient.SqlTransaction, BTrans As Integer = 0
        Dim ComCon As New SqlConnection, SqlComp As String = "", SqlComp1 As String = "", UPConn As New SqlConnection, UpConnect As String
        Dim RsCompCode As SqlDataReader
        Dim querySc1 As SqlClient.SqlCommand, UPQuerySc1 As SqlClient.SqlCommand
        Dim RsTempCom, RsTempUP As SqlDataReader
        Dim I As Integer

        Try
            ' This resolves the branch database the same way DATACheck does, so both methods act
            ' on the same pair of databases.
            RsCompCode = SKDATA("Select * from Branch where BranchCode=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), MainCon)
            If RsCompCode.Read Then SqlComp = Trim(RsCompCode!CompCode & "")
            If Trim(SqlComp) = "" Then MsgBox("Transaction DataBase Not Found") : Exit Sub

            SqlComp1 = SqlComp & "MAIN"
            SqlComp = SqlComp & Mid(Trim(TranDb), 6, 4)
            UpConnect = ""
            UpConnect = HeadTranStr
            UpConnect = Replace(UpConnect, Trim(HeadTranDb), Trim(SqlComp), 1, , CompareMethod.Binary)
            UPConn = New SqlConnection(UpConnect)
            ComCon = New SqlConnection(HeadTranStr)
            ComCon.Open()
            UPConn.Open()

            querySc1 = New SqlClient.SqlCommand("Select * from sysobjects where name='BControl'", ComCon)
            RsTempCom = querySc1.ExecuteReader
            If RsTempCom.IsClosed = False Then RsTempCom.Close()

            UPQuerySc1 = New SqlClient.SqlCommand("select * from sysobjects where name='BControl'", UPConn)
            RsTempUP = UPQuerySc1.ExecuteReader
            If RsTempUP.IsClosed = False Then RsTempUP.Close()

            ' The timeout is set after the first reader has run, so it covers only the update and
            ' delete statements that follow.
            querySc1.CommandTimeout = Val(SqlTimeOut)
            UPQuerySc1.CommandTimeout = Val(SqlTimeOut)
            ComTrans = ComCon.BeginTransaction : UpTrans = UPConn.BeginTransaction

            querySc1.Transaction = ComTrans : UPQuerySc1.Transaction = UpTrans
            ' BTrans is set only after both transactions exist. The rollback in the handler then
            ' runs only when there is something to roll back.
            BTrans = 1


            ' Setting Lok to itself changes no data, but it takes write locks on the BControl rows
            ' in both databases. These locks are held until commit or rollback.
            querySc1.CommandText = "Update BControl set Lok=Lok" : querySc1.ExecuteNonQuery()
            UPQuerySc1.CommandText = "Update BControl set Lok=Lok" : UPQuerySc1.ExecuteNonQuery()
            With Msf
                For I = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(I, "Allow") & "")) = "Y" Then
                        ' Each ticked row is deleted from Collection and Sales in both databases,
                        ' using the same six-column match as the checks. A row that matches
                        ' nothing deletes zero records without an error.
                        querySc1.CommandText = "Delete From Collection where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(I, "YearControl") & ""), "'", "''") & "' and BillNo='" & Replace(Trim(.Item(I, "BillNo") & ""), "'", "''") & "' " : querySc1.ExecuteNonQuery()
                        UPQuerySc1.CommandText = "Delete From Collection where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(I, "YearControl") & ""), "'", "''") & "' and BillNo='" & Replace(Trim(.Item(I, "BillNo") & ""), "'", "''") & "' " : UPQuerySc1.ExecuteNonQuery()

                        querySc1.CommandText = "Delete From Sales where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(I, "YearControl") & ""), "'", "''") & "' and BillNo='" & Replace(Trim(.Item(I, "BillNo") & ""), "'", "''") & "' " : querySc1.ExecuteNonQuery()
                        UPQuerySc1.CommandText = "Delete From Sales where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate='" & Format(.Item(I, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(I, "YearControl") & ""), "'", "''") & "' and BillNo='" & Replace(Trim(.Item(I, "BillNo") & ""), "'", "''") & "' " : UPQuerySc1.ExecuteNonQuery()
                    End If
                Next
            End With


            ' Each connection commits its own transaction, branch first and then head.
            UpTrans.Commit()
            ComTrans.Commit()
        Catch ex As Exception
            Try
                ' On a single-line If, both rollbacks run only when BTrans is 1. A failure inside
                ' the rollback falls to the inner handler, which shows that error instead.
                If BTrans > 0 Then UpTrans.Rollback() : ComTrans.Rollback()
                MsgBox(Err.Description)
            Catch ex1 As Exception
                MsgBox(Err.Description)
            End Try
        Finally
            ' Closing a connection that was never opened raises no error, so this is also safe
            ' when the branch lookup exits early.
            ComCon.Close() : UPConn.Close()
        End Try
    End Sub
End Class
