' Copies rows from the MainStr database into target tables, using the DataProduct grid as the row
' buffer and SkPrgBar and Label1 for progress. CustomerPoints reads Privilege rows and inserts one
' CustomerPoints row per nonzero amount. All of those inserts run in one transaction on the
' TranStr connection, which is committed only when no runtime error was raised. Product1 reads the
' distinct SubProduct categories, creates a Product for each category that has none, and sets the
' Procode of that category's SubProduct rows. Both report their outcome through ConversionData,
' and a timer ends the application once the main form's from-date passes its to-date.
Imports System.data.Sqlclient
Partial Public Class FrmConversion
    Inherits System.Windows.Forms.Form

    Private Sub CustomerPoints()

        Dim MachCon As New SqlClient.SqlConnection

        Dim Trans As SqlClient.SqlTransaction

        Dim RsCode As SqlDataReader

        MachCon.ConnectionString = MainStr
        MachCon.Open()
        Rs = SKDATA("SELECT GETDATE() FROM CODE WITH (NOLOCK)", MainCon)
        Rs.Close()

        ' Privilege rows are ordered by customer code, and the table name carries Node_Id as a
        ' suffix.
        Dim Dagmech As New SqlDataAdapter("select * from Privilege order by Mlh_Cust_Code", MachCon)
        Dim Dset As New DataSet
        Dagmech.Fill(Dset, "SKSuperConversion" & Node_Id)

        ' Binding the table to the grid makes the grid the source that the loop reads cell by
        ' cell.
        With DataProduct
            .DataSource = Dset.Tables("SKSuperConversion" & Node_Id)
            .Refresh()
        End With

        With DataProduct

            If .Rows.Count > 0 Then

                SkPrgBar.Maximum = .Rows.Count

                ' From here on, any runtime error jumps to L0, where a non-empty Err.Description
                ' causes a rollback.
                On Error GoTo L0

                RsCode = SKDATA("Select * from code", MainCon)
                cuscode = 1
                ' If no code row exists, cuscode stays 1; a blank cuscode also gives 1, and a
                ' stored 41 gives 42. The value reaches StrCuscode only on commit.
                If RsCode.Read Then cuscode = If(RsCode("cuscode") & "" = "", 1, RsCode("cuscode") + 1)

                If Not RsCode.IsClosed Then RsCode.Close()

                Dim MachCom As SqlCommand, TranCom As SqlCommand
                Dim ReadTran As SqlDataReader
                Dim SelectCom As String

                Dim Conn As SqlConnection = Nothing
                Dim ConnTran As SqlConnection = Nothing

                Conn = New SqlConnection(MainStr)
                ConnTran = New SqlConnection(TranStr)

                Conn.Open()
                ConnTran.Open()

                ' A SqlConnection allows one open reader at a time, so each reader is closed
                ' before the transaction and the inserts use the same connection.
                MachCom = New SqlCommand("Select * from sysobjects", Conn)
                Rs = MachCom.ExecuteReader
                If Not Rs.IsClosed Then Rs.Close()

                TranCom = New SqlCommand("select * from sysobjects", ConnTran)
                ReadTran = TranCom.ExecuteReader
                If Not ReadTran.IsClosed Then ReadTran.Close()

                ' All inserts share Trans, so they are committed or rolled back together.
                Trans = ConnTran.BeginTransaction()
                TranCom.Transaction = Trans

                For R = 0 To .Rows.Count - 1
                    SkPrgBar.Value = R
                    SkPrgBar.Refresh()

                    ' With 100 rows and R = 30, the label reads "Customer Points Processing 100 -
                    ' 30 = 70".
                    Label1.Text = "Customer Points Processing " & .Rows.Count & " - " & R & " = " & .Rows.Count - R
                    Label1.Refresh()

                    SelectCom = Trim(.Item("mlh_Amount", R).Value & "")

                    ' Val gives 0 for a blank, zero or non-numeric amount such as "abc", so no row
                    ' is inserted for it.
                    If Val(Trim(SelectCom)) = 0 Then
                        GoTo three
                    End If


                    ' StrColumn and StrInsert are built in step, so each column name matches the
                    ' literal at the same position. The values up to ProjectCode are the same for
                    ' every row.
                    StrColumn = "YearControl,"
                    StrInsert = "'1112',"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "2,"

                    StrColumn = StrColumn & "RecIss,"
                    StrInsert = StrInsert & "'R',"

                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "8,"


                    StrColumn = StrColumn & "Rdate,"
                    StrInsert = StrInsert & "'" & Format(.Item("TS", R).Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "Billdate,"
                    StrInsert = StrInsert & "'" & Format(.Item("TS", R).Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "Amount,"
                    ' Amount is written with two decimals, so "12.5" becomes 12.50.
                    StrInsert = StrInsert & Format(Val(Trim(.Item("mlh_Amount", R).Value & "")), "0.00") & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "uptime,"
                    ' Time parts are not zero-padded, so 09:05:03 is written as "9:5:3".
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Cuscode"
                    ' Cuscode is the last column and has no trailing comma. Val turns "0012" into
                    ' 12.
                    StrInsert = StrInsert & Val(Trim(.Item("Mlh_Cust_Code", R).Value))

                    TranCom.CommandText = "insert into CustomerPoints(" & StrColumn & ") values (" & StrInsert & ")"

                    TranCom.ExecuteNonQuery()
three:
                Next

L0:
                ' This point is reached both after the loop finishes and by the error jump; an
                ' empty Err.Description means no error occurred.
                If Trim(Err.Description) <> "" Then
                    If Trans IsNot Nothing Then Trans.Rollback()
                    MsgBox(Err.Description)
                    ConversionData = False
                    Exit Sub
                Else
                    Trans.Commit()

                    StrCuscode = cuscode

                    ConversionData = True
                End If

            End If

        End With

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub Product1()

        Dim A As String
        ' This local variable holds the category name and hides any StrCuscode declared outside
        ' this method.
        Dim StrCuscode As String

        Dim MachCon As New SqlClient.SqlConnection

        MachCon.ConnectionString = MainStr
        MachCon.Open()

        Rs = SKDATA("SELECT GETDATE() FROM CODE WITH (NOLOCK)", MainCon)
        Rs.Close()

        ' The inner join drops SubProduct categories that have no Category row, and DISTINCT
        ' yields one row per category.
        Dim Dagmech As New SqlDataAdapter("Select distinct s.Category,CategoryName from SubProduct s inner join Category c on c.categorycode=s.category order by Category", MachCon)
        Dim Dset As New DataSet
        Dagmech.Fill(Dset, "SKSuperConversion" & Node_Id)

        With DataProduct
            .DataSource = Dset.Tables("SKSuperConversion" & Node_Id)
            .Refresh()
        End With

        With DataProduct

            If .Rows.Count > 0 Then

                SkPrgBar.Maximum = .Rows.Count


                For R = 0 To .Rows.Count - 1
                    SkPrgBar.Value = R
                    SkPrgBar.Refresh()
                    Label1.Text = "Product Processing " & .Rows.Count & " - " & R & " = " & .Rows.Count - R
                    Label1.Refresh()

                    StrCuscode = Trim(.Item("CategoryName", R).Value)
                    A = Trim(.Item("Category", R).Value)

                    ' Rows whose category name is blank are skipped without touching Product or
                    ' SubProduct.
                    If Trim(StrCuscode) = "" Then GoTo Nextr

                    ' Whether a Product already exists for the category decides the branch: insert
                    ' a new Product, or reuse the existing procode.
                    Rs = SKDATA("Select * from Product where category='" & Replace(Trim(A), "'", "''") & "' ", MainCon)
                    If Not Rs.Read() Then

                        StrColumn = "Proname,"
                        StrInsert = "'" & Replace(UCase(Trim(StrCuscode)), "'", "''") & "',"

                        StrColumn = StrColumn & "shname,"
                        ' The short name is the first 10 characters of the upper-cased category
                        ' name.
                        StrInsert = StrInsert & "'" & Replace(UCase(Mid(Trim(StrCuscode), 1, 10)), "'", "''") & "',"

                        StrColumn = StrColumn & "subpro,"
                        StrInsert = StrInsert & "'Y',"

                        StrColumn = StrColumn & "Category,"
                        StrInsert = StrInsert & "'" & Replace(A, "'", "''") & "',"


                        StrColumn = StrColumn & "PCounter,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "Taged,"
                        StrInsert = StrInsert & "'Y',"

                        StrColumn = StrColumn & "Tax,"
                        StrInsert = StrInsert & "'Y',"


                        StrColumn = StrColumn & "metal,"
                        StrInsert = StrInsert & "'O',"

                        StrColumn = StrColumn & "Active,"
                        StrInsert = StrInsert & "'Y',"

                        StrColumn = StrColumn & "tagno,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "tagpre,"
                        StrInsert = StrInsert & "'',"

                        StrColumn = StrColumn & "Purity,"
                        StrInsert = StrInsert & "100,"

                        StrColumn = StrColumn & "defaultweight,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "pieces,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "fifogp,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "stone,"
                        StrInsert = StrInsert & "'N',"

                        StrColumn = StrColumn & "SaleBillGenerate,"
                        StrInsert = StrInsert & "'G',"

                        StrColumn = StrColumn & "purchaseBillGenerate,"
                        StrInsert = StrInsert & "'G',"

                        StrColumn = StrColumn & "SaleReturnBillGenerate,"
                        StrInsert = StrInsert & "'G',"

                        StrColumn = StrColumn & "purchaseReturnBillGenerate,"
                        StrInsert = StrInsert & "'G',"


                        StrColumn = StrColumn & "ReceiptBillGenerate,"
                        StrInsert = StrInsert & "'G',"

                        StrColumn = StrColumn & "IssueBillGenerate"
                        StrInsert = StrInsert & "'G'"

                        ' The error handler is set only on this insert path; errors in the other
                        ' branch are not routed to L0.
                        On Error GoTo L0

                        Rs.Close()

                        Dim Cuscom As SqlCommand
                        Dim ReadData As SqlDataReader

                        Cuscom = New SqlCommand("Select * from sysobjects", MainCon)

                        ReadData = Cuscom.ExecuteReader
                        If Not ReadData.IsClosed Then ReadData.Close()
                        ' Commands on MainCon are enlisted in MAINS, so these writes belong to
                        ' that transaction.
                        Cuscom.Transaction = MAINS

                        ' ProCode is computed in the same statement as max + 1, so a table whose
                        ' highest code is 57 gets 58, and an empty table gets 1.
                        Cuscom.CommandText = "insert into Product(" & StrColumn & ",ProCode" & ") values (" & StrInsert & ",(select isnull(max(ProCode),0)+1 from Product with (nolock))" & ")"
                        Cuscom.ExecuteNonQuery()

                        ' Right after the insert, max(Procode) is the code that was just assigned,
                        ' so the category's SubProduct rows point to the new product.
                        Cuscom.CommandText = "Update SubProduct set Procode=(select isnull(max(Procode),0) from Product with (nolock)) where Category='" & Replace(Trim(A), "'", "''") & "'"
                        Cuscom.ExecuteNonQuery()
' When no error occurred, execution falls through here and continues with the next category.
L0:
                        If Trim(Err.Description) <> "" Then
                            MsgBox(Err.Description)
                            ConversionData = False
                            Exit Sub
                        End If

                    Else
                        Dim Cuscom As SqlCommand

                        Cuscom = New SqlCommand("Select * from sysobjects", MainCon)
                        ' procode is read before Rs is closed, and Rs must be closed before
                        ' ExecuteNonQuery can run on MainCon.
                        Cuscom.CommandText = "Update SubProduct set Procode=" & Rs.Item("procode") & " where Category='" & Replace(Trim(A), "'", "''") & "'"
                        Rs.Close()
                        Cuscom.ExecuteNonQuery()
                    End If

Nextr:
                Next

                ' ConversionData is set to True only after every category has been processed
                ' without an exit at L0.
                ConversionData = True
                MsgBox("Finished")
            End If
        End With

    End Sub
    ''' <summary>
    ''' On each tick, once the from-date is later than the to-date, the timer is stopped and End
    ''' terminates the whole application after the message.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

End Class
