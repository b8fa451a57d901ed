Imports System.Data.SqlClient
' FrmCashCounterReportS: the licence
' timer, F5 for the staff summary (SplReport), and the bill lists of the drill-down (ViewColl, ViewCheque, ViewCollR).
Partial Public Class FrmCashCounterReportS
    Inherits System.Windows.Forms.Form

    ' Totals of the drill-down's C1FlexGrid1 list: D of its CAmount column (4), C of its DAmount column (5).
    Dim StrPayTotalC, StrPayTotalD As Double
    ''' <summary>
    ''' Passed by ViewCollR as the RecIss filter; an empty value adds no reciss condition to the
    ''' query.
    ''' </summary>
    Dim RecIssFlag As String

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is stopped before the message box so it cannot tick again while the box is
        ' open, and End then quits the application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CboUser_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboUser.SelectedIndexChanged
    End Sub

    Private Sub FrmCashCounterReportS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then SplReport()
    End Sub

    Private Sub ViewCheque()
        ' Looks up the customer name through the TCusCode column, with no RecIss filter.
        ViewColl("TCusCode")
    End Sub

    Private Sub ViewCollR()
        ViewColl("TCusCode", RecIssFlag)
    End Sub

    ' Adds the lines of the bill named in SupSalPrint.txt (RefNo, RecIssNo, BillType = flag, YearControl,
    ' BillDate) to C1FlexGrid1: name, bill number, receipts under CAmount, issues under DAmount.
    Private Sub ViewColl(Optional ByVal NameCode As String = "CusCode", Optional ByVal RecIss As String = "")
        Dim V(5) As String, I As Integer = 0, Sql As String
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        ' Only the first five lines are read, in the order written by the C1FlexGrid3 click
        ' handler.
        Do While Not EOF(1) And I < 5
            ' Keeps the trimmed text after the first colon, so "RefNo       :12" gives "12"; a
            ' line without a colon is kept whole, because InStr returns 0.
            ap = LineInput(1) : V(I) = Trim(Mid(ap, InStr(1, ap, ":") + 1)) : I = I + 1
        Loop
        FileClose(1)
        ' The {0} placeholder is filled with Collection and then CollectionTmp, and union all
        ' joins both results; isnull counts a null de as not deleted.
        Sql = "select (select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=c." & NameCode & ") CusName,RecIssNo,RecIss,Amount from {0} c where refno=@RefNo and recissno=@RecIssNo and yearcontrol=@YearControl and rdate=@RDate and flag=@Flag and isnull(de,'')<>'Y'" & IIf(RecIss = "", "", " and reciss=@RecIss")
        Dim Cmd As New SqlCommand(String.Format(Sql, "Collection") & " union all " & String.Format(Sql, "CollectionTmp"), New SqlConnection(TranStr))
        Cmd.Parameters.AddWithValue("@RefNo", Val(V(0))) : Cmd.Parameters.AddWithValue("@RecIssNo", Val(V(1))) : Cmd.Parameters.AddWithValue("@Flag", V(2))
        Cmd.Parameters.AddWithValue("@YearControl", V(3)) : Cmd.Parameters.AddWithValue("@RDate", CDate(V(4))) : Cmd.Parameters.AddWithValue("@RecIss", RecIss)
        Cmd.Connection.Open()
        Using Rd As SqlDataReader = Cmd.ExecuteReader
            With C1FlexGrid1
                While Rd.Read
                    ' Rows are appended and both totals only grow; nothing here clears either.
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = Rd("CusName") & ""
                    .Item(.Rows.Count - 1, 3) = Rd("RecIssNo") & ""
                    ' Only "R" rows go to column 4 and StrPayTotalD; any other value, blank
                    ' included, goes to column 5 and StrPayTotalC. An Amount of "250" shows as
                    ' "250.00".
                    If UCase(Rd("RecIss") & "") = "R" Then
                        .Item(.Rows.Count - 1, 4) = Format(Val(Rd("Amount") & ""), "0.00") : StrPayTotalD = StrPayTotalD + Val(Rd("Amount") & "")
                    Else
                        .Item(.Rows.Count - 1, 5) = Format(Val(Rd("Amount") & ""), "0.00") : StrPayTotalC = StrPayTotalC + Val(Rd("Amount") & "")
                    End If
                End While
            End With
        End Using
        Cmd.Connection.Close()
    End Sub
End Class
