' Rebuilds a savings payment report from sent SMS messages when View is clicked. The handler
' queries SmsTable for two receipt message templates and binds the results to the Msf grid. It
' then parses each message text in the grid into a savings number, an amount or weight, and a
' receipt number. The parsed rows are written into a node-specific table, read back (optionally
' filtered by savings number) and rebound to the grid. Pressing Space in the grid toggles a Y mark
' in the Sele column of the current row.
Imports System.Data.SqlClient
Public Class FrmSavingsRecovery
    ''' <summary>
    ''' The connection opened here serves both SELECT queries and is closed before the final rebind,
    ''' while the table setup and inserts go through MainCon instead.
    ''' </summary>
    Private Sub CmdView_Click(sender As Object, e As EventArgs) Handles CmdView.Click
        Dim Selstr As String = ""
        Dim Da As SqlDataAdapter
        Dim Ds As DataSet
        Dim MainCmd As New SqlConnection
        MainCmd.ConnectionString = MainStr
        MainCmd.Open()
        With Msf
            ' Each half of the UNION cuts the message right after its template phrase. 31 and 35
            ' are the lengths of the two phrases, so CHARINDEX plus that length lands on the first
            ' character after the phrase. The literal Sno of 0 or 1 tags the template, and the
            ' other parse columns start empty to be filled in the grid.
            Selstr = "select 0 Sno,substring(message,CHARINDEX('Thanks For Your Savings Payment',message)+31,1000) Msg,0 Sno,convert(varchar,insertdate,103) RecDate,Null ReceiptNo,cast(Null as varchar(50))SavNo,Null Amount,cast(0.000 as decimal(15,3)) Weight,(Select Top 1 CusName From " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,Mobile Cell,CusCode,"
            Selstr = Selstr & "InsertDate from SmsTable D "
            Selstr = Selstr & " where message like '%Thanks For Your Savings Payment%' "
            If Trim(TxtSavNo.Text) <> "" Then
                ' The savings number is bound as a parameter and wrapped in wildcards, so any
                ' message containing it anywhere matches.
                Selstr = Selstr & " and Message like '%' + @SavNo + '%' "
            End If
            ' Appending 23:59:59 to the end date makes the range cover the whole last day.
            Selstr = Selstr & " and insertdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & " 23:59:59' "
            Selstr = Selstr & " union all select 1 Sno,substring(message,CHARINDEX('Thank u for payment of your Sav No:',message)+35,1000) Msg,0 Sno,convert(varchar,insertdate,103) RecDate,Null ReceiptNo,cast(Null as varchar(50))SavNo,Null Amount,cast(0.000 as decimal(15,3)) Weight,(Select Top 1 CusName From " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,Mobile Cell,CusCode,"
            Selstr = Selstr & "InsertDate from SmsTable D "
            Selstr = Selstr & " where message like '%Thank u for payment of your Sav No:%' "
            If Trim(TxtSavNo.Text) <> "" Then
                Selstr = Selstr & " and Message like '%' + @SavNo + '%' "
            End If
            Selstr = Selstr & " and insertdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & " 23:59:59' "
            ' ORDER BY applies to the whole UNION, so rows from both templates interleave by send
            ' time.
            Selstr = Selstr & " order by InsertDate"
            Da = New SqlDataAdapter(Selstr, MainCmd)
            If Trim(TxtSavNo.Text) <> "" Then
                ' The parameter is added only when the query text uses it; both places test the
                ' same trimmed box, so they stay in step.
                Da.SelectCommand.Parameters.AddWithValue("@SavNo", Trim(TxtSavNo.Text))
            End If
            Ds = New DataSet
            Da.Fill(Ds, "SKSavRecov" & Node_Id)
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSavRecov" & Node_Id)
            .Cols(0).Visible = False
            .Refresh()
            Dim RowNo As Integer
            Dim Selstr1 As String
            Label2.Visible = True
            Label2.Refresh()
            ProgressBar1.Visible = True
            ProgressBar1.Maximum = .Rows.Count + 1
            ProgressBar1.Value = 0
            ProgressBar1.Refresh()
            ' Rows are processed from 1, leaving row 0 alone. RowNo never exceeds the progress
            ' maximum of Rows.Count+1.
            For RowNo = 1 To (.Rows.Count - 1)
                ProgressBar1.Value = RowNo
                ProgressBar1.Refresh()
                Label2.Text = "Processing (" & RowNo & ") Out Of (" & .Rows.Count - 1 & ")"
                Label2.Refresh()
                .Item(RowNo, "Sno") = RowNo
                Selstr1 = Trim(.Item(RowNo, "Msg") & "")
                ' The SNo value chooses the parsing rules. On zero, "Rs." and then "By Wt" are
                ' tried; otherwise "By Rs", "By Wt" and then "Rs." are tried. A message matching
                ' none keeps empty fields, which are later inserted as 0.
                If Val(.Item(RowNo, "SNo") & "") = 0 Then
                    ' Example: "SV12 Rs.500,Rt No:45. By ..." gives SavNo "SV12". The rest,
                    ' "500,Rt No:45. By ...", gives Amount "500", and then "45. By ..." gives
                    ' ReceiptNo "45". Each step assumes the next delimiter is present, because
                    ' InStr returning 0 would give Mid a length of -1.
                    If InStr(Selstr1, "Rs.") > 0 Then
                        .Item(RowNo, "SavNo") = Trim(Mid(Selstr1, 1, InStr(Selstr1, "Rs.") - 1))
                        Selstr1 = Trim(Mid(Selstr1, InStr(Selstr1, "Rs.") + 3))
                        .Item(RowNo, "Amount") = Trim(Mid(Selstr1, 1, InStr(Selstr1, ",Rt No:") - 1))
                        Selstr1 = Trim(Mid(Selstr1, InStr(Selstr1, ",Rt No:") + 7))
                        .Item(RowNo, "ReceiptNo") = Trim(Mid(Selstr1, 1, InStr(Selstr1, ". By BRIROVEL Jewellers") - 1))
                    Else
                        If InStr(Selstr1, "By Wt") > 0 Then
                            .Item(RowNo, "SavNo") = Trim(Mid(Selstr1, 1, InStr(Selstr1, "By Wt") - 1))
                            ' Adding 6 skips "By Wt" and the following space. The weight runs up
                            ' to "Gm At ReceiptNo", whose 15 characters are then skipped.
                            Selstr1 = Trim(Mid(Selstr1, InStr(Selstr1, "By Wt") + 6))
                            .Item(RowNo, "Weight") = Trim(Mid(Selstr1, 1, InStr(Selstr1, "Gm At ReceiptNo") - 1))
                            Selstr1 = Trim(Mid(Selstr1, InStr(Selstr1, "Gm At ReceiptNo") + 15))
                            .Item(RowNo, "ReceiptNo") = Trim(Mid(Selstr1, 1, InStr(Selstr1, ". By BRIROVEL Jewellers") - 1))
                        End If
                    End If
                Else
                    ' "By Rs" plus one following character is skipped, and the amount ends at "At
                    ' ReceiptNo", which is 12 characters long.
                    If InStr(Selstr1, "By Rs") > 0 Then
                        .Item(RowNo, "SavNo") = Trim(Mid(Selstr1, 1, InStr(Selstr1, "By Rs") - 1))
                        Selstr1 = Trim(Mid(Selstr1, InStr(Selstr1, "By Rs") + 6))
                        .Item(RowNo, "Amount") = Trim(Mid(Selstr1, 1, InStr(Selstr1, "At ReceiptNo") - 1))
                        Selstr1 = Trim(Mid(Selstr1, InStr(Selstr1, "At ReceiptNo") + 12))
                        .Item(RowNo, "ReceiptNo") = Trim(Mid(Selstr1, 1, InStr(Selstr1, ". By BRIROVEL Jewellers") - 1))
                    Else
                        If InStr(Selstr1, "By Wt") > 0 Then
                            .Item(RowNo, "SavNo") = Trim(Mid(Selstr1, 1, InStr(Selstr1, "By Wt") - 1))
                            Selstr1 = Trim(Mid(Selstr1, InStr(Selstr1, "By Wt") + 6))
                            .Item(RowNo, "Weight") = Trim(Mid(Selstr1, 1, InStr(Selstr1, "Gm At ReceiptNo") - 1))
                            Selstr1 = Trim(Mid(Selstr1, InStr(Selstr1, "Gm At ReceiptNo") + 15))
                            .Item(RowNo, "ReceiptNo") = Trim(Mid(Selstr1, 1, InStr(Selstr1, ". By BRIROVEL Jewellers") - 1))
                        Else
                            If InStr(Selstr1, "Rs.") > 0 Then
                                .Item(RowNo, "SavNo") = Trim(Mid(Selstr1, 1, InStr(Selstr1, "Rs.") - 1))
                                Selstr1 = Trim(Mid(Selstr1, InStr(Selstr1, "Rs.") + 3))
                                .Item(RowNo, "Amount") = Trim(Mid(Selstr1, 1, InStr(Selstr1, ",Rt No:") - 1))
                                Selstr1 = Trim(Mid(Selstr1, InStr(Selstr1, ",Rt No:") + 7))
                                .Item(RowNo, "ReceiptNo") = Trim(Mid(Selstr1, 1, InStr(Selstr1, ". By BRIROVEL Jewellers") - 1))
                            End If
                        End If
                    End If
                End If
                .TopRow = RowNo
            Next
            ' The table name carries Node_Id, giving each node its own work table. It is passed to
            ' SKCLEAR and then recreated with an identity Rno that numbers rows in insertion
            ' order.
            SKCLEAR("SKSavRecovery" & Trim(Node_Id), MainCon)
            SKCREATE("Create Table SKSavRecovery" & Trim(Node_Id) & "(Rno int identity(1,1),RecDate smalldatetime,SavNo varchar(12),Amount decimal(15,2),Weight decimal(20,3),RecIssNo int,Cuscode Decimal(20,5),CusName varchar(100),Cell varchar(50)) ", MainCon)
            Label2.Visible = True
            Label2.Refresh()
            ProgressBar1.Visible = True
            ProgressBar1.Maximum = .Rows.Count + 1
            ProgressBar1.Value = 0
            ProgressBar1.Refresh()
            For RowNo = 1 To (.Rows.Count - 1)
                ProgressBar1.Value = RowNo
                ProgressBar1.Refresh()
                Label2.Text = "UpDating (" & RowNo & ") Out Of (" & .Rows.Count - 1 & ")"
                Label2.Refresh()
                ' Text values have single quotes doubled, and numbers go through Val, so an empty
                ' or non-numeric Amount, Weight, ReceiptNo or CusCode is stored as 0. The date
                ' format drops the time of day, so RecDate holds only the day.
                Selstr = "Insert into SKSavRecovery" & Trim(Node_Id) & "(RecDate,SavNo,Amount,Weight,RecIssNo,CusCode,CusName,Cell) " _
                        & "values ('" & Format(.Item(RowNo, "InsertDate"), "dd/MMM/yyyy") & "','" & Replace(Trim(.Item(RowNo, "SavNo") & ""), "'", "''") & "'," & Val(.Item(RowNo, "Amount") & "") & "," & Val(.Item(RowNo, "Weight") & "") & "," & Val(.Item(RowNo, "ReceiptNo") & "") & "," & Val(.Item(RowNo, "CusCode") & "") & ",'" & Replace(Trim(.Item(RowNo, "CusName") & ""), "'", "''") & "','" & Replace(Trim(.Item(RowNo, "Cell") & ""), "'", "''") & "')"
                ' SKCREATE's Boolean result is checked for each row. A failed insert shows the
                ' grid row number, and the loop carries on.
                If Not SKCREATE(Selstr, MainCon) Then MsgBox("Error at Line " & RowNo)
                .TopRow = RowNo
            Next
            ProgressBar1.Visible = False
            ' Sele starts empty for the Space-key marking. RDate gives dd/mm/yyyy display text,
            ' while RecDate keeps the sortable date.
            Selstr = "Select '' Sele,RecDate,Convert(Varchar,Recdate,103) RDate,SavNo,Amount,Weight,RecIssNo,CusCode,CusName,Cell from SKSavRecovery" & Trim(Node_Id) & ""
            If Trim(TxtSavNo.Text) <> "" Then
                ' Here the filter is an exact match on the parsed SavNo, unlike the substring
                ' match used against the message text.
                Selstr = Selstr & " where SavNo=@SavNo "
            End If
            Selstr = Selstr & " Order by RecDate,RecIssNo "
            Da = New SqlDataAdapter(Selstr, MainCmd)
            If Trim(TxtSavNo.Text) <> "" Then
                Da.SelectCommand.Parameters.AddWithValue("@SavNo", Trim(TxtSavNo.Text))
            End If
            Ds = New DataSet
            Da.Fill(Ds, "SKSavRecov1" & Node_Id)
            MainCmd.Close()
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSavRecov1" & Node_Id)
            .Refresh()
        End With
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

    End Sub

    Private Sub Msf_KeyDown(sender As Object, e As KeyEventArgs) Handles Msf.KeyDown
        ' Space toggles the mark: a "Y" in any case becomes empty, and anything else becomes "Y".
        If e.KeyCode = Keys.Space Then
            With Msf
                If UCase(Trim(.Item(.Row, "Sele") & "")) = "Y" Then
                    .Item(.Row, "Sele") = ""
                Else
                    .Item(.Row, "Sele") = "Y"
                End If
            End With
        End If
    End Sub
End Class
