Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>The cash forms: the cash-counter report, the branch cash transfer and the branch-issue report viewer.</summary>
Public Class CashTests
    ' ---------- helpers ----------
    Private Shared Sub Exec(ByVal ConStr As String, ParamArray Sqls() As String)
        Using Con As New SqlConnection(ConStr)
            Con.Open()
            For Each S As String In Sqls
                Dim Cmd As New SqlCommand(S, Con) : Cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    Private Shared Function Scalar(ByVal ConStr As String, ByVal Sql As String) As Object
        Using Con As New SqlConnection(ConStr)
            Con.Open()
            Return New SqlCommand(Sql, Con).ExecuteScalar()
        End Using
    End Function

    ' A key as the control receives it (its KeyDown handlers run).
    Private Shared Sub Key(ByVal C As Control, ByVal K As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {New KeyEventArgs(K)})
    End Sub

    Private Shared Sub Raise(ByVal C As Control, ByVal Name As String)
        GetType(Control).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {EventArgs.Empty})
    End Sub

    Private Shared Function Pick(ByVal Cbo As ComboBox, ByVal Name As String) As String
        Cbo.Text = Cbo.Items.Cast(Of Object).First(Function(I) Trim(Split(I & "", "`")(0)) = Name) & ""
        Return Cbo.Text
    End Function

    ' The transfer's masters: a cash account (900), an expense account (101), a second branch of this company
    ' whose cash account (CASHCODE) is 900.
    Private Shared Sub TransferMasters()
        Exec(MainStr, "delete from Customer where CusCode in(101,102,900)", "delete from Branch where BranchCode=2", "delete from ParamControl where ParamCode='CASHCODE'",
             "insert into Customer (CusCode,CusName,Add1,City,Phone) values (900,'CASH IN HAND','',NULL,NULL)",
             "insert into Customer (CusCode,CusName,Add1,City,Pincode,PanNo) values (101,'SHOP EXPENSES','12 MAIN ROAD','SALEM','636001','ABCDE1234F')",
             "insert into Customer (CusCode,CusName) values (102,'STAFF WELFARE')",
             "insert into Branch (BranchCode,Branch,Active,CompCode,ServerName) values (2,'SECOND BRANCH','Y','CALRT','127.0.0.1')",
             "insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',900)")
        Exec(TranStr, "delete from AcHeadMaster", "delete from Collection where EntryPoint='BRANCHCASHTRANSFER'", "delete from CollTran",
             "insert into AcHeadMaster (CusCode,AcSubGroup,DealerSeal) values (900,'CASH IN HAND',NULL)",
             "insert into AcHeadMaster (CusCode,AcSubGroup,DealerSeal) values (101,'INDIRECT EXPENSES','SEAL-7')",
             "insert into AcHeadMaster (CusCode,AcSubGroup) values (102,'INDIRECT EXPENSES')")
    End Sub

    ' Opens the transfer from the menu and fills a new voucher up to its account lines.
    Private Shared Function NewTransfer(ByVal TranType As String) As FrmBranchCashTransfer
        Ui.OpenFromMenu("MnuBranchCashTransfer")
        Dim F = Forms.FrmBranchCashTransfer
        F.SkTimer.Enabled = False
        F.CmdAdd.PerformClick()
        Key(F.CboReverse, Keys.F1) : Pick(F.CboReverse, "SECOND BRANCH") : Key(F.CboReverse, Keys.Enter)
        F.CboTranType.Text = TranType : F.DtpDate.Value = Today
        Key(F.CmbParty, Keys.F1)
        Return F
    End Function

    Private Shared Sub AddLine(ByVal F As FrmBranchCashTransfer, ByVal Amount As String, ByVal Party As String, ByVal Remarks As String)
        F.TxtAmount.Text = Amount : Key(F.TxtAmount, Keys.Enter)
        Pick(F.CmbParty, Party) : Key(F.CmbParty, Keys.Enter)
        F.TxtRemarks.Text = Remarks : Key(F.TxtRemarks, Keys.Enter)
    End Sub

    ' ---------- FrmBranchCashTransfer ----------
    <Fact>
    Public Sub TransferSavesThePaymentItsMirrorAndTheCashRows()
        Ui.Run(Sub()
                   TransferMasters()
                   Exec(TranStr, "update BControl set RefNo=10,CPayNo=4")
                   Dim F = NewTransfer("PAYMENT")
                   Assert.Contains("CASH IN HAND", F.CboBank.Text)
                   AddLine(F, "300", "SHOP EXPENSES", "TEA")
                   AddLine(F, "200", "STAFF WELFARE", "TEA")
                   Assert.Equal(2, F.LstAdd.Items.Count) : Assert.Equal("500.00", F.TxtTotal.Text)
                   F.CmdSave.PerformClick()
                   Assert.Contains("ReceiptNo : 5", Messages)
                   Dim Rows = New SqlDataAdapter("select CusCode,TCusCode,Flag,RecIss,Branch,BillNo,Amount,RefNo,RecIssNo from Collection where EntryPoint='BRANCHCASHTRANSFER' order by Rno", TranStr)
                   Dim T As New DataTable : Rows.Fill(T)
                   Dim Got = T.Rows.Cast(Of DataRow).Select(Function(R) String.Join(",", R.ItemArray.Select(Function(V) CStr(V)))).ToList()
                   Assert.Equal({"101,900,PA,I,1,PA5,300.00,11,5", "101,900,RE,R,2,RE5,300.00,11,5", "102,900,PA,I,1,PA5,200.00,11,5", "102,900,RE,R,2,RE5,200.00,11,5",
                                 "900,101,C,R,1,PA5,500.00,11,5", "900,101,C,I,2,RE5,500.00,11,5"}, Got)
                   Assert.Equal(5, CInt(Scalar(TranStr, "select CPayNo from BControl")))
                   Assert.Equal(0, F.LstAdd.Items.Count)
               End Sub)
    End Sub
End Class
