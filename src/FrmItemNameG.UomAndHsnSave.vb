' Saves new master records for the item form: a unit of measure into UOMMaster, and an HSN entry
' as a Product row with its SubProduct and LinkProduct links. Both functions build each insert by
' appending column names to StrColumn and matching literal values to StrInsert. These are
' class-level strings that both functions share and overwrite on every call, so the two lists must
' grow in step. Each function runs its writes inside transactions and uses On Error GoTo KK, so
' success and failure both end at KK, where an empty Err.Description means commit. Both return the
' new code, or 0 when nothing was saved.
Imports System.Data.SqlClient
Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the new UOMCode, or 0 after a failure. When HeadOffice is False, the same row with
    ''' the same code is written to both the HeadMainStr and MainStr databases, each under its own
    ''' transaction.
    ''' </summary>
    Private Function UomSave(ByVal StrUom As String) As Integer
        Dim DaAcc As SqlDataAdapter
        Dim AccTrans, TransPro As SqlTransaction
        Dim NewUOMCode As Integer
        Dim RdPro, RdServer As SqlDataReader
        Dim SqAccCommand, SqServerCommand As SqlCommand
        Dim MyTrans As SqlTransaction
        Dim Ser, SerAcc As SqlConnection
        Dim SSql As String
        Dim ColCnt As Integer
        Dim SaveNow As DateTime = Now
        UomSave = 0
        StrColumn = "UOM" & ","
        ' The unit is trimmed, upper-cased and has its single quotes doubled so it can sit inside
        ' a SQL literal; for example, " it's " becomes 'IT''S'.
        StrInsert = "'" & Replace(UCase(Trim(StrUom)), "'", "''") & "'" & ","

        StrColumn = StrColumn & "ProCode" & ","
        StrInsert = StrInsert & "0" & ","

        StrColumn = StrColumn & "Active" & ","
        StrInsert = StrInsert & "'" & "Y" & "'" & ","

        StrColumn = StrColumn & "updated" & ","
        StrInsert = StrInsert & "'" & SaveNow.ToString("dd/MMM/yyyy") & "'" & ","

        StrColumn = StrColumn & "uptime" & ","
        ' Time parts are not zero-padded, so 9:05:03 is stored as '9:5:3'.
        StrInsert = StrInsert & "'" & SaveNow.Hour & ":" & SaveNow.Minute & ":" & SaveNow.Second & "'" & ","

        StrColumn = StrColumn & "upstaff" & ","
        StrInsert = StrInsert & "'" & Replace(Trim(MainForm.LBLUSERNAME.Text), "'", "''") & "'" & ","

        On Error GoTo KK
        Ser = New SqlConnection(HeadMainStr)
        Ser.Open()

        ' The sysobjects reader is only opened and closed; it gives SqServerCommand its connection
        ' so the later statements can reuse the command once the transaction is attached.
        SSql = "Select * from sysobjects"
        SqServerCommand = New SqlClient.SqlCommand(SSql, Ser)
        RdPro = SqServerCommand.ExecuteReader()
        If RdPro.IsClosed = False Then
            RdPro.Close()
        End If

        If HeadOffice = False Then
            SerAcc = New SqlConnection(MainStr)
            SerAcc.Open()

            SSql = "Select * from sysobjects"
            SqAccCommand = New SqlClient.SqlCommand(SSql, SerAcc)
            RdServer = SqAccCommand.ExecuteReader()
            If RdServer.IsClosed = False Then
                RdServer.Close()
            End If
        End If

        ' Transactions start only after the readers are closed, and each command has its
        ' Transaction set before running, as required on a connection with a pending local
        ' transaction.
        MyTrans = Ser.BeginTransaction
        SqServerCommand.Transaction = MyTrans
        If HeadOffice = False Then
            TransPro = SerAcc.BeginTransaction
            SqAccCommand.Transaction = TransPro
        End If
        ' UOMCode goes last in the column list so it lines up with the value appended once the
        ' code is computed.
        StrColumn = StrColumn & "UOMCode"

        ColCnt = 1
        SqServerCommand.CommandText = "select max(UOMCode) UOMCode from UOMMaster with (updlock, holdlock)"
        RdPro = SqServerCommand.ExecuteReader()
        If RdPro.Read Then
            ' The next code is the current maximum plus one, e.g. max 7 gives 8. On an empty table
            ' the maximum is null, Val("") is 0, and the first code is 1. This read runs on
            ' Ser, inside the transaction, and its lock is held until commit or rollback.
            ColCnt = Val(RdPro.Item("UOMCode") & "") + 1
        End If
        RdPro.Close()
        StrInsert = StrInsert & Val(ColCnt) & ""

        SqServerCommand.CommandText = "insert into UOMMaster(" & StrColumn & ") values (" & StrInsert & ")"
        SqServerCommand.ExecuteNonQuery()

        If HeadOffice = False Then
            ' The branch insert reuses StrInsert, so both databases get the same UOMCode, taken
            ' from the head-office maximum.
            SqAccCommand.CommandText = "insert into UOMMaster(" & StrColumn & ") values (" & StrInsert & ")"
            SqAccCommand.ExecuteNonQuery()
        End If
KK:
        ' Control reaches KK both by falling through after the inserts and by jumping from any
        ' error after On Error; an empty Err.Description tells the two apart. On failure the
        ' function returns the 0 set at its start.
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description)
            If MyTrans IsNot Nothing Then MyTrans.Rollback()
            If HeadOffice = False Then
                If TransPro IsNot Nothing Then TransPro.Rollback()
            End If
            If Ser IsNot Nothing Then Ser.Close()
            If SerAcc IsNot Nothing Then SerAcc.Close()
            Exit Function
        Else

            ' The head-office transaction is committed before the branch one.
            MyTrans.Commit()
            If HeadOffice = False Then
                TransPro.Commit()
            End If
            Ser.Close()
            If SerAcc IsNot Nothing Then SerAcc.Close()
            Return Val(ColCnt)
        End If
    End Function

    ''' <summary>
    ''' Returns the new Product code, or 0 when the input is blank, the name already exists or a
    ''' statement fails. The reference parameters are only read.
    ''' </summary>
    Private Function HSNsave(ByRef HSNCode As String, ByRef Category As String, ByRef EditMode As Integer, ByVal SubCode As Integer) As Integer
        Dim DaAcc As SqlDataAdapter
        Dim AccTrans, ServerTrans As SqlTransaction
        Dim NewProductCode As Integer
        Dim RdAcc, RdServer As SqlDataReader
        Dim SqAccCommand, SqServerCommand As SqlCommand

        Dim CmBuild As SqlCommandBuilder
        Dim DaBr As SqlDataAdapter
        Dim dtBr As DataTable
        Dim SerBr As SqlConnection
        Dim StrCmd As String
        HSNsave = 0
        ' HeadMainCon is pointed at HeadMainStr and reopened because the duplicate-name and code
        ' searches below run on it through SKDATA.
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        If Trim(Category) = "" Or Trim(HSNCode) = "" Then MsgBox("Invalid Input") : Exit Function
        CmBuild = New SqlCommandBuilder
        DaBr = New SqlDataAdapter
        dtBr = New DataTable
        SerBr = New SqlConnection
        SerBr.ConnectionString = HeadMainStr
        SerBr.Open()
        StrCmd = ""
        dtBr = New DataTable
        DaBr = New SqlDataAdapter("Select * from branch Order by BranchCode", SerBr)
        CmBuild = New SqlCommandBuilder(DaBr)
        DaBr.Fill(dtBr)
        SerBr.Close()
        ' Builds a SET fragment that blanks one BR column per branch and skips code 0; for
        ' example, branches 0, 1 and 3 give "BR1='',BR3='',". The trailing comma is needed because
        ' Category follows it in the SubProduct update.
        For R = 0 To dtBr.Rows.Count - 1
            If Val(dtBr.Rows(R).Item("BranchCode") & "") <> 0 Then
                StrCmd = StrCmd & "BR" & Val(dtBr.Rows(R).Item("BranchCode") & "") & "=''" & ","
            End If
        Next

        StrColumn = "Proname" & ","
        StrInsert = "'" & Replace(UCase(Trim(HSNCode)), "'", "''") & "'" & ","
        StrColumn = StrColumn & "shname" & ","
        StrInsert = StrInsert & "'" & Replace(UCase(Trim(HSNCode)), "'", "''") & "'" & ","

        StrColumn = StrColumn & "subpro" & ","
        StrInsert = StrInsert & "'" & "Y" & "'" & ","

        StrColumn = StrColumn & "Category" & ","
        StrInsert = StrInsert & "'" & Replace(UCase(Trim(Category)), "'", "''") & "'" & ","

        StrColumn = StrColumn & "DivisionCode" & ","
        ' Combo entries carry their code after a backtick. For "Gold`12", InStr gives 5, Mid from
        ' 6 yields "12", and Val gives 12. With no backtick, InStr is 0, Mid starts at 1, and Val
        ' reads any leading digits of the whole text, or else 0.
        StrInsert = StrInsert & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ","

        StrColumn = StrColumn & "PDepartmentCode" & ","
        StrInsert = StrInsert & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ","

        StrColumn = StrColumn & "PCounter" & ","
        StrInsert = StrInsert & Val(Trim(Mid(CmbProductCounter.Text, InStr(Trim(CmbProductCounter.Text), "`") + 1))) & ","

        ' The remaining product fields take fixed defaults; only the name, category and the three
        ' combo codes come from the form.
        StrColumn = StrColumn & "Taged" & ","
        StrInsert = StrInsert & "'N',"

        StrColumn = StrColumn & "Tax" & ","
        StrInsert = StrInsert & "'Y',"

        StrColumn = StrColumn & "metal" & ","
        StrInsert = StrInsert & "'O',"

        StrColumn = StrColumn & "Active" & ","
        StrInsert = StrInsert & "'Y',"

        StrColumn = StrColumn & "tagno" & ","
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "tagpre" & ","
        StrInsert = StrInsert & "'',"

        StrColumn = StrColumn & "Purity" & ","
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "defaultweight" & ","
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "pieces" & ","
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "fifogp" & ","
        StrInsert = StrInsert & "0,"

        StrColumn = StrColumn & "stone" & ","
        StrInsert = StrInsert & "'Y',"

        StrColumn = StrColumn & "SaleBillGenerate" & ","
        StrInsert = StrInsert & "'CATEGORY',"

        StrColumn = StrColumn & "purchaseBillGenerate" & ","
        StrInsert = StrInsert & "'CATEGORY',"

        StrColumn = StrColumn & "SaleReturnBillGenerate" & ","
        StrInsert = StrInsert & "'CATEGORY',"

        StrColumn = StrColumn & "purchaseReturnBillGenerate" & ","
        StrInsert = StrInsert & "'CATEGORY',"

        StrColumn = StrColumn & "ReceiptBillGenerate" & ","
        StrInsert = StrInsert & "'CATEGORY',"

        StrColumn = StrColumn & "IssueBillGenerate" & ","
        StrInsert = StrInsert & "'CATEGORY',"

        ' Procode comes last, matching the code appended to StrInsert after the search below.
        StrColumn = StrColumn & "Procode"

        On Error GoTo KK
        ' A matching ProName stops the save before any write, returning 0.
        RdAcc = SKDATA("Select * from Product where ProName='" & Replace(Trim(HSNCode), "'", "''") & "'", HeadMainCon)
        If RdAcc.Read() = True Then
            If RdAcc.IsClosed = False Then RdAcc.Close()
            MsgBox("This Name Already Exist")
            Exit Function
        Else
            If RdAcc.IsClosed = False Then RdAcc.Close()
        End If


        Dim ColCnt As Integer = 1
CNTRLNO:
        ' Probes codes upward from 1 and keeps the first with no Product row, so gaps are reused;
        ' with codes 1, 2 and 4 present, the new code is 3.
        RdAcc = SKDATA("Select * from product where procode=" & Val(ColCnt) & "", HeadMainCon)
        If RdAcc.Read() = True Then
            ColCnt = ColCnt + 1 : If RdAcc.IsClosed = False Then RdAcc.Close()
            GoTo CNTRLNO
        End If
        If RdAcc.IsClosed = False Then RdAcc.Close()
        StrInsert = StrInsert & Val(ColCnt) & ""

        Dim Ser As SqlConnection
        Ser = New SqlConnection(HeadMainStr)
        Dim SSql As String
        Ser.Open()

        ' As in UomSave, the sysobjects reader only binds SqServerCommand to Ser before the
        ' transaction is attached.
        SSql = "Select * from sysobjects"
        SqServerCommand = New SqlClient.SqlCommand(SSql, Ser)
        RdAcc = SqServerCommand.ExecuteReader()
        If RdAcc.IsClosed = False Then
            RdAcc.Close()
        End If
        ServerTrans = Ser.BeginTransaction
        SqServerCommand.Transaction = ServerTrans

        SqServerCommand.CommandText = "insert into Product(" & StrColumn & ") values (" & StrInsert & ")"
        SqServerCommand.ExecuteNonQuery()
        ' The SubProduct row named by SubCode gets its branch columns cleared and is pointed at
        ' the new Product code. Category here is not upper-cased, unlike in the Product insert.
        SqServerCommand.CommandText = "UpDate SubProduct Set " & StrCmd & "Category='" & Replace(Category, "'", "''") & "',ProCode=" & ColCnt & " where subcode=" & Val(SubCode)
        SqServerCommand.ExecuteNonQuery()

        Dim I As Integer
        With CboProjectHSN
            ' Item 0 acts as a select-all switch: when it is checked, every later item gets a
            ' LinkProduct row; otherwise only checked items do. Item 0 itself never gets a row.
            For I = 1 To .Items.Count - 1
                If CboProjectHSN.Items(I).Checked = True Or CboProjectHSN.Items(0).Checked = True Then
                    StrColumn = "Active" & ","
                    StrInsert = "'" & "Y" & "'" & ","

                    StrColumn = StrColumn & "Procode" & ","
                    StrInsert = StrInsert & Val(ColCnt) & ","

                    StrColumn = StrColumn & "Projectcode"
                    StrInsert = StrInsert & Val(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1))) & ""

                    SqServerCommand.CommandText = "insert into LinkProduct(" & StrColumn & ") values (" & StrInsert & ")"
                    SqServerCommand.ExecuteNonQuery()
                End If
            Next
        End With

KK:
        ' Errors raised before Ser is opened leave ServerTrans and Ser as Nothing, hence the
        ' checks before rollback and close.
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description)
            If ServerTrans IsNot Nothing Then ServerTrans.Rollback()
            If Ser IsNot Nothing Then Ser.Close()
            Exit Function
        Else

            ' The Product insert, the SubProduct update and all LinkProduct inserts commit
            ' together.
            ServerTrans.Commit()
            Ser.Close()
            Return Val(ColCnt)
        End If
    End Function

End Class
