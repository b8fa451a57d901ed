Imports System.Data.SqlClient

''' <summary>The savings and receipt forms: festival receipts, harvest issues, savings posting and recovery.</summary>
Public Class SavingsTests
    Private Shared Function Db(ByVal Sql As String, Optional ByVal Main As Boolean = False) As Object
        Using Con As New SqlConnection(If(Main, MainStr, TranStr))
            Con.Open()
            Return New SqlCommand(Sql, Con).ExecuteScalar()
        End Using
    End Function

    Private Shared Function D(ByVal Day As Date) As String
        Return Format(Day, "dd/MMM/yyyy")
    End Function

    ' Two accounts in SavTran1, one last paid a month ago and one this month, and the day's rates.
    Private Shared Sub SavAutoRows()
        Db("delete from SavTran1 delete from SavTran")
        Db("insert into SavTran1 (SavNo,RecDate,RecIssNo,RefNo,No_Ins,Amount) values ('S-DUE','" & D(Today.AddMonths(-1)) & "',5,5,3,5000)")
        Db("insert into SavTran1 (SavNo,RecDate,RecIssNo,RefNo,No_Ins,Amount) values ('S-PAID','" & D(Today) & "',6,6,4,1000)")
        Db("delete from BullionRate insert into BullionRate values ('" & D(Today) & "','G',91.6,6250) insert into BullionRate values ('" & D(Today) & "','S',100,90)", True)
    End Sub

    Private Shared Function OpenSavAuto() As FrmSavAuto
        OpenFromMenu("MnuSavAuto")
        Dim F = Forms.FrmSavAuto
        F.DtpTranDate.Value = Today
        F.CmdView.PerformClick()
        Return F
    End Function

    <Fact>
    Public Sub SavAutoListsTheAccountsNotPaidThisMonth()
        Ui.Run(Sub()
                   SavAutoRows()
                   Dim F = OpenSavAuto()
                   Assert.Equal(2, F.Msf.Rows.Count) : Assert.Equal("S-DUE", F.Msf(1, "SavNo"))
                   Assert.Equal(2, F.Msf1.Rows.Count) : Assert.Equal("S-PAID", F.Msf1(1, "SavNo"))
                   Assert.Equal(6250, Val(F.TxtGRate.Text)) : Assert.Equal(90, Val(F.TxtSRate.Text))
                   SendKey(F.Msf, Keys.Space)
                   Assert.Equal("Y", F.Msf(1, "Sele")) : Assert.Contains("Nos [ 1 ]  Amnount  [ 5000 ]", F.lblcount.Text)
                   SendKey(F.Msf, Keys.Space)
                   Assert.Equal("", F.Msf(1, "Sele") & "")
               End Sub)
    End Sub

    <Fact>
    Public Sub SavAutoPostsTheMarkedInstalmentAndCopiesIntoSavTran()
        Ui.Run(Sub()
                   SavAutoRows()
                   Db("update Scheme set RecptNo=100 where SchemeCode=10", True) : Db("update BControl set RefNo=40")
                   Dim F = OpenSavAuto()
                   SendKey(F.CboCashCounter, Keys.F1) : F.CboCashCounter.SelectedIndex = 0
                   SendKey(F.CboUser, Keys.F1) : F.CboUser.SelectedIndex = 0
                   SendKey(F.Msf, Keys.Space)
                   F.cmdSave.PerformClick()
                   Assert.Empty(Messages)
                   Using Con As New SqlConnection(TranStr)
                       Con.Open()
                       Dim Rd = New SqlCommand("select No_Ins,RecIssNo,RefNo,GRate,SRate,Weight,CashCounterCode,Node_ID,UpStaff,RecDate from SavTran1 where SavNo='S-DUE'", Con).ExecuteReader
                       Rd.Read()
                       Assert.Equal({4, 101, 41, 6250, 90, 0.8}, {Rd(0), Rd(1), Rd(2), Rd(3), Rd(4), Rd(5)}.Select(Function(V) CDbl(V)).ToArray)
                       Assert.Equal({"1", "1", "1"}, {Rd(6) & "", Rd(7) & "", Rd(8) & ""})
                       Assert.Equal(Today, CDate(Rd(9)))
                   End Using
                   Assert.Equal(101, CInt(Db("select RecptNo from Scheme where SchemeCode=10", True)))
                   Assert.Equal(41, CInt(Db("select RefNo from BControl")))
                   Assert.Equal(1, F.Msf.Rows.Count) : Assert.Equal(3, F.Msf1.Rows.Count)
                   F.cmdImport.PerformClick()
                   Assert.Contains("Success", Messages)
                   Assert.Equal(2, CInt(Db("select count(*) from SavTran")))
                   Assert.Equal(0.8, CDbl(Db("select Weight from SavTran where SavNo='S-DUE'")))
               End Sub)
    End Sub

    <Fact>
    Public Sub SavAutoRefusesAMissingRateOrCounter()
        Ui.Run(Sub()
                   SavAutoRows()
                   Dim F = OpenSavAuto()
                   SendKey(F.Msf, Keys.Space)
                   F.CboCashCounter.Items.Clear() : F.cmdSave.PerformClick()
                   Assert.Contains("Invalid CashCounter", Messages)
                   SendKey(F.CboCashCounter, Keys.F1) : F.CboCashCounter.SelectedIndex = 0
                   SendKey(F.CboUser, Keys.F1) : F.CboUser.SelectedIndex = 0
                   Db("delete from BullionRate", True)
                   F.cmdSave.PerformClick()
                   Assert.Contains("Invalid Gold Rate", Messages)
                   Assert.Equal(3, CInt(Db("select No_Ins from SavTran1 where SavNo='S-DUE'")))
               End Sub)
    End Sub

    <Fact>
    Public Sub SavingsRecoveryRebuildsThePaymentsFromTheSmsLog()
        Ui.Run(Sub()
                   Db("delete from SmsTable delete from Customer where CusCode=9001 insert into Customer (CusCode,CusName) values (9001,'RANI')", True)
                   For Each M In {"Thanks For Your Savings Payment 12345 Rs.500,Rt No:678. By BRIROVEL Jewellers",
                                  "Thank u for payment of your Sav No:777 By Rs 1000 At ReceiptNo 55. By BRIROVEL Jewellers",
                                  "Thank u for payment of your Sav No:888 By Wt 1.250 Gm At ReceiptNo 56. By BRIROVEL Jewellers"}
                       Db("insert into SmsTable (Message,InsertDate,CusCode,Mobile) values ('" & M & "','" & D(Today) & " 10:30',9001,'9876543210')", True)
                   Next
                   Db("insert into SmsTable (Message,InsertDate,CusCode) values ('Thanks For Your Savings Payment 999 Rs.5,Rt No:1. By BRIROVEL Jewellers','" & D(Today.AddDays(-3)) & "',9001)", True)
                   OpenFromMenu("MnuSavingsRecovery")
                   Dim F = Forms.FrmSavingsRecovery
                   F.DtpFrDate.Value = Today : F.DtpToDate.Value = Today
                   F.CmdView.PerformClick()
                   Assert.Empty(Messages)
                   Dim Got = Enumerable.Range(1, F.Msf.Rows.Count - 1).Select(Function(R) F.Msf(R, "SavNo") & "|" & Val(F.Msf(R, "Amount") & "") & "|" & Val(F.Msf(R, "Weight") & "") & "|" & F.Msf(R, "RecIssNo") & "|" & F.Msf(R, "CusName")).OrderBy(Function(S) S).ToArray
                   Assert.Equal({"12345|500|0|678|RANI", "777|1000|0|55|RANI", "888|0|1.25|56|RANI"}, Got)
                   Assert.Equal(3, CInt(Db("select count(*) from SKSavRecovery" & Node_Id, True)))
                   F.Msf.Row = 2 : SendKey(F.Msf, Keys.Space)
                   Assert.Equal("Y", F.Msf(2, "Sele")) : Assert.Equal("", F.Msf(1, "Sele") & "")
                   F.TxtSavNo.Text = "777" : F.CmdView.PerformClick()
                   Assert.Equal(2, F.Msf.Rows.Count) : Assert.Equal("777", F.Msf(1, "SavNo"))
               End Sub)
    End Sub
End Class
