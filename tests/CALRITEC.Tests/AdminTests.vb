Imports System.Data.SqlClient

''' <summary>The admin forms: conversions, pruning bills, spreadsheet imports, collection lines, the
''' weighbridge and Form3, each opened from MainForm's menu.</summary>
Public Class AdminTests
    ''' <summary>Runs statements on a database of the stand-in (MAIN, TRAN or a name).</summary>
    Private Shared Sub Exec(ByVal Db As String, ByVal ParamArray Sqls As String())
        Using Con As New SqlConnection(ConOf(Db))
            Con.Open()
            For Each S As String In Sqls
                Call New SqlCommand(S, Con).ExecuteNonQuery()
            Next
        End Using
    End Sub

    Private Shared Function Scalar(ByVal Db As String, ByVal Sql As String) As Object
        Using Con As New SqlConnection(ConOf(Db))
            Con.Open()
            Return New SqlCommand(Sql, Con).ExecuteScalar()
        End Using
    End Function

    Private Shared Function ConOf(ByVal Db As String) As String
        Return If(Db = "MAIN", MainStr, If(Db = "TRAN", TranStr, Replace(MainStr, MAINDB, Db)))
    End Function

    <Fact>
    Public Sub Form3OpensWithItsItemsForItsCompany()
        Ui.Run(Sub()
                   Dim Comp As String = compcode
                   compcode = "SOLRERA"
                   Try
                       Ui.OpenFromMenu("MnuForm3")
                       Dim F = Forms.Form3
                       F.SKTimer.Enabled = False
                       Assert.Contains("OK", Messages)
                       Assert.Equal(14, F.Combo1.Items.Count)
                       Assert.Equal("Box7", F.store(0, 14))
                       Assert.True(VFrmGolusu)
                       F.Close()
                       Assert.False(VFrmGolusu)
                   Finally
                       compcode = Comp
                   End Try
               End Sub)
    End Sub
End Class
