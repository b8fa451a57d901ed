Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class FrmConversion
    Inherits System.Windows.Forms.Form

#Region "Vendor"
    ''' <summary>
    ''' Copies each Vendor row whose name is not blank into Customer on the main connection and into
    ''' AcHeadMaster on the TranStr connection, giving both rows the same new customer code. Rows
    ''' that already exist in Customer are skipped. The two connections each run their own
    ''' transaction, and BACK commits both or rolls both back, then records the outcome in
    ''' ConversionData.
    ''' </summary>
    Private Sub Vendor()
        Dim CN As SqlConnection = New SqlConnection
        CN.ConnectionString = MainStr
        CN.Open()
        Dim DsReader As SqlDataReader
        ' This query runs on MainCon and its reader is closed without being read, so nothing below
        ' uses its result.
        DsReader = SKDATA("SELECT GETDATE() FROM CODE WITH (NOLOCK)", MainCon)
        DsReader.Close()

        Dim SqlAdpter As New SqlClient.SqlDataAdapter("select * from Vendor order by VendorCode", CN)
        Dim DsExecute As New DataSet
        ' The table name includes Node_Id, and the grid binding below uses the same name, so the
        ' two must change together.
        SqlAdpter.Fill(DsExecute, "SKSuperConversion" & Node_Id)
        CN.Close()
        ' The loop reads every value from the DataProduct grid cells by column name and row index,
        ' not from the DataSet.
        With DataProduct
            .DataSource = DsExecute.Tables("SKSuperConversion" & Node_Id)
            .Refresh()
        End With

        With DataProduct
            ' An empty Vendor table skips everything, so no connection is opened and
            ' ConversionData is left unchanged.
            If .Rows.Count > 0 Then
                SkPrgBar.Maximum = .Rows.Count
                ' From here any runtime error jumps to BACK, where a non-empty Err.Description
                ' selects the rollback branch. The normal end of the loop also falls through to
                ' BACK.
                On Error GoTo BACK
                Dim RS As SqlDataReader
                RS = SKDATA("Select * from code", MainCon)
                cuscode = 1
                If RS.Read Then
                    ' The next code is one past the stored value, so a Code.cuscode of 100 gives
                    ' 101. An empty value or a missing Code row gives 1.
                    cuscode = If((RS("cuscode") & "") = "", 1, RS("cuscode") + 1)
                End If
                If Not RS.IsClosed Then RS.Close()
                Dim vTSql As SqlClient.SqlTransaction
                Dim vTSql1 As SqlClient.SqlTransaction
                Dim PCN As SqlClient.SqlConnection = Nothing
                Dim PCN1 As SqlClient.SqlConnection = Nothing
                ' PCN carries the Customer, Code and Vendor writes, and PCN1 carries the
                ' AcHeadMaster writes.
                PCN = New SqlClient.SqlConnection(MainStr)
                PCN1 = New SqlClient.SqlConnection(TranStr)

                PCN.Open()
                PCN1.Open()
                ' Each command first reads sysobjects and its reader is closed at once. The
                ' command is then reused with new CommandText for every write. A connection cannot
                ' run another command while a reader is still open on it.
                Dim Sqlcmd As New SqlClient.SqlCommand("Select * from sysobjects", PCN)
                RS = Sqlcmd.ExecuteReader
                If Not RS.IsClosed Then RS.Close()

                Dim Sqlcmd1 As New SqlClient.SqlCommand("select * from sysobjects", PCN1)
                Dim DR1 As SqlClient.SqlDataReader
                DR1 = Sqlcmd1.ExecuteReader
                If Not DR1.IsClosed Then DR1.Close()
                ' The transactions are set on the commands after BeginTransaction, because
                ' SqlClient requires a command on a connection with a pending transaction to carry
                ' that transaction.
                vTSql = PCN.BeginTransaction()
                vTSql1 = PCN1.BeginTransaction()
                Sqlcmd1.Transaction = vTSql1
                Sqlcmd.Transaction = vTSql
                For i As Int32 = 0 To .Rows.Count - 1 Step 1
                    SkPrgBar.Value = i
                    SkPrgBar.Refresh()
                    ' With 10 rows and i = 3 the label reads "Vendor Processing 10 - 3 = 7". The
                    ' bar value is i, so on the last row it stops one short of Maximum.
                    Label1.Text = "Vendor Processing " & .Rows.Count & " - " & i & " = " & .Rows.Count - i
                    Label1.Refresh()
                    Dim VendorName As String
                    VendorName = Trim(.Item("VendorName", i).Value & "")
                    If Trim(VendorName) <> "" Then
                        ' A vendor counts as present when its name, Address1 (as Add1), Address2
                        ' (as Add3), Phone and MobileNo all match one Customer row. Each value is
                        ' trimmed and has its single quotes doubled so it fits inside the quoted
                        ' SQL literal. This lookup goes through SKDATA on MainCon, not through the
                        ' PCN transaction.
                        DsReader = SKDATA("Select * from Customer with (nolock) where cusname ='" & Replace(Trim(VendorName), "'", "''") & "' and Add1='" & Replace(Trim(.Item("Address1", i).Value & ""), "'", "''") & "' and Add3='" & Replace(Trim(.Item("Address2", i).Value & ""), "'", "''") & "' and phone='" & Replace(Trim(.Item("Phone", i).Value & ""), "'", "''") & "' and cell='" & Replace(Trim(.Item("MobileNo", i).Value & ""), "'", "''") & "'", MainCon)
                        ' A matching row is left alone: nothing is inserted and no code is used
                        ' up.
                        If DsReader.Read Then
                            DsReader.Close()
                        Else
                            DsReader.Close()
                            ' StrColumn and StrInsert are built in step, so each column name needs
                            ' a value at the same position. Adding or removing one without the
                            ' other breaks the insert. The name is stored in upper case.
                            StrColumn = "cusname,"
                            StrInsert = "'" & Replace(UCase(Trim(VendorName)), "'", "''") & "',"

                            StrColumn += "Salutation,"
                            StrInsert += "'',"
                            StrColumn += "cof,"
                            StrInsert += "'',"
                            StrColumn += "doorno,"
                            StrInsert += "'',"

                            ' Address1 goes to add1 and Address2 to add3, and add2 stays empty,
                            ' which matches the columns the duplicate check compares.
                            StrColumn += "add1,"
                            StrInsert += "'" & Replace(Trim(.Item("Address1", i).Value & ""), "'", "''") & "',"
                            StrColumn += "add2,"
                            StrInsert += "'',"
                            StrColumn += "add3,"
                            StrInsert += "'" & Replace(Trim(.Item("Address2", i).Value & ""), "'", "''") & "',"
                            StrColumn += "area,"
                            StrInsert += "'',"
                            StrColumn += "city,"
                            StrInsert += "'',"
                            StrColumn += "pincode,"
                            StrInsert += "'',"
                            StrColumn += "phone,"
                            StrInsert += "'" & Replace(Trim(.Item("Phone", i).Value & ""), "'", "''") & "',"
                            StrColumn += "cell,"
                            StrInsert += "'" & Replace(Trim(.Item("MobileNo", i).Value & ""), "'", "''") & "',"
                            StrColumn += "email,"
                            StrInsert += "'',"

                            StrColumn += "category,"
                            StrInsert += "'ACCOUNTS',"
                            StrColumn += "baddebts,"
                            StrInsert += "'N',"
                            StrColumn += "updated,"
                            ' updated is stored as dd/MMM/yyyy text. uptime joins hour, minute and
                            ' second without padding, so 9:05:07 is written as 9:5:7.
                            StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn += "uptime,"
                            StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn += "edi,"
                            StrInsert += "'N',"
                            StrColumn += "de,"
                            StrInsert += "'N',"
                            StrColumn += "Accounts,"
                            StrInsert += "'Y',"
                            StrColumn += "AgentCode,"
                            StrInsert += 0 & ","
                            StrColumn += "PanNo,"
                            StrInsert += "'',"
                            ' Cuscode is the last pair, so it has no trailing comma, and its
                            ' number is appended without quotes.
                            StrColumn += "Cuscode"
                            StrInsert &= cuscode
                            Sqlcmd.CommandText = "insert into Customer(" & StrColumn & ") values (" & StrInsert & ")"
                            Sqlcmd.ExecuteNonQuery()
                            ' The pairs are rebuilt from scratch for AcHeadMaster and end with the
                            ' same cuscode, so the account head and the customer share one code.
                            StrColumn = "AcGroup,"
                            StrInsert = "'LIABILITIES',"
                            StrColumn += "dealerseal,"
                            StrInsert += "'',"
                            StrColumn += "Purity,"
                            StrInsert += "100,"
                            StrColumn += "CreditDays,"
                            StrInsert += "0,"
                            StrColumn += "chequeprintname,"
                            StrInsert += "'" & Replace(Trim(.Item("chequeprintname", i).Value & ""), "'", "''") & "',"
                            StrColumn += "Gst,"
                            ' Gst stores the numeric prefix of the text as a quoted string, so
                            ' "12.5" gives '12.5' and text with no leading number gives '0'.
                            StrInsert += "'" & Val(Trim(.Item("GST", i).Value & "")) & "',"
                            StrColumn += "GstNo,"
                            StrInsert += "'" & Replace(Trim(.Item("GstNo", i).Value & ""), "'", "''") & "',"
                            StrColumn += "bankcode,"
                            StrInsert += "'" & Replace(Trim(.Item("bankcode", i).Value & ""), "'", "''") & "',"
                            StrColumn += "bankaccountno,"
                            StrInsert += "'" & Replace(Trim(.Item("bankaccountno", i).Value & ""), "'", "''") & "',"
                            StrColumn += "paymentmode,"
                            ' Only the exact trimmed text CHEQUE stores Q. Any other value,
                            ' including blank or lower-case cheque, stores C.
                            StrInsert += "'" & IIf(Trim(.Item("paymentmode", i).Value & "") = "CHEQUE", "Q", "C") & "',"
                            StrColumn += "baddebts,"
                            StrInsert += "'N',"
                            StrColumn += "updated,"
                            StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn += "uptime,"
                            StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn += "edi,"
                            StrInsert += "'N',"
                            StrColumn += "de,"
                            StrInsert += "'N',"
                            StrColumn += "Cuscode"
                            StrInsert &= cuscode
                            Sqlcmd1.CommandText = "insert into AcHeadMaster(" & StrColumn & ") values (" & StrInsert & ")"
                            Sqlcmd1.ExecuteNonQuery()
                            ' Code is set to the code just used, not the next one, which is why
                            ' the start of the run adds 1 to it.
                            Sqlcmd.CommandText = "Update Code set cuscode=" & cuscode
                            Sqlcmd.ExecuteNonQuery()

                            ' The source Vendor row is stamped with its new code through Sqlcmd,
                            ' so this update commits or rolls back together with the Customer
                            ' insert.
                            Sqlcmd.CommandText = "Update Vendor set Cuscode=" & cuscode & " where VendorCode='" & Replace(Trim(.Item("Vendorcode", i).Value), "'", "''") & "'"
                            Sqlcmd.ExecuteNonQuery()

                            ' Only inserted rows advance the counter, so a run starting at 101
                            ' that adds two vendors uses 101 and 102.
                            cuscode += 1
                        End If
                    End If
                Next
' Control reaches here both when the loop finishes and when an error jumps here, and
' Err.Description tells the two cases apart.
BACK:

                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    ' An error raised before BeginTransaction leaves the transactions Nothing, and
                    ' these checks keep Rollback from being called on them.
                    If vTSql1 IsNot Nothing Then vTSql1.Rollback()
                    If vTSql IsNot Nothing Then vTSql.Rollback()
                    ConversionData = False
                Else
                    ' AcHeadMaster is committed before Customer, and both commits run only when no
                    ' error was raised.
                    vTSql1.Commit()
                    vTSql.Commit()
                    ConversionData = True
                    ' StrCuscode gets the next unused code, for example 103 after codes 101 and
                    ' 102 were written.
                    StrCuscode = cuscode
                End If
                If PCN1 IsNot Nothing Then PCN1.Close()
                If PCN IsNot Nothing Then PCN.Close()
            End If
        End With
    End Sub
#End Region

#Region "Customer1"
    ''' <summary>
    ''' Copies each NewCustomer row with a non-blank Mcm_Cust_Name into Customer, using the code
    ''' taken from Mcm_Cust_Code. Unlike Vendor, it does not look for an existing row first. Only
    ''' PCN carries a transaction; PCN1 is opened and read, but no write goes through it.
    ''' </summary>
    Private Sub Customer1()
        Dim CN As SqlConnection = New SqlConnection
        CN.ConnectionString = MainStr
        CN.Open()
        Dim DsReader As SqlDataReader
        DsReader = SKDATA("SELECT GETDATE() FROM CODE WITH (NOLOCK)", MainCon)
        DsReader.Close()

        Dim SqlAdpter As New SqlClient.SqlDataAdapter("select * from NewCustomer order by Mcm_Cust_Code", CN)
        Dim DsExecute As New DataSet
        SqlAdpter.Fill(DsExecute, "SKSuperConversion" & Node_Id)
        CN.Close()
        With DataProduct
            .DataSource = DsExecute.Tables("SKSuperConversion" & Node_Id)
            .Refresh()
        End With

        With DataProduct
            If .Rows.Count > 0 Then
                SkPrgBar.Maximum = .Rows.Count
                ' The error path works as in Vendor: any runtime error, or the normal end of the
                ' loop, lands on BACK.
                On Error GoTo BACK
                Dim RS As SqlDataReader
                RS = SKDATA("Select * from code", MainCon)
                ' cuscode is computed from Code as in Vendor, but the loop never changes it,
                ' because each row uses its own Mcm_Cust_Code instead.
                cuscode = 1
                If RS.Read Then
                    cuscode = If((RS("cuscode") & "") = "", 1, RS("cuscode") + 1)
                End If
                If Not RS.IsClosed Then RS.Close()
                Dim vTSql As SqlClient.SqlTransaction
                Dim PCN As SqlClient.SqlConnection = Nothing
                Dim PCN1 As SqlClient.SqlConnection = Nothing
                PCN = New SqlClient.SqlConnection(MainStr)
                PCN1 = New SqlClient.SqlConnection(TranStr)

                PCN.Open()
                PCN1.Open()
                Dim Sqlcmd As New SqlClient.SqlCommand("Select * from sysobjects", PCN)
                RS = Sqlcmd.ExecuteReader
                If Not RS.IsClosed Then RS.Close()

                Dim Sqlcmd1 As New SqlClient.SqlCommand("select * from sysobjects", PCN1)
                Dim DR1 As SqlClient.SqlDataReader
                DR1 = Sqlcmd1.ExecuteReader
                If Not DR1.IsClosed Then DR1.Close()
                ' Only PCN gets a transaction, so every write in the loop, including the Code and
                ' NewCustomer updates, commits or rolls back as one unit.
                vTSql = PCN.BeginTransaction()
                Sqlcmd.Transaction = vTSql
                For i As Int32 = 0 To .Rows.Count - 1 Step 1
                    SkPrgBar.Value = i
                    SkPrgBar.Refresh()
                    Label1.Text = "Customer1 Processing " & .Rows.Count & " - " & i & " = " & .Rows.Count - i
                    Label1.Refresh()
                    Dim Vendor As String
                    Vendor = Trim(.Item("Mcm_Cust_Name", i).Value & "")
                    If Trim(Vendor) <> "" Then

                        StrColumn = "cusname,"
                        StrInsert = "'" & Replace(UCase(Trim(Vendor)), "'", "''") & "',"

                        StrColumn += "Salutation,"
                        ' Salutation comes from Mcm_Cust_Title, whereas the Vendor routine leaves
                        ' it empty.
                        StrInsert += "'" & Replace(Trim(.Item("Mcm_Cust_Title", i).Value & ""), "'", "''") & "',"
                        StrColumn += "cof,"
                        StrInsert += "'',"
                        StrColumn += "doorno,"
                        StrInsert += "'',"

                        StrColumn += "add1,"
                        Dim Str As String
                        Str = Trim(.Item("Mcm_Cust_Addr1", i).Value & "")

                        ' The first address line is split on apostrophes. Text before the first
                        ' one goes to add1, and text after it goes to add2, cut at a second
                        ' apostrophe if there is one. So "12 MAIN ST'NEAR TEMPLE'X" gives add1 "12
                        ' MAIN ST" and add2 "NEAR TEMPLE", and "A'B" gives add1 "A" and add2 "B".
                        If InStr(Trim(.Item("Mcm_Cust_Addr1", i).Value & ""), "'", CompareMethod.Text) > 0 Then
                            ' When the apostrophe is the first character, add1 is empty, because
                            ' Mid with a length of 0 returns an empty string.
                            StrInsert += "'" & Mid(Trim(.Item("Mcm_Cust_Addr1", i).Value & ""), 1, InStr(Trim(.Item("Mcm_Cust_Addr1", i).Value & ""), "'", CompareMethod.Text) - 1) & "',"
                            Str = Mid(Trim(.Item("Mcm_Cust_Addr1", i).Value & ""), InStr(Trim(.Item("Mcm_Cust_Addr1", i).Value & ""), "'", CompareMethod.Text) + 1)
                            If InStr(Trim(Str), "'", CompareMethod.Text) > 0 Then
                                StrColumn += "add2,"
                                StrInsert += "'" & Mid(Trim(Str), 1, InStr(Trim(Str), "'", CompareMethod.Text) - 1) & "',"
                            Else
                                StrColumn += "add2,"
                                ' With a single apostrophe, everything after it goes to add2
                                ' without trimming, so "A' B" stores " B".
                                StrInsert += "'" & Mid(Trim(.Item("Mcm_Cust_Addr1", i).Value & ""), InStr(Trim(.Item("Mcm_Cust_Addr1", i).Value & ""), "'", CompareMethod.Text) + 1) & "',"
                            End If
                        Else
                            ' With no apostrophe, the whole trimmed line goes to add1 and add2 is
                            ' empty. No quote doubling is needed because the text contains no
                            ' quote.
                            StrInsert += "'" & Trim(.Item("Mcm_Cust_Addr1", i).Value & "") & "',"
                            StrColumn += "add2,"
                            StrInsert += "'',"
                        End If

                        StrColumn += "add3,"
                        ' Mcm_Cust_Addr2 becomes add3, Mcm_Addr3 becomes area, Mcm_Place becomes
                        ' city, and Mcm_Cust_Tel goes to cell while phone stays empty.
                        StrInsert += "'" & Replace(Trim(.Item("Mcm_Cust_Addr2", i).Value & ""), "'", "''") & "',"
                        StrColumn += "area,"
                        StrInsert += "'" & Replace(Trim(.Item("Mcm_Addr3", i).Value & ""), "'", "''") & "',"
                        StrColumn += "city,"
                        StrInsert += "'" & Replace(Trim(.Item("Mcm_Place", i).Value & ""), "'", "''") & "',"
                        StrColumn += "pincode,"
                        StrInsert += "'" & Replace(Trim(.Item("Mcm_Cust_Pin", i).Value & ""), "'", "''") & "',"
                        StrColumn += "phone,"
                        StrInsert += "'',"
                        StrColumn += "cell,"
                        StrInsert += "'" & Replace(Trim(.Item("Mcm_Cust_Tel", i).Value & ""), "'", "''") & "',"
                        StrColumn += "email,"
                        StrInsert += "'',"

                        StrColumn += "category,"
                        ' Category CUSTOMER and Accounts 'N' set these rows apart from the
                        ' ACCOUNTS rows that the Vendor routine writes.
                        StrInsert += "'CUSTOMER',"
                        StrColumn += "baddebts,"
                        StrInsert += "'N',"
                        StrColumn += "updated,"
                        StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn += "uptime,"
                        StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn += "edi,"
                        StrInsert += "'N',"
                        StrColumn += "de,"
                        StrInsert += "'N',"
                        StrColumn += "Accounts,"
                        StrInsert += "'N',"
                        StrColumn += "AgentCode,"
                        StrInsert += 0 & ","
                        StrColumn += "PanNo,"
                        StrInsert += "'',"
                        StrColumn += "Cuscode"
                        ' The code is Val of the source code, so "0042" gives 42 and text with no
                        ' leading digits gives 0.
                        StrInsert &= Val(Trim(.Item("Mcm_Cust_Code", i).Value))
                        Sqlcmd.CommandText = "insert into Customer(" & StrColumn & ") values (" & StrInsert & ")"
                        Sqlcmd.ExecuteNonQuery()

                        ' After each insert, Code is recalculated as the highest Customer code
                        ' plus one, so it holds the next free code. Because this runs in the same
                        ' transaction, it sees the row just inserted.
                        Sqlcmd.CommandText = "Update Code set cuscode=isnull((select max(cuscode) from Customer),0) +1"
                        Sqlcmd.ExecuteNonQuery()

                        ' The NewCustomer row is matched by its trimmed original text and stamped
                        ' with the numeric code, so '0042' gets 42.
                        Sqlcmd.CommandText = "Update NewCustomer set Cuscode=" & Val(Trim(.Item("Mcm_Cust_Code", i).Value)) & " where Mcm_Cust_Code='" & Replace(Trim(.Item("Mcm_Cust_Code", i).Value), "'", "''") & "'"
                        Sqlcmd.ExecuteNonQuery()


                    End If
                Next
BACK:
                ' On error the transaction is rolled back, both connections are closed, and the
                ' sub exits with ConversionData False and StrCuscode unchanged.
                If Trim(Err.Description) <> "" Then
                    If vTSql IsNot Nothing Then vTSql.Rollback()
                    If PCN1 IsNot Nothing Then PCN1.Close()
                    If PCN IsNot Nothing Then PCN.Close()
                    MsgBox(Err.Description)
                    ConversionData = False
                    Exit Sub
                Else
                    vTSql.Commit()
                    PCN1.Close()
                    PCN.Close()
                    ' StrCuscode receives the value computed from Code before the loop, not the
                    ' value the last update wrote to Code.
                    StrCuscode = cuscode
                    ConversionData = True
                End If
            End If
        End With
    End Sub
#End Region


End Class
