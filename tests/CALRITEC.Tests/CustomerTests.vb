Imports System.Data.SqlClient

''' <summary>The customer forms: the customer master, birth and wedding dates, loyalty cards and remarks.</summary>
Public Class CustomerTests
    ' A value from the main (or, with Tran, the year) database.
    Private Shared Function Scalar(ByVal Sql As String, Optional ByVal Tran As Boolean = False) As Object
        Using Con As New SqlConnection(If(Tran, TranStr, MainStr))
            Con.Open()
            Return New SqlCommand(Sql, Con).ExecuteScalar()
        End Using
    End Function

    Private Shared Sub Exec(ByVal Sql As String, Optional ByVal Tran As Boolean = False)
        Using Con As New SqlConnection(If(Tran, TranStr, MainStr))
            Con.Open() : Call New SqlCommand(Sql, Con).ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Master() As FrmCustomerDetailsMaster
        OpenFromMenu("MnuCustomerDetailsMaster")
        Forms.FrmCustomerDetailsMaster.SkTimer.Enabled = False
        Return Forms.FrmCustomerDetailsMaster
    End Function

    <Fact>
    Public Sub MasterAddsCustomerWithFamily()
        Ui.Run(Sub()
                   Dim F = Master()
                   F.TxtCellNo.Text = "9800000001" : F.CboSalutation.Text = "Mr" : F.TxtName.Text = "ARUN PRAKASH" : F.TxtSo.Text = "MANI"
                   Press(F.chkSms, Keys.Enter)
                   Assert.Equal("PERSON", F.cbomember.Text) : Assert.Equal("ARUN PRAKASH", F.TxtChildName.Text)
                   F.DtpChildDob.Checked = True : F.DtpChildDob.Value = #3/14/1985# : F.DtpWeddingDate.Checked = True : F.DtpWeddingDate.Value = #6/1/2010#
                   Press(F.DtpWeddingDate, Keys.Enter)
                   F.cbomember.Text = "SPOUSE" : Press(F.cbomember, Keys.Enter) : F.TxtChildName.Text = "KALA" : F.DtpChildDob.Checked = True : F.DtpChildDob.Value = #7/20/1988#
                   Press(F.DtpChildDob, Keys.Enter)
                   Assert.Equal(2, F.ChildBirth.Items.Count)
                   Press(F.DtpCreatedDate, Keys.Enter) : F.CmdSave.PerformClick()
                   Dim Code = Val(Scalar("select cuscode from Customer where cusname='ARUN PRAKASH'"))
                   Assert.Contains("Saved Customer code " & Code, Messages)
                   Assert.Equal(CStr(Code), Scalar("select Oper_ShName from Customer where cuscode=" & Code))
                   Assert.Equal(Code, Val(Scalar("select cuscode from Code")))
                   Assert.Equal("KALA", Scalar("select PersonName from CustomerDetails where Person='SPOUSE' and cuscode=" & Code))
                   Assert.Equal(#3/14/1985#, CDate(Scalar("select DateOfBirth from CustomerDetails where Person='PERSON' and cuscode=" & Code)).Date)
                   Assert.Equal(2, Scalar("select count(*) from CustomerDetails where Branch=1 and cuscode=" & Code))
               End Sub)
    End Sub
End Class
