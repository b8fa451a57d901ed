Partial Public Class FrmConversion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads every Member row in nricno order into the DataProduct grid, then inserts one Customer
    ''' for each row with a non-blank MemberName, reading the values from the grid cells. All
    ''' inserts and updates run in one transaction on a separate MainStr connection. A failure on
    ''' any row undoes the whole batch, and a clean finish commits it at once.
    ''' </summary>
    Private Sub Customer()
        Dim CustomerCon As New SqlClient.SqlConnection
        Dim cusad As SqlClient.SqlDataAdapter
        Dim trasds As DataSet
        Dim I As Integer
        Dim CMA As SqlClient.SqlConnection
        Dim CTR As SqlClient.SqlConnection
        Dim CMD As SqlClient.SqlCommand
        Dim CCD As SqlClient.SqlCommand
        Dim TD As SqlClient.SqlDataReader
        Dim TMRS As SqlClient.SqlDataReader
        ' This local hides the field of the same name that Product1 and Save use, so the
        ' transaction begun here is not visible to them.
        Dim MAINS As SqlClient.SqlTransaction
        Dim STEMP As String
        Dim ADDRESS As String
        CustomerCon.ConnectionString = MainStr
        CustomerCon.Open()
        Dim sdr As SqlClient.SqlDataReader : sdr = SKDATA("SELECT GETDATE() FROM CODE WITH (NOLOCK)", MainCon) : sdr.Close()
        ' Ordering by nricno fixes the row order, which is also the order of the inserts and of
        ' the progress display.
        cusad = New SqlClient.SqlDataAdapter("select * from Member order by nricno", CustomerCon)
        trasds = New DataSet
        cusad.Fill(trasds, "SKSuperConversion" & Node_Id)
        With DataProduct
            .DataSource = trasds.Tables("SKSuperConversion" & Node_Id)
            .Refresh()
        End With
        With DataProduct
            If .Rows.Count > 0 Then
                SkPrgBar.Maximum = .Rows.Count
                ' From here any run-time error jumps to L0 with Err still set. A normal end of the
                ' loop also falls through to L0, where Err.Description decides between rollback
                ' and commit.
                On Error GoTo L0
                TD = SKDATA("Select * from code", MainCon)
                ' cuscode is read once, before the loop, and the Code updates made inside the loop
                ' do not change it.
                cuscode = 1
                If TD.Read Then
                    cuscode = If(TD.Item("cuscode") & "" = "", 1, TD.Item("cuscode") + 1)
                End If
                If TD.IsClosed = False Then TD.Close()
                CMA = Nothing : CTR = Nothing
                CMA = New SqlClient.SqlConnection(MainStr)
                CTR = New SqlClient.SqlConnection(TranStr)
                CMA.Open() : CTR.Open()
                CMD = New SqlClient.SqlCommand("Select * from sysobjects", CMA)
                TD = CMD.ExecuteReader
                If TD.IsClosed = False Then TD.Close()
                CCD = New SqlClient.SqlCommand("select * from sysobjects", CTR)
                TMRS = CCD.ExecuteReader
                If TMRS.IsClosed = False Then TMRS.Close()
                ' Only the MainStr connection begins a transaction. CMD carries it, so every
                ' insert and update below stays uncommitted until the commit after L0.
                MAINS = CMA.BeginTransaction
                CMD.Transaction = MAINS
                For I = 0 To .Rows.Count - 1
                    SkPrgBar.Value = I
                    SkPrgBar.Refresh()
                    Label1.Text = "Customer Processing " & .Rows.Count & " - " & I & " = " & .Rows.Count - I
                    Label1.Refresh()
                    STEMP = Trim(.Item("MemberName", I).Value & "")
                    ' Rows with a blank or NULL member name are skipped without touching Customer,
                    ' Code or Member.
                    If Trim(STEMP) <> "" Then
                        StrColumn = "cusname," : StrInsert = "'" & Replace(UCase(Trim(STEMP)), "'", "''") & "',"
                        StrColumn = StrColumn & "Salutation," : StrInsert = StrInsert & "'',"
                        StrColumn = StrColumn & "cof," : StrInsert = StrInsert & "'',"
                        StrColumn = StrColumn & "doorno," : StrInsert = StrInsert & "'',"
                        StrColumn = StrColumn & "add1,"
                        ' Address1 is split on single quotes instead of having them doubled. For
                        ' "12 Main St'Block B'Flat 3", add1 gets "12 Main St", add2 gets "Block
                        ' B", and the text after the second quote is not stored.
                        ADDRESS = Trim(.Item("Address1", I).Value & "")
                        If InStr(Trim(.Item("Address1", I).Value & ""), "'", CompareMethod.Text) > 0 Then
                            StrInsert = StrInsert & "'" & Mid(Trim(.Item("Address1", I).Value & ""), 1, InStr(Trim(.Item("Address1", I).Value & ""), "'", CompareMethod.Text) - 1) & "',"
                            ADDRESS = Mid(Trim(.Item("Address1", I).Value & ""), InStr(Trim(.Item("Address1", I).Value & ""), "'", CompareMethod.Text) + 1)
                            If InStr(Trim(ADDRESS), "'", CompareMethod.Text) > 0 Then
                                StrColumn = StrColumn & "add2,"
                                StrInsert = StrInsert & "'" & Mid(Trim(ADDRESS), 1, InStr(Trim(ADDRESS), "'", CompareMethod.Text) - 1) & "',"
                            Else
                                StrColumn = StrColumn & "add2,"
                                ' With exactly one quote, add2 takes everything after it, so "12
                                ' Main St'Block B" gives add1 "12 Main St" and add2 "Block B".
                                StrInsert = StrInsert & "'" & Mid(Trim(.Item("Address1", I).Value & ""), InStr(Trim(.Item("Address1", I).Value & ""), "'", CompareMethod.Text) + 1) & "',"
                            End If
                        Else
                            ' With no quote in the text, the value can go into the literal as it
                            ' is, and add2 is written empty.
                            StrInsert = StrInsert & "'" & Trim(.Item("Address1", I).Value & "") & "',"
                            StrColumn = StrColumn & "add2,"
                            StrInsert = StrInsert & "'',"
                        End If
                        StrColumn = StrColumn & "add3,"
                        ' From here the text fields double their single quotes, so "O'Neil Rd" is
                        ' stored as written.
                        StrInsert = StrInsert & "'" & Replace(Trim(.Item("Address2", I).Value & ""), "'", "''") & "',"

                        StrColumn = StrColumn & "area,"
                        StrInsert = StrInsert & "'',"

                        StrColumn = StrColumn & "city,"
                        StrInsert = StrInsert & "'',"

                        StrColumn = StrColumn & "pincode,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Item("Zipcode", I).Value & ""), "'", "''") & "',"

                        StrColumn = StrColumn & "phone,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Item("ResPhone", I).Value & ""), "'", "''") & "',"

                        StrColumn = StrColumn & "cell,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Item("Mobile", I).Value & ""), "'", "''") & "',"

                        StrColumn = StrColumn & "email,"
                        StrInsert = StrInsert & "'',"

                        StrColumn = StrColumn & "category,"
                        StrInsert = StrInsert & "'CUSTOMER',"

                        StrColumn = StrColumn & "baddebts,"
                        StrInsert = StrInsert & "'N',"

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "Accounts,"
                        StrInsert = StrInsert & "'N',"

                        StrColumn = StrColumn & "AgentCode,"
                        StrInsert = StrInsert & "" & 0 & ","
                        StrColumn = StrColumn & "PanNo,"
                        StrInsert = StrInsert & "'',"

                        StrColumn = StrColumn & "Cuscode"
                        ' The new Cuscode is the numeric value of nricno plus 0.3, so "1234" gives
                        ' 1234.3. A non-numeric nricno gives 0.3, since Val returns 0.
                        StrInsert = StrInsert & (Val(Trim(.Item("nricno", I).Value)) + 0.3)
                        CMD.CommandText = "insert into Customer(" & StrColumn & ") values (" & StrInsert & ")"
                        CMD.ExecuteNonQuery()
                        ' After each insert, Code.cuscode becomes the highest Customer code plus
                        ' one, so with a highest code of 1234.3 it is set to 1235.3. This runs in
                        ' the same transaction and is undone with it.
                        CMD.CommandText = "Update Code set cuscode=isnull((select max(cuscode) from Customer),0) +1"
                        CMD.ExecuteNonQuery()
                        ' The same computed value is written to every Member row with this nricno,
                        ' tying each member to the Customer just inserted.
                        CMD.CommandText = "Update Member set Cuscode=" & Val(Trim(.Item("nricno", I).Value)) + 0.3 & " where nricno='" & Replace(Trim(.Item("nricno", I).Value), "'", "''") & "'"
                        CMD.ExecuteNonQuery()
                    End If
                Next
L0:
                If Trim(Err.Description) <> "" Then
                    ' MAINS is Nothing if the error came before the transaction began, for example
                    ' while reading Code, and then there is nothing to roll back.
                    If MAINS IsNot Nothing Then MAINS.Rollback()
                    MsgBox(Err.Description)
                    ConversionData = False
                    Exit Sub
                Else
                    MAINS.Commit()
                    ' StrCuscode receives the value read from Code before the loop, not the one
                    ' the loop wrote. With a stored 10 it becomes 11, however many rows were
                    ' added.
                    StrCuscode = cuscode
                    ConversionData = True
                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' Adds one Customer in the ACCOUNTS category with its name as the only filled text field, and
    ''' a matching AcHeadMaster row in the TRADING group with the same Cuscode. It uses the shared
    ''' MainCon and TranCon with the MAINS and TRANS transactions it finds, and it neither commits
    ''' nor rolls them back.
    ''' </summary>
    Private Sub Save(ByRef StrName As String)
        Dim TD As SqlClient.SqlDataReader
        Dim CMD As SqlClient.SqlCommand
        Dim CCD As SqlClient.SqlCommand
        Dim TMRS As SqlClient.SqlDataReader
        Dim STEMP As String
        ' A blank name inserts nothing and leaves cuscode and StrCuscode as they were.
        If Trim(StrName) <> "" Then

            StrColumn = "cusname," : StrInsert = "'" & Replace(UCase(Trim(StrName)), "'", "''") & "',"
            StrColumn = StrColumn & "Salutation," : StrInsert = StrInsert & "'',"
            StrColumn = StrColumn & "cof," : StrInsert = StrInsert & "'',"
            StrColumn = StrColumn & "doorno," : StrInsert = StrInsert & "'',"
            StrColumn = StrColumn & "add1," : StrInsert = StrInsert & "'',"
            StrColumn = StrColumn & "add2," : StrInsert = StrInsert & "'',"
            StrColumn = StrColumn & "add3," : StrInsert = StrInsert & "'',"

            StrColumn = StrColumn & "area," : StrInsert = StrInsert & "'',"
            StrColumn = StrColumn & "city," : StrInsert = StrInsert & "'',"
            StrColumn = StrColumn & "pincode," : StrInsert = StrInsert & "'',"
            StrColumn = StrColumn & "phone," : StrInsert = StrInsert & "'',"
            StrColumn = StrColumn & "cell," : StrInsert = StrInsert & "'',"
            StrColumn = StrColumn & "email," : StrInsert = StrInsert & "'',"
            StrColumn = StrColumn & "category," : StrInsert = StrInsert & "'ACCOUNTS',"
            StrColumn = StrColumn & "baddebts," : StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "Accounts," : StrInsert = StrInsert & "'Y',"
            StrColumn = StrColumn & "AgentCode," : StrInsert = StrInsert & "0" & ","
            StrColumn = StrColumn & "PanNo," : StrInsert = StrInsert & "'',"
            ' The Cuscode value is left off here and appended only once the next code has been
            ' read from Code.
            StrColumn = StrColumn & "Cuscode"
            On Error GoTo L0
            ' The next code is the stored Code.cuscode plus one, or 1 when the table has no row or
            ' the value is blank.
            TD = SKDATA("Select * from code", MainCon)
            cuscode = 1
            If TD.Read Then
                cuscode = If(TD.Item("cuscode") & "" = "", 1, TD.Item("cuscode") + 1)
            End If
            If TD.IsClosed = False Then TD.Close()
            CMD = New SqlClient.SqlCommand("Select * from sysobjects", MainCon)
            TD = CMD.ExecuteReader
            If TD.IsClosed = False Then TD.Close()
            CCD = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
            TMRS = CCD.ExecuteReader
            If TMRS.IsClosed = False Then TMRS.Close()
            CMD.Transaction = MAINS
            ' Code.cuscode is raised by one under MAINS before the insert. With a stored 57, both
            ' this update and the new rows use 58, and the next call reads 58 and gets 59.
            CMD.CommandText = "Update Code set cuscode=cuscode+1"
            CMD.ExecuteNonQuery()
            ' The code is appended last so that it lines up with Cuscode, the final column in the
            ' list.
            StrInsert = StrInsert + CStr(cuscode)
            CMD.CommandText = "insert into Customer(" & StrColumn & ") values (" & StrInsert & ")"
            CMD.ExecuteNonQuery()

            'Account Head
            StrColumn = "AcGroup," : StrInsert = "'TRADING',"
            StrColumn = StrColumn & "dealerseal," : StrInsert = StrInsert & "'',"
            StrColumn = StrColumn & "Purity," : StrInsert = StrInsert & "" & 100 & ","
            StrColumn = StrColumn & "baddebts," : StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
            ' The same cuscode links this account head to the Customer row inserted above.
            StrColumn = StrColumn & "Cuscode" : StrInsert = StrInsert & "" & cuscode
            ' The account head goes through TranCon under TRANS, a different connection and
            ' transaction from the Customer insert, so the two rows are held by separate
            ' transactions.
            CCD.Transaction = TRANS
            CCD.CommandText = "insert into AcHeadMaster(" & StrColumn & ") values (" & StrInsert & ")"
            CCD.ExecuteNonQuery()
' On error the message is shown but nothing is rolled back here. StrCuscode is updated only when
' both inserts succeed.
L0:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
            Else
                StrCuscode = cuscode
            End If
        End If

    End Sub

End Class
