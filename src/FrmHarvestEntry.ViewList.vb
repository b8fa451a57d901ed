' Lists harvest entries and acts on the selected one. CmdView_Click builds a filtered query over
' OutStanding rows flagged HARV, fills a DataSet and binds it to the DataView grid. The DataGrid
' key handler deletes the current row on D, re-running the view afterwards, and on Ctrl+P writes
' that row's keys to a text file before calling RecPrint. Both handlers share conset for the
' connection, database name and user code.
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class FrmHarvestEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 when Escape hides the grid.
    ''' </summary>
    Dim EntMode As Integer

    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Public WithEvents CmdView As System.Windows.Forms.Button

    Private Sub CmdView_Click(sender As Object, e As System.EventArgs) Handles CmdView.Click
        ' Shows the view frame at a fixed position and size and hides MsfReport before querying.
        FrameView.Visible = True
        FrameView.Width = 981
        FrameView.Height = 610
        FrameView.Top = 60
        FrameView.Left = 15
        FrameView.Refresh()
        cmdSummary.Width = 73
        cmdSummary.Height = 25
        cmdSummary.Refresh()
        DataView.Height = 510
        DataView.Refresh()
        MsfReport.Visible = False
        ' The connection stays open while the query is built and is closed in the Finally block
        ' after Fill, even if Fill throws.
        Dim ConnectionObj As New SqlConnection
        ConnectionObj.ConnectionString = conset.TranStr
        ConnectionObj.Open()

        Dim WhereClause As String = ""
        ' Rows marked de='Y' are excluded, and a NULL Flag or de compares as ''. The customer name
        ' comes from a Top 1 subquery, so it is NULL when no customer matches. The date range is
        ' inclusive at both ends.
        WhereClause = "Select Cuscode,RDate,convert(varchar, Rdate, 103) RecDate,convert(varchar, Billdate, 103) BillDate,Amount,RecIss,(Select Top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where cuscode=o.cuscode) CusName,RecIssno,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,Flag,BType from OutStanding O where isnull(O.Flag,'') in('HARV') and isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and RecPay='M' "
        ' The bill-number range applies only when the From box holds a value above 0.
        If Val(TxtSearchBillNo.Text) > 0 Then
            WhereClause = WhereClause & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If
        ' The product name is matched as a substring through the @ProName parameter.
        If Trim(TxtProName.Text) <> "" Then
            WhereClause = WhereClause & " and SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where SubProname like '%' + @ProName + '%') "
        End If

        ' The code is the text after the backtick, so "Ram`12" gives InStr 4, Mid from 5, then 12.
        ' Without a backtick InStr is 0, Mid returns the whole text, and "Ram" gives 0, which adds
        ' no filter.
        If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then
            WhereClause = WhereClause & " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If
        If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then
            WhereClause = WhereClause & " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
        End If
        ' Both "ALL" and a blank node skip the node filter.
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            WhereClause = WhereClause & " and node_id=@NodeId "
        End If
        ' Unlike party and branch, any text containing a backtick adds this filter, even when the
        ' code is 0.
        If InStr(Trim(cbouser.Text), "`") > 0 Then WhereClause = WhereClause & " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        If Val(TxtFrAmt.Text) <> 0 Then
            WhereClause = WhereClause & " and amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If
        WhereClause = WhereClause & " order by Rdate,RecIssNo "

        ' Both parameters are added whether or not the query text uses them.
        Dim DACpy As New SqlDataAdapter(WhereClause, ConnectionObj)
        DACpy.SelectCommand.Parameters.AddWithValue("@ProName", TxtProName.Text)
        DACpy.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(CboNode.Text))
        Dim DTCpy As New DataSet
        Try
            ' The table name carries the Node_Id suffix, and the same name is used below to bind
            ' it.
            DACpy.Fill(DTCpy, "SKHarvestIssueView" & conset.Node_Id)
        Finally
            ConnectionObj.Close()
        End Try
        With Me.DataView
            Dim DataGridStyle As DataGridViewCellStyle

            ' These edit the grid's own header and cell style objects. Setting the locals to
            ' Nothing only drops the local references.
            DataGridStyle = DataView.ColumnHeadersDefaultCellStyle
            DataGridStyle.Alignment = DataGridViewContentAlignment.TopLeft
            DataGridStyle.Font = New Font(DataGridStyle.Font.FontFamily, 10, DataGridStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            DataGridStyle = Nothing

            Dim DefaultStyle As DataGridViewCellStyle
            DefaultStyle = DataView.DefaultCellStyle
            DefaultStyle.Font = New Font(DefaultStyle.Font.FontFamily, 10, DefaultStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            DefaultStyle = Nothing

            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = DTCpy.Tables("SKHarvestIssueView" & conset.Node_Id)
            .Refresh()
            ' Column indexes follow the select list: 0 Cuscode through 11 RefNo, with 6 being
            ' CusName. Reordering the select list shifts these widths.
            .Columns(0).Width = .Columns(0).MinimumWidth
            .Columns(1).Width = .Columns(1).MinimumWidth
            .Columns(2).Width = 100
            .Columns(3).Width = 100
            .Columns(4).Width = 100
            .Columns(5).Width = .Columns(5).MinimumWidth
            .Columns(6).Width = 250
            .Columns(7).Width = 75
            .Columns(8).Width = 100
            .Columns(9).Width = 100
            .Columns(10).Width = .Columns(10).MinimumWidth
            .Columns(11).Width = .Columns(11).MinimumWidth

            ' Scrolls to the last row, which is the latest date because of the ordering. The guard
            ' skips this on an empty result.
            If .RowCount > 0 Then .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Refresh()
        End With
    End Sub

    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            DataGrid.Visible = False
        End If
        ' The confirmation, a non-zero user code, the SKAccess check and the De value must all
        ' pass before the update runs. Any earlier exit leaves the data unchanged.
        If e.KeyCode = Keys.D Then
            If MsgBox("Do You Confirm Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Val(conset.UserCode) = 0 Then
                    MsgBox("Invalid User")
                    Exit Sub
                End If
                If conset.SKAccess("SK20", Val(conset.UserCode)) = False Then
                    MsgBox("You are not Authorised")
                    Exit Sub
                End If
                With DataGrid
                    If UCase(Trim(.Item("De", .CurrentRow.Index).Value)) = "Y" Then
                        MsgBox("Already Delete")
                        Exit Sub
                    End If
                    ' The row is matched on RecIssNo, RefNo, YearControl and Rdate. The time is
                    ' unpadded, so 9:05:03 is stored as 9:5:3.
                    If conset.SKCREATE("Update Dpurchase set Transfered='',de='Y',DESTAFF=" & Val(conset.UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl =" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & " and Rdate='" & Trim(.Item("REDate", .CurrentRow.Index).Value) & "'", conset.TranCon) = True Then
                        MsgBox("Delete Over")
                    Else
                        MsgBox("Failure")
                    End If
                    ' Re-runs the view whether the update succeeded or failed.
                    CmdView_Click(CmdView, conset.E1)
                End With
            End If
        End If
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' OpenMode.Output overwrites the file on every Ctrl+P.
            FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(DataGrid.Item("RefNo", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DataGrid.Item("RecIssNo", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "BillType" & Space(4) & ":J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DataGrid.Item("YearControl", DataGrid.CurrentRow.Index).Value))
            ' The REDate text is parsed into DtpTranDate so that it can be written out as
            ' dd/MMM/yyyy.
            DtpTranDate.Value = CDate(Trim(DataGrid.Item("REDate", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            RecPrint()
        End If
    End Sub

    Private Sub CboTranNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Enter
        ' Passes the entered combo and the value 1 to BackColorSk.
        BackColorSk(sender, 1)
    End Sub
End Class
