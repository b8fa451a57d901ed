Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class FrmConversion
    Inherits System.Windows.Forms.Form

    Private Sub MedicalRetailConversionFromMetro()
        If MsgBox("Are You Confirm Conversion ", MsgBoxStyle.YesNo) = vbNo Then Exit Sub
        Dim filename As String

        ' Jet's dBase driver takes the folder as the data source and the file name as the table,
        ' so this path is later split with GetDirectoryName for the connection and GetFileName for
        ' the SELECT. When the file is absent, the staging table is still recreated but stays
        ' empty, and every later stage that reads it simply loops zero times.
        filename = SKCurDir & "\DB\ACCTMAST.DBF"

        SKCLEAR("DBACCTMAST", MainCon)
        ' Staging table for the account master. Rno is identity(1,1), so rows are numbered in the
        ' order they are inserted, starting at 1. CusCode is always written as 0 in this block,
        ' and Amount receives the computed balance from the SELECT below.
        SKCREATE("Create Table DBACCTMAST (Rno int identity(1,1),Ac_Page int,Ac_Key varchar(30),Ac_No varchar(30),Ac_Name varchar(100),Cuscode Decimal(20,5),Amount decimal(20,3))", MainCon)
        If File.Exists(filename) Then
            ' The Microsoft.Jet.OLEDB.4.0 provider is available only to 32-bit processes, and the
            ' "dBase III" extended property selects its dBase driver. Each DBF block below builds
            ' the same kind of connection, scoped by Using so it is disposed when the block ends.
            Dim objOleConnString = New OleDbConnectionStringBuilder() With {.DataSource = Path.GetDirectoryName(filename), .Provider = "Microsoft.Jet.OLEDB.4.0"}
            objOleConnString.Add("Extended Properties", "dBase III")
            Using objOleConn = New OleDbConnection() With {.ConnectionString = objOleConnString.ConnectionString}
                Using objOleCmd = New OleDb.OleDbCommand With {.Connection = objOleConn}
                    With objOleCmd
                        ' Amount is the total of the twelve credit columns minus the opening
                        ' balance and the twelve debit columns. For example, credits of 500, an
                        ' opening balance of 200 and debits of 100 give 500 - (200 + 100) = 200.
                        ' This signed value is later copied into OpeningBal and turned into a
                        ' RecIss flag.
                        .CommandText = "SELECT *,(Ac_crctx1+Ac_crctx2+Ac_crctx3+Ac_crctx4+Ac_crctx5+Ac_crctx6+Ac_crctx7+Ac_crctx8+Ac_crctx9+Ac_crctx10+Ac_crctx11+Ac_crctx12)-(Ac_yropbal+Ac_dbctx1+Ac_dbctx2+Ac_dbctx3+Ac_dbctx4+Ac_dbctx5+Ac_dbctx6+Ac_dbctx7+Ac_dbctx8+Ac_dbctx9+Ac_dbctx10+Ac_dbctx11+Ac_dbctx12) as Amount FROM " & Path.GetFileName(filename)
                        objOleConn.Open()
                        ' Dt1 is shared by every stage of this method. Clear removes its rows but
                        ' keeps its columns, and Load merges the reader's columns into the
                        ' existing ones, so columns left over from an earlier load stay in the
                        ' table as nulls. Every read below appends & "" so that DBNull becomes an
                        ' empty string.
                        Dt1.Clear()
                        Dt1.Load(.ExecuteReader)
                        R = 0
                        Dim Str As String
                        Do While R < Dt1.Rows.Count
                            ' A row is skipped only when both Ac_Key and Ac_Name are blank (And),
                            ' so a row that has a key but no name is still inserted. The batch,
                            ' product, commodity, group and name blocks instead skip a row when
                            ' either field is blank (Or).
                            If Trim(Dt1.Rows(R).Item("Ac_Key") & "") = "" And _
                                UCase(Trim(Dt1.Rows(R).Item("Ac_Name") & "")) = "" Then
                            Else
                                ' First attempt: apostrophes are removed from Ac_Key and Ac_No,
                                ' but Ac_Name goes into the statement as it stands. The method
                                ' relies on SKCREATE returning False on failure rather than
                                ' throwing, because that False value is what drives the fallback
                                ' chain below.
                                If SKCREATE("Insert Into DBACCTMAST(Ac_Page,Ac_Key,Ac_No,Ac_Name,CusCode,Amount) values(" & Val(Dt1.Rows(R).Item("Ac_Page") & "") & ",'" & Replace(Dt1.Rows(R).Item("Ac_Key") & "", "'", "") & "','" & Replace(Dt1.Rows(R).Item("Ac_No") & "", "'", "") & "','" & Dt1.Rows(R).Item("Ac_Name") & "',0," & Val(Dt1.Rows(R).Item("Amount") & "") & ")", MainCon) = True Then
                                Else
                                    ' The fallback uppercases the name and removes only its first
                                    ' apostrophe, because this block has no loop. A name with two
                                    ' apostrophes therefore still carries one into the retry.
                                    If InStr(UCase(Trim(Dt1.Rows(R).Item("Ac_Name") & "")), "'") > 0 Then
                                        ' InStr finds the apostrophe's 1-based position, and the
                                        ' two Mid$ calls join the text before it to the text after
                                        ' it. For "AB'CD", InStr returns 3, so Mid$(…,1,2) gives
                                        ' "AB" and Mid$(…,4) gives "CD", producing "ABCD".
                                        Str = Mid$(UCase(Trim(Dt1.Rows(R).Item("Ac_Name") & "")), 1, InStr(UCase(Trim(Dt1.Rows(R).Item("Ac_Name") & "")), "'") - 1) & Mid$(UCase(Trim(Dt1.Rows(R).Item("Ac_Name") & "")), InStr(UCase(Trim(Dt1.Rows(R).Item("Ac_Name") & "")), "'") + 1)
                                    Else
                                        Str = UCase(Trim(Dt1.Rows(R).Item("Ac_Name") & ""))
                                    End If

                                    ' If the cleaned name is blank, for example when the name was
                                    ' only an apostrophe, nothing is inserted and the row is
                                    ' dropped without a message.
                                    If Not Trim(Str) = "" Then
                                        If SKCREATE("Insert Into DBACCTMAST(Ac_Page,Ac_Key,Ac_No,Ac_Name,CusCode,Amount) values(" & Val(Dt1.Rows(R).Item("Ac_Page") & "") & ",'" & Replace(Dt1.Rows(R).Item("Ac_Key") & "", "'", "") & "','" & Replace(Dt1.Rows(R).Item("Ac_No") & "", "'", "") & "','" & Trim(Str) & "',0," & Val(Dt1.Rows(R).Item("Amount") & "") & ")", MainCon) = True Then

                                        Else
                                            ' This step asks the operator to edit the name, with
                                            ' the cleaned name as the default. InputBox returns an
                                            ' empty string when Cancel is pressed, so cancelling
                                            ' retries the insert with a blank Ac_Name.
                                            Str = InputBox("Error At Line [Key] " & Dt1.Rows(R).Item("Ac_Key") & " [Name] " & Trim(Str), " Are You ReTry  S.Solsatro", Trim(Str))
                                            If SKCREATE("Insert Into DBACCTMAST(Ac_Page,Ac_Key,Ac_No,Ac_Name,CusCode,Amount) values(" & Val(Dt1.Rows(R).Item("Ac_Page") & "") & ",'" & Replace(Dt1.Rows(R).Item("Ac_Key") & "", "'", "") & "','" & Replace(Dt1.Rows(R).Item("Ac_No") & "", "'", "") & "','" & Trim(Str) & "',0," & Val(Dt1.Rows(R).Item("Amount") & "") & ")", MainCon) = True Then

                                            Else
                                                ' After the third failure only a generic message is
                                                ' shown, the row is not inserted, and the loop moves
                                                ' on to the next row.
                                                MsgBox("error")
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            R = R + 1
                            ' Because the index is advanced before the label is updated, the
                            ' counter reads from 1 to the row count. Refresh forces the label to
                            ' repaint, since this loop runs on the UI thread without handing
                            ' control back to the message loop.
                            Label1.Text = "AcName Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
                            Label1.Refresh()
                        Loop
                    End With
                End Using
            End Using

        End If

        ' Staging table for subsidiary accounts. Its Amount is later copied into DBSLName.sl_acbal
        ' by matching DBSLName.Sl_Code against this table's Ac_Key, and the first matching
        ' Sa_GLCode becomes the customer's Oper_SHName.
        filename = SKCurDir & "\DB\SLACCT.DBF"
        SKCLEAR("DBSLACCT", MainCon)
        SKCREATE("Create Table DBSLACCT (Rno int identity(1,1),Ac_Key varchar(30),Sa_GLCode varchar(30),Ac_Name varchar(100),Cuscode Decimal(20,5),Amount decimal(20,3))", MainCon)
        If File.Exists(filename) Then
            Dim objOleConnString = New OleDbConnectionStringBuilder() With {.DataSource = Path.GetDirectoryName(filename), .Provider = "Microsoft.Jet.OLEDB.4.0"}
            objOleConnString.Add("Extended Properties", "dBase III")
            Using objOleConn = New OleDbConnection() With {.ConnectionString = objOleConnString.ConnectionString}
                Using objOleCmd = New OleDb.OleDbCommand With {.Connection = objOleConn}
                    With objOleCmd
                        ' The sign is the reverse of the account master: the opening balance plus
                        ' the debits, minus the credits. Debits of 300 (including the opening
                        ' balance) and credits of 120 give 180.
                        .CommandText = "SELECT *,(Sa_yropbal+Sa_dbctx1+Sa_dbctx2+Sa_dbctx3+Sa_dbctx4+Sa_dbctx5+Sa_dbctx6+Sa_dbctx7+Sa_dbctx8+Sa_dbctx9+Sa_dbctx10+Sa_dbctx11+Sa_dbctx12)-(Sa_crctx1+Sa_crctx2+Sa_crctx3+Sa_crctx4+Sa_crctx5+Sa_crctx6+Sa_crctx7+Sa_crctx8+Sa_crctx9+Sa_crctx10+Sa_crctx11+Sa_crctx12) as Amount FROM " & Path.GetFileName(filename)
                        objOleConn.Open()
                        Dt1.Clear()
                        Dt1.Load(.ExecuteReader)
                        R = 0
                        Dim Str As String
                        Do While R < Dt1.Rows.Count
                            ' A row is skipped only when both Sa_code and Ac_Name are blank.
                            If Trim(Dt1.Rows(R).Item("Sa_code") & "") = "" And _
                                UCase(Trim(Dt1.Rows(R).Item("Ac_Name") & "")) = "" Then
                            Else
                                ' Sa_code is stored in Ac_Key and Ac_Name is always stored as an
                                ' empty string. The first attempt uses the code exactly as read.
                                If SKCREATE("Insert Into DBSLACCT(Ac_Key,Sa_GLCode,Ac_Name,CusCode,Amount) values('" & Dt1.Rows(R).Item("Sa_code") & "','" & Dt1.Rows(R).Item("Sa_GLCode") & "','',0," & Val(Dt1.Rows(R).Item("Amount") & "") & ")", MainCon) = True Then

                                Else
                                    Str = Trim(Dt1.Rows(R).Item("Sa_code") & "")

                                    If Not Trim(Str) = "" Then
                                        ' Unlike the other blocks, this retry doubles each
                                        ' apostrophe in the key instead of removing it. Inside a
                                        ' SQL string literal, '' stands for one apostrophe, so the
                                        ' stored key keeps its apostrophes.
                                        If SKCREATE("Insert Into DBSLACCT(Ac_Key,Sa_GLCode,Ac_Name,CusCode,Amount) values('" & Replace(Trim(Str), "'", "''") & "','" & Dt1.Rows(R).Item("Sa_GLCode") & "','',0," & Val(Dt1.Rows(R).Item("Amount") & "") & ")", MainCon) = True Then

                                        Else
                                            ' The operator's edited key is escaped the same way in
                                            ' the next insert. Sa_GLCode is still inserted as read
                                            ' in every attempt.
                                            Str = InputBox("Error At Line [Key] " & Dt1.Rows(R).Item("Sa_code") & " [Name] " & Trim(Str), " Are You ReTry  S.Solsatro", Trim(Str))
                                            If SKCREATE("Insert Into DBSLACCT(Ac_Key,Sa_GLCode,Ac_Name,CusCode,Amount) values('" & Replace(Trim(Str), "'", "''") & "','" & Dt1.Rows(R).Item("Sa_GLCode") & "','',0," & Val(Dt1.Rows(R).Item("Amount") & "") & ")", MainCon) = True Then

                                            Else
                                                MsgBox("error")
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            R = R + 1
                            Label1.Text = "AcName Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
                            Label1.Refresh()
                        Loop
                    End With
                End Using
            End Using

        End If

        filename = SKCurDir & "\DB\BATCH.DBF"
        SKCLEAR("DBBATCHMAST", MainCon)
        SKCREATE("Create Table DBBATCHMAST (Rno int identity(1,1),Ba_prcode varchar(30),Ba_batch varchar(100),Ba_price Decimal(20,2),Ba_cost Decimal(20,2),Ba_mrp Decimal(20,2),Subcode int,ProCode int,Ba_qtyonh Decimal(20,5))", MainCon)
        If File.Exists(filename) Then
            Dim objOleConnString = New OleDbConnectionStringBuilder() With {.DataSource = Path.GetDirectoryName(filename), .Provider = "Microsoft.Jet.OLEDB.4.0"}
            objOleConnString.Add("Extended Properties", "dBase III")
            Using objOleConn = New OleDbConnection() With {.ConnectionString = objOleConnString.ConnectionString}
                Using objOleCmd = New OleDb.OleDbCommand With {.Connection = objOleConn}
                    With objOleCmd
                        ' Only batches with a positive quantity on hand are staged. Those batches
                        ' later become RateMaster rows and opening stock rows in InventoryTrans.
                        .CommandText = "SELECT * FROM " & Path.GetFileName(filename) & " where Ba_qtyonh>0 "
                        objOleConn.Open()
                        Dt1.Clear()
                        Dt1.Load(.ExecuteReader)
                        R = 0
                        Dim Str, Str1 As String
                        Do While R < Dt1.Rows.Count
                            ' A batch row is skipped when either its product code or its batch
                            ' value is blank.
                            If Trim(Dt1.Rows(R).Item("Ba_prcode") & "") = "" Or _
                                UCase(Trim(Dt1.Rows(R).Item("Ba_batch") & "")) = "" Then
                            Else
                                ' Ba_qtyonh is placed in the statement as read, without Val.
                                ' SubCode is set to 0 and ProCode is left NULL; both are filled
                                ' once SubProduct exists, through the update that matches
                                ' Ba_prcode against SubShName.
                                If SKCREATE("Insert Into DBBATCHMAST(Ba_qtyonh,Ba_prcode,Ba_batch,Ba_price,Ba_cost,Ba_mrp,SubCode) values(" & Dt1.Rows(R).Item("Ba_qtyonh") & ",'" & Dt1.Rows(R).Item("Ba_prcode") & "','" & Dt1.Rows(R).Item("Ba_batch") & "'," & Val(Dt1.Rows(R).Item("Ba_price") & "") & "," & Val(Dt1.Rows(R).Item("Ba_cost") & "") & "," & Val(Dt1.Rows(R).Item("Ba_mrp") & "") & ",0)", MainCon) = True Then
                                Else
                                    ' The fallback uppercases the product code and removes its
                                    ' first apostrophe. Because the code is later compared with
                                    ' SubProduct.SubShName, which is also the uppercased Pr_code,
                                    ' cleaning it here affects whether this batch finds its
                                    ' product.
                                    If InStr(UCase(Trim(Dt1.Rows(R).Item("Ba_prcode") & "")), "'") > 0 Then
                                        Str = Mid$(UCase(Trim(Dt1.Rows(R).Item("Ba_prcode") & "")), 1, InStr(UCase(Trim(Dt1.Rows(R).Item("Ba_prcode") & "")), "'") - 1) & Mid$(UCase(Trim(Dt1.Rows(R).Item("Ba_prcode") & "")), InStr(UCase(Trim(Dt1.Rows(R).Item("Ba_prcode") & "")), "'") + 1)
                                    Else
                                        Str = UCase(Trim(Dt1.Rows(R).Item("Ba_prcode") & ""))
                                    End If

                                    If Not Trim(Str) = "" Then
                                        If SKCREATE("Insert Into DBBATCHMAST(Ba_qtyonh,Ba_prcode,Ba_batch,Ba_price,Ba_cost,Ba_mrp,SubCode) values(" & Dt1.Rows(R).Item("Ba_qtyonh") & ",'" & Trim(Str) & "','" & Trim(Dt1.Rows(R).Item("Ba_batch") & "") & "'," & Val(Dt1.Rows(R).Item("Ba_price") & "") & "," & Val(Dt1.Rows(R).Item("Ba_cost") & "") & "," & Val(Dt1.Rows(R).Item("Ba_mrp") & "") & ",0)", MainCon) = True Then

                                        Else
                                            ' This prompt edits the batch value, not the code. Its
                                            ' default is the raw Ba_batch, and the next insert
                                            ' uses the edited batch with the code that was cleaned
                                            ' above.
                                            Str1 = InputBox("Error At Line [Key] " & Dt1.Rows(R).Item("Ba_prcode") & " [Name] " & Dt1.Rows(R).Item("Ba_batch"), " Are You ReTry  S.Solsatro", Dt1.Rows(R).Item("Ba_batch"))
                                            If SKCREATE("Insert Into DBBATCHMAST(Ba_qtyonh,Ba_prcode,Ba_batch,Ba_price,Ba_cost,Ba_mrp,SubCode) values(" & Dt1.Rows(R).Item("Ba_qtyonh") & ",'" & Trim(Str) & "','" & Trim(Str1) & "'," & Val(Dt1.Rows(R).Item("Ba_price") & "") & "," & Val(Dt1.Rows(R).Item("Ba_cost") & "") & "," & Val(Dt1.Rows(R).Item("Ba_mrp") & "") & ",0)", MainCon) = True Then

                                            Else
                                                MsgBox("error")
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            R = R + 1
                            Label1.Text = "Batch Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
                            Label1.Refresh()
                        Loop
                    End With
                End Using
            End Using
        End If
        filename = SKCurDir & "\DB\Product.DBF"
        SKCLEAR("DBProduct", MainCon)
        ' Staging table for products. CategoryCode, Brand, PDepartment, DivisionCode and
        ' CounterCode are added to it afterwards with ALTER TABLE, and SubCode is filled after
        ' SubProduct is built.
        SKCREATE("Create Table DBProduct (Rno int identity(1,1),Pr_code varchar(30),Pr_name varchar(200),Pr_taxcd varchar(30),Pr_pfdistb varchar(30),Pr_mfr varchar(30),Pr_type varchar(50),pr_generic varchar(50),Pr_applitn varchar(50),Pr_markby varchar(30),Pr_PurPer decimal(15,2),Pr_comdity varchar(30),pr_schedule varchar(10),Pr_rack varchar(20),pr_shelf varchar(20),Subcode int)", MainCon)
        If File.Exists(filename) Then
            Dim objOleConnString = New OleDbConnectionStringBuilder() With {.DataSource = Path.GetDirectoryName(filename), .Provider = "Microsoft.Jet.OLEDB.4.0"}
            objOleConnString.Add("Extended Properties", "dBase III")
            Using objOleConn = New OleDbConnection() With {.ConnectionString = objOleConnString.ConnectionString}
                Using objOleCmd = New OleDb.OleDbCommand With {.Connection = objOleConn}
                    With objOleCmd
                        .CommandText = "SELECT * FROM " & Path.GetFileName(filename)
                        objOleConn.Open()
                        Dt1.Clear()
                        Dt1.Load(.ExecuteReader)
                        R = 0

                        Dim Str, Str1 As String
                        ' Str1 carries the working product name. It is reassigned for every row
                        ' that is not skipped, so a value from a previous row never reaches an
                        ' insert.
                        Str1 = ""
                        Do While R < Dt1.Rows.Count
                            If Trim(Dt1.Rows(R).Item("Pr_code") & "") = "" Or _
                                UCase(Trim(Dt1.Rows(R).Item("Pr_name") & "")) = "" Then
                            Else
                                ' The name is uppercased, trimmed and cut to its first 60
                                ' characters. A 75-character name keeps characters 1 to 60. Every
                                ' product name stored in DBProduct is at most 60 characters unless
                                ' the operator types a longer one, which bounds the "@" split when
                                ' SubProduct is built.
                                Str1 = Trim(Mid$(UCase(Trim(Dt1.Rows(R).Item("Pr_name") & "")), 1, 60))
                                ' Note that the source column pr_schdule feeds the target column
                                ' pr_schedule, in this insert and in every fallback insert below.
                                If SKCREATE("Insert Into DBProduct(Pr_code,Pr_name,Pr_taxcd,Pr_pfdistb,Pr_comdity,Pr_mfr,Pr_type,pr_generic,Pr_applitn,Pr_markby,pr_schedule,Pr_rack,pr_shelf,Pr_PurPer,SubCode) values('" & Dt1.Rows(R).Item("Pr_code") & "','" & Trim(Str1) & "','" & Dt1.Rows(R).Item("Pr_taxcd") & "','" & Dt1.Rows(R).Item("Pr_pfdistb") & "','" & Dt1.Rows(R).Item("Pr_comdity") & "','" & Dt1.Rows(R).Item("Pr_mfr") & "','" & Dt1.Rows(R).Item("Pr_type") & "','" & Dt1.Rows(R).Item("pr_generic") & "','" & Dt1.Rows(R).Item("Pr_applitn") & "','" & Dt1.Rows(R).Item("Pr_markby") & "','" & Dt1.Rows(R).Item("pr_schdule") & "','" & Dt1.Rows(R).Item("Pr_rack") & "','" & Dt1.Rows(R).Item("pr_shelf") & "'," & Val(Dt1.Rows(R).Item("Pr_PurPer") & "") & ",0)", MainCon) = True Then
                                Else
                                    ' These special cases match exact uppercased source values.
                                    ' Pr_markby "DEY'S" causes both Pr_mfr and Pr_markby to be
                                    ' stored as DEYS. On success, GoTo loop7 jumps past the
                                    ' generic fallback.
                                    If UCase(Trim(Dt1.Rows(R).Item("Pr_markby") & "")) = "DEY'S" Then
                                        If SKCREATE("Insert Into DBProduct(Pr_code,Pr_name,Pr_taxcd,Pr_pfdistb,Pr_comdity,Pr_mfr,Pr_type,pr_generic,Pr_applitn,Pr_markby,pr_schedule,Pr_rack,pr_shelf,Pr_PurPer,SubCode) values('" & Dt1.Rows(R).Item("Pr_code") & "','" & Trim(Str1) & "','" & Dt1.Rows(R).Item("Pr_taxcd") & "','" & Dt1.Rows(R).Item("Pr_pfdistb") & "','" & Dt1.Rows(R).Item("Pr_comdity") & "','DEYS','" & Dt1.Rows(R).Item("Pr_type") & "','" & Dt1.Rows(R).Item("pr_generic") & "','" & Dt1.Rows(R).Item("Pr_applitn") & "','DEYS','" & Dt1.Rows(R).Item("pr_schdule") & "','" & Dt1.Rows(R).Item("Pr_rack") & "','" & Dt1.Rows(R).Item("pr_shelf") & "'," & Val(Dt1.Rows(R).Item("Pr_PurPer") & "") & ",0)", MainCon) = True Then
                                            GoTo loop7
                                        End If
                                        ' This second DEYS attempt also removes every apostrophe
                                        ' from the name. If it still fails, control falls through
                                        ' to the generic name cleaning at loop1.
                                        If SKCREATE("Insert Into DBProduct(Pr_code,Pr_name,Pr_taxcd,Pr_pfdistb,Pr_comdity,Pr_mfr,Pr_type,pr_generic,Pr_applitn,Pr_markby,pr_schedule,Pr_rack,pr_shelf,Pr_PurPer,SubCode) values('" & Dt1.Rows(R).Item("Pr_code") & "','" & Replace(Trim(Str1), "'", "") & "','" & Dt1.Rows(R).Item("Pr_taxcd") & "','" & Dt1.Rows(R).Item("Pr_pfdistb") & "','" & Dt1.Rows(R).Item("Pr_comdity") & "','DEYS','" & Dt1.Rows(R).Item("Pr_type") & "','" & Dt1.Rows(R).Item("pr_generic") & "','" & Dt1.Rows(R).Item("Pr_applitn") & "','DEYS','" & Dt1.Rows(R).Item("pr_schdule") & "','" & Dt1.Rows(R).Item("Pr_rack") & "','" & Dt1.Rows(R).Item("pr_shelf") & "'," & Val(Dt1.Rows(R).Item("Pr_PurPer") & "") & ",0)", MainCon) = True Then
                                            GoTo loop7
                                        End If
                                    Else
                                        ' An application value that is exactly "MULTIVITAMIN'",
                                        ' with a trailing apostrophe, is stored as MULTIVITAMIN.
                                        ' Other values containing apostrophes are handled only by
                                        ' the generic path.
                                        If UCase(Trim(Dt1.Rows(R).Item("Pr_applitn") & "")) = "MULTIVITAMIN'" Then
                                            If SKCREATE("Insert Into DBProduct(Pr_code,Pr_name,Pr_taxcd,Pr_pfdistb,Pr_comdity,Pr_mfr,Pr_type,pr_generic,Pr_applitn,Pr_markby,pr_schedule,Pr_rack,pr_shelf,Pr_PurPer,SubCode) values('" & Dt1.Rows(R).Item("Pr_code") & "','" & Trim(Str1) & "','" & Dt1.Rows(R).Item("Pr_taxcd") & "','" & Dt1.Rows(R).Item("Pr_pfdistb") & "','" & Dt1.Rows(R).Item("Pr_comdity") & "','" & Dt1.Rows(R).Item("Pr_mfr") & "','" & Dt1.Rows(R).Item("Pr_type") & "','" & Dt1.Rows(R).Item("pr_generic") & "','MULTIVITAMIN','" & Dt1.Rows(R).Item("Pr_markby") & "','" & Dt1.Rows(R).Item("pr_schdule") & "','" & Dt1.Rows(R).Item("Pr_rack") & "','" & Dt1.Rows(R).Item("pr_shelf") & "'," & Val(Dt1.Rows(R).Item("Pr_PurPer") & "") & ",0)", MainCon) = True Then
                                                GoTo loop7
                                            End If
                                        Else
                                            ' This one generic value is matched literally and
                                            ' stored as the same text with its apostrophes
                                            ' removed; the name is kept as it is. Any other
                                            ' combination of values falls through to loop1 with
                                            ' nothing changed.
                                            If UCase(Trim(Dt1.Rows(R).Item("pr_generic") & "")) = "COD10'CPM'4'ME1" Then
                                                If SKCREATE("Insert Into DBProduct(Pr_code,Pr_name,Pr_taxcd,Pr_pfdistb,Pr_comdity,Pr_mfr,Pr_type,pr_generic,Pr_applitn,Pr_markby,pr_schedule,Pr_rack,pr_shelf,Pr_PurPer,SubCode) values('" & Dt1.Rows(R).Item("Pr_code") & "','" & Trim(Str1) & "','" & Dt1.Rows(R).Item("Pr_taxcd") & "','" & Dt1.Rows(R).Item("Pr_pfdistb") & "','" & Dt1.Rows(R).Item("Pr_comdity") & "','" & Dt1.Rows(R).Item("Pr_mfr") & "','" & Dt1.Rows(R).Item("Pr_type") & "','COD10CPM4ME1','" & Dt1.Rows(R).Item("Pr_applitn") & "','" & Dt1.Rows(R).Item("Pr_markby") & "','" & Dt1.Rows(R).Item("pr_schdule") & "','" & Dt1.Rows(R).Item("Pr_rack") & "','" & Dt1.Rows(R).Item("pr_shelf") & "'," & Val(Dt1.Rows(R).Item("Pr_PurPer") & "") & ",0)", MainCon) = True Then
                                                    GoTo loop7
                                                End If
                                            Else

                                            End If
                                        End If
                                    End If

' The first apostrophe is removed here, and the loop5 block below removes the rest. For "A'B'C",
' this line gives "AB'C" and the loop then gives "ABC".
loop1:                              If InStr(UCase(Trim(Str1)), "'") > 0 Then
                                        Str = Mid$(UCase(Trim(Str1)), 1, InStr(UCase(Trim(Str1)), "'") - 1) & Mid$(UCase(Trim(Str1)), InStr(UCase(Trim(Str1)), "'") + 1)
                                    Else
                                        Str = UCase(Trim(Str1))
                                    End If
loop5:
                                    ' The loop repeats the single-apostrophe removal until InStr
                                    ' returns 0. It ends because each pass makes the string one
                                    ' character shorter.
                                    If InStr(Trim(Str), "'") > 0 Then
                                        Str = Mid$(Trim(Str), 1, InStr(Trim(Str), "'") - 1) & Mid$(Trim(Str), InStr(Trim(Str), "'") + 1)
                                    End If
                                    If InStr(Trim(Str), "'") > 0 Then
                                        GoTo loop5
                                    End If
                                    ' If the cleaned name is empty, nothing is inserted, control
                                    ' reaches loop6, and the product is dropped without a message.
                                    If Not Trim(Str) = "" Then
                                        ' This retry uses the cleaned name with every other field
                                        ' as read. On success it jumps to loop6, which lies just
                                        ' before the end of the failure branch, so the row counter
                                        ' advances normally.
                                        If SKCREATE("Insert Into DBProduct(Pr_code,Pr_name,Pr_taxcd,Pr_pfdistb,Pr_comdity,Pr_mfr,Pr_type,pr_generic,Pr_applitn,Pr_markby,pr_schedule,Pr_rack,pr_shelf,Pr_PurPer,SubCode) values('" & Dt1.Rows(R).Item("Pr_code") & "','" & Trim(Str) & "','" & Dt1.Rows(R).Item("Pr_taxcd") & "','" & Dt1.Rows(R).Item("Pr_pfdistb") & "','" & Dt1.Rows(R).Item("Pr_comdity") & "','" & Dt1.Rows(R).Item("Pr_mfr") & "','" & Dt1.Rows(R).Item("Pr_type") & "','" & Dt1.Rows(R).Item("pr_generic") & "','" & Dt1.Rows(R).Item("Pr_applitn") & "','" & Dt1.Rows(R).Item("Pr_markby") & "','" & Dt1.Rows(R).Item("pr_schdule") & "','" & Dt1.Rows(R).Item("Pr_rack") & "','" & Dt1.Rows(R).Item("pr_shelf") & "'," & Val(Dt1.Rows(R).Item("Pr_PurPer") & "") & ",0)", MainCon) = True Then
                                            GoTo loop6
                                        End If

                                        Dim Str2 As String
                                        Str2 = UCase(Trim(Dt1.Rows(R).Item("pr_generic") & ""))
                                        ' If the generic value has no apostrophe, cleaning it
                                        ' would change nothing, so control goes straight to the
                                        ' operator prompt at loop8.
                                        If Not InStr(Trim(Str2), "'") > 0 Then
                                            GoTo loop8
                                        End If

loop2:
                                        ' All apostrophes are removed from the generic value, in
                                        ' the same way as the name at loop5. The next insert then
                                        ' uses both the cleaned name and the cleaned generic
                                        ' value.
                                        If InStr(Trim(Str2), "'") > 0 Then
                                            Str2 = Mid$(Trim(Str2), 1, InStr(Trim(Str2), "'") - 1) & Mid$(Trim(Str2), InStr(Trim(Str2), "'") + 1)
                                        End If
                                        If InStr(Trim(Str2), "'") > 0 Then
                                            GoTo loop2
                                        End If
                                        If SKCREATE("Insert Into DBProduct(Pr_code,Pr_name,Pr_taxcd,Pr_pfdistb,Pr_comdity,Pr_mfr,Pr_type,pr_generic,Pr_applitn,Pr_markby,pr_schedule,Pr_rack,pr_shelf,Pr_PurPer,SubCode) values('" & Dt1.Rows(R).Item("Pr_code") & "','" & Trim(Str) & "','" & Dt1.Rows(R).Item("Pr_taxcd") & "','" & Dt1.Rows(R).Item("Pr_pfdistb") & "','" & Dt1.Rows(R).Item("Pr_comdity") & "','" & Dt1.Rows(R).Item("Pr_mfr") & "','" & Dt1.Rows(R).Item("Pr_type") & "','" & Trim(Str2) & "','" & Dt1.Rows(R).Item("Pr_applitn") & "','" & Dt1.Rows(R).Item("Pr_markby") & "','" & Dt1.Rows(R).Item("pr_schdule") & "','" & Dt1.Rows(R).Item("Pr_rack") & "','" & Dt1.Rows(R).Item("pr_shelf") & "'," & Val(Dt1.Rows(R).Item("Pr_PurPer") & "") & ",0)", MainCon) = True Then
                                            GoTo loop7
                                        End If
                                        GoTo loop8

loop8:
                                        Dim Str3 As String
                                        ' The product code is cleaned of every apostrophe (the
                                        ' first by this If, the rest by loop9) and then offered as
                                        ' the default in the prompt.
                                        If InStr(UCase(Trim(Dt1.Rows(R).Item("Pr_code") & "")), "'") > 0 Then
                                            Str3 = Mid$(UCase(Trim(Dt1.Rows(R).Item("Pr_code") & "")), 1, InStr(UCase(Trim(Dt1.Rows(R).Item("Pr_code") & "")), "'") - 1) & Mid$(UCase(Trim(Dt1.Rows(R).Item("Pr_code") & "")), InStr(UCase(Trim(Dt1.Rows(R).Item("Pr_code") & "")), "'") + 1)
                                        Else
                                            Str3 = UCase(Trim(Dt1.Rows(R).Item("Pr_code") & ""))
                                        End If
loop9:
                                        If InStr(Trim(Str3), "'") > 0 Then
                                            Str3 = Mid$(Trim(Str3), 1, InStr(Trim(Str3), "'") - 1) & Mid$(Trim(Str3), InStr(Trim(Str3), "'") + 1)
                                        End If
                                        If InStr(Trim(Str3), "'") > 0 Then
                                            GoTo loop9
                                        End If
                                        ' The prompt shows the original code and name, and the
                                        ' operator's answer replaces the product code. The final
                                        ' insert pairs that code with the cleaned name; pr_generic
                                        ' goes in as read.
                                        Str3 = InputBox("Error At Line [Key] " & Dt1.Rows(R).Item("Pr_code") & " [Name] " & UCase(Trim(Dt1.Rows(R).Item("Pr_name") & "")), " Are You ReTry  S.Solsatro", Str3)
                                        ' This is the last attempt for the row. If it fails, a
                                        ' generic message is shown and the product is not staged,
                                        ' so it will not get a SubProduct row.
                                        If SKCREATE("Insert Into DBProduct(Pr_code,Pr_name,Pr_taxcd,Pr_pfdistb,Pr_comdity,Pr_mfr,Pr_type,pr_generic,Pr_applitn,Pr_markby,pr_schedule,Pr_rack,pr_shelf,Pr_PurPer,SubCode) values('" & Trim(Str3) & "','" & Trim(Str) & "','" & Dt1.Rows(R).Item("Pr_taxcd") & "','" & Dt1.Rows(R).Item("Pr_pfdistb") & "','" & Dt1.Rows(R).Item("Pr_comdity") & "','" & Dt1.Rows(R).Item("Pr_mfr") & "','" & Dt1.Rows(R).Item("Pr_type") & "','" & Dt1.Rows(R).Item("pr_generic") & "','" & Dt1.Rows(R).Item("Pr_applitn") & "','" & Dt1.Rows(R).Item("Pr_markby") & "','" & Dt1.Rows(R).Item("pr_schdule") & "','" & Dt1.Rows(R).Item("Pr_rack") & "','" & Dt1.Rows(R).Item("pr_shelf") & "'," & Val(Dt1.Rows(R).Item("Pr_PurPer") & "") & ",0)", MainCon) = True Then
                                        Else
                                            MsgBox("error")
                                        End If
                                    End If
' Jump target for a successful generic-path insert. It sits at the end of the failure branch, so
' execution continues at the row advance.
loop6:
                                End If
' Jump target for the special-case inserts. It sits just before the End If of the blank-field
' test, so every path reaches the row advance below.
loop7:
                            End If
                            R = R + 1
                            Label1.Text = "Product Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
                            Label1.Refresh()
                        Loop
                    End With
                End Using
            End Using

        End If
        ' The category is derived from the tax code: 35 gives VAT05, 36 gives VAT14 and 32 gives
        ' VAT00. Any other tax code leaves CategoryCode NULL, which becomes an empty Category in
        ' SubProduct. Pr_taxcd is varchar, so the comparison with these integers relies on SQL
        ' Server's implicit conversion.
        SKCREATE("alter table dbproduct add CateGoryCode varchar(5)", MainCon)
        SKCREATE("update dbproduct set categorycode='VAT05' where pr_taxcd=35", MainCon)
        SKCREATE("update dbproduct set categorycode='VAT14' where pr_taxcd=36", MainCon)
        SKCREATE("update dbproduct set categorycode='VAT00' where pr_taxcd=32", MainCon)
        ' Brand is filled from TagType.TagTypeCode further down. Products with no match keep NULL,
        ' which Val turns into TagType 0 in SubProduct.
        SKCREATE("alter table dbproduct add Brand int", MainCon)
        Dim Cnn As New SqlConnection
        Dim Adp1 As SqlDataAdapter
        Dim Adp2 As SqlDataAdapter
        Dim Adp3 As SqlDataAdapter
        Dim Adp4 As SqlDataAdapter
        Dim Adp5 As SqlDataAdapter
        Dim Adp6 As SqlDataAdapter
        Dim Adp7 As SqlDataAdapter
        Dim Adp8 As SqlDataAdapter
        'TagType Convertion
        If Cnn.State <> ConnectionState.Closed Then
            Cnn.Close()
        End If
        Cnn.ConnectionString = MainStr
        Cnn.Open()
        ' Dt1 is replaced with a new table rather than cleared, so the DBF columns loaded earlier
        ' do not merge with this single-column result.
        Dt1 = New DataTable
        ' The brand list is built from the distinct manufacturer (pr_mfr) values. The alias
        ' pr_markby is only the column name that the loop below reads. SqlDataAdapter.Fill runs
        ' the query over the connection opened just above.
        Adp1 = New SqlDataAdapter("select distinct pr_mfr as pr_markby from DBProduct order by Pr_markby", Cnn)
        Dim Cmd1 As New SqlCommandBuilder(Adp1)
        Dt1.Clear()
        Adp1.Fill(Dt1)
        Cnn.Close()
        ' TagType is emptied before it is refilled. If the truncate fails, the method exits after
        ' this message, and the product staging tables that were already built remain.
        If Not SKCREATE("truncate table TagType", MainCon) Then
            MsgBox("TagType Create Error")
            Exit Sub
        End If

        Dim StrName, SQL As String
        StrName = ""
        SQL = ""
        R = 0
        Do While R < Dt1.Rows.Count

            StrName = UCase(Trim(Dt1.Rows(R).Item("pr_markby") & ""))
            ' Each distinct value is inserted uppercased and trimmed as Active 'Y'. A NULL
            ' manufacturer yields one row with an empty Type.
            If Not SKCREATE("Insert Into TagType(Type,Active) values('" & Trim(StrName) & "','Y')", MainCon) Then
                MsgBox("TagType Error")
                Exit Sub
            End If
            R = R + 1
            Label1.Text = "AreaMaster Update Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
            Label1.Refresh()
        Loop
        ' Each code is derived from the row's Rno, so an Rno of 1 gives TagTypeCode 10001. The
        ' codes therefore follow the alphabetical order of the inserts only as far as Rno does.
        If Not SKCREATE("Update TagType set TagTypeCode=Rno+10000", MainCon) Then
            MsgBox("TagType Error")
            Exit Sub
        End If
        ' This join matches DBProduct.pr_markby, not pr_mfr, against TagType.Type. A product gets
        ' a Brand only when its pr_markby text equals one of the Type values that were built from
        ' the manufacturer column.
        SKCREATE("update dbproduct set brand=b.tagtypecode from dbproduct a,tagtype b where a.pr_markby=b.type", MainCon)
        SKCREATE("alter table dbproduct add PDepartment int", MainCon)

        Dim Cnn2 As New SqlConnection
        If Cnn2.State <> ConnectionState.Closed Then
            Cnn2.Close()
        End If
        Cnn2.ConnectionString = MainStr
        Cnn2.Open()
        Dim Dt2 As New DataTable
        ' Departments come from the distinct pr_type values. They are aliased to pr_markby again
        ' so the loop reads the same column name as the brand loop.
        Adp2 = New SqlDataAdapter("select distinct pr_type as pr_markby from DBProduct order by Pr_markby", Cnn2)
        Dim Cmd2 As New SqlCommandBuilder(Adp2)
        Dt2.Clear()
        Adp2.Fill(Dt2)
        Cnn2.Close()
        If Not SKCREATE("truncate table PDepartment", MainCon) Then
            MsgBox("PDepartment Create Error")
            Exit Sub
        End If

        StrName = ""
        SQL = ""
        R = 0
        Do While R < Dt2.Rows.Count

            StrName = UCase(Trim(Dt2.Rows(R).Item("pr_markby") & ""))
            If Not SKCREATE("Insert Into PDepartment(PDepartment,Active) values('" & Trim(StrName) & "','Y')", MainCon) Then
                MsgBox("PDepartment Error")
                Exit Sub
            End If
            R = R + 1
            Label1.Text = "PDepartment Update Processing ...." & "[" & R & "] Out of " & Dt2.Rows.Count
            Label1.Refresh()
        Loop
        ' Department codes are Rno plus 1000, so the first row gets 1001. The Division and
        ' PCounter tables below use the same offset.
        If Not SKCREATE("Update PDepartment set PDepartmentCode=Rno+1000", MainCon) Then
            MsgBox("PDepartment Error")
            Exit Sub
        End If
        ' Products are linked to departments through pr_type equal to PDepartment. Because
        ' PDepartment holds uppercased, trimmed text, a match depends on how the database compares
        ' text.
        SKCREATE("update dbproduct set PDepartment=b.PDepartmentCode from dbproduct a,PDepartment b where a.pr_type=b.PDepartment", MainCon)
        'Division Conversion
        SKCREATE("alter table dbproduct add DivisionCode int", MainCon)
        Dim Cnn3 As New SqlConnection
        If Cnn3.State <> ConnectionState.Closed Then
            Cnn3.Close()
        End If
        Cnn3.ConnectionString = MainStr
        Cnn3.Open()
        Dim Dt3 As New DataTable
        ' Divisions come from the distinct pr_generic values, and the update below joins on the
        ' same column to set DivisionCode.
        Adp4 = New SqlDataAdapter("select distinct pr_generic as pr_markby from DBProduct order by Pr_markby", Cnn3)
        Dim CMd6 As New SqlCommandBuilder(Adp4)
        Dt3.Clear()
        Adp4.Fill(Dt3)
        Cnn3.Close()
        If Not SKCREATE("truncate table Division", MainCon) Then
            MsgBox("Division Create Error")
            Exit Sub
        End If

        StrName = ""
        SQL = ""
        R = 0
        Do While R < Dt3.Rows.Count

            StrName = UCase(Trim(Dt3.Rows(R).Item("pr_markby") & ""))
            If Not SKCREATE("Insert Into Division(Division,Active) values('" & Trim(StrName) & "','Y')", MainCon) Then
                MsgBox("Division Error")
                Exit Sub
            End If
            R = R + 1
            Label1.Text = "Division Update Processing ...." & "[" & R & "] Out of " & Dt3.Rows.Count
            Label1.Refresh()
        Loop
        If Not SKCREATE("Update Division set DivisionCode=Rno+1000", MainCon) Then
            MsgBox("Division Error")
            Exit Sub
        End If
        SKCREATE("update dbproduct set DivisionCode=b.DivisionCode from dbproduct a,Division b where a.pr_generic=b.Division", MainCon)
        SKCREATE("alter table dbproduct add CounterCode int", MainCon)
        'Counter Convertion
        Dt3 = New DataTable
        ' The counter key joins rack and shelf with an underscore, so rack A1 and shelf 3 give
        ' "A1_3". If either value is NULL, the concatenation is NULL under SQL Server's default
        ' setting, and that row becomes an empty counter. Cnn3 is closed at this point, which Fill
        ' handles by opening and closing the connection itself.
        Adp4 = New SqlDataAdapter("select distinct cast(pr_rack as varchar(20)) + '_' + cast(pr_shelf as varchar(20)) as pr_markby from DBProduct order by Pr_markby", Cnn3)
        CMd6 = New SqlCommandBuilder(Adp4)
        Dt3.Clear()
        Adp4.Fill(Dt3)
        If Not SKCREATE("truncate table PCounter", MainCon) Then
            MsgBox("PCounter Create Error")
            Exit Sub
        End If

        StrName = ""
        SQL = ""
        R = 0
        Do While R < Dt3.Rows.Count

            StrName = UCase(Trim(Dt3.Rows(R).Item("pr_markby") & ""))
            If Not SKCREATE("Insert Into PCounter(Counter,Active) values('" & Trim(StrName) & "','Y')", MainCon) Then
                MsgBox("PCounter Error")
                Exit Sub
            End If
            R = R + 1
            Label1.Text = "PCounter Update Processing ...." & "[" & R & "] Out of " & Dt3.Rows.Count
            Label1.Refresh()
        Loop
        If Not SKCREATE("Update PCounter set CounterCode=Rno+1000", MainCon) Then
            MsgBox("Division Error")
            Exit Sub
        End If
        ' The join recomputes the same rack_shelf expression so that each product receives the
        ' CounterCode of the matching PCounter row.
        SKCREATE("update dbproduct set CounterCode=b.CounterCode from dbproduct a,PCounter b where cast(pr_rack as varchar(20)) + '_' + cast(pr_shelf as varchar(20)) =b.Counter", MainCon)


        filename = SKCurDir & "\DB\Commdity.DBF"
        SKCLEAR("DBCommdity", MainCon)
        ' Staging table for commodities. Cm_no is later converted with Val to become
        ' Product.ProCode, and DBProduct.Pr_comdity is converted the same way to link SubProduct
        ' rows to those products.
        SKCREATE("Create Table DBCommdity (Rno int identity(1,1),Cm_no varchar(30),Cm_name varchar(200))", MainCon)
        If File.Exists(filename) Then
            Dim objOleConnString = New OleDbConnectionStringBuilder() With {.DataSource = Path.GetDirectoryName(filename), .Provider = "Microsoft.Jet.OLEDB.4.0"}
            objOleConnString.Add("Extended Properties", "dBase III")
            Using objOleConn = New OleDbConnection() With {.ConnectionString = objOleConnString.ConnectionString}
                Using objOleCmd = New OleDb.OleDbCommand With {.Connection = objOleConn}
                    With objOleCmd
                        .CommandText = "SELECT * FROM " & Path.GetFileName(filename)
                        objOleConn.Open()
                        Dt1.Clear()
                        Dt1.Load(.ExecuteReader)
                        R = 0
                        Dim Str, Str1 As String
                        Do While R < Dt1.Rows.Count
                            If Trim(Dt1.Rows(R).Item("Cm_no") & "") = "" Or _
                                UCase(Trim(Dt1.Rows(R).Item("Cm_name") & "")) = "" Then
                            Else
                                ' First attempt: the commodity number and name are inserted as
                                ' read.
                                If SKCREATE("Insert Into DBCommdity(Cm_no,Cm_name) values('" & Dt1.Rows(R).Item("Cm_no") & "','" & Dt1.Rows(R).Item("Cm_name") & "')", MainCon) = True Then
                                Else
                                    If InStr(UCase(Trim(Dt1.Rows(R).Item("Cm_name") & "")), "'") > 0 Then
                                        Str = Mid$(UCase(Trim(Dt1.Rows(R).Item("Cm_name") & "")), 1, InStr(UCase(Trim(Dt1.Rows(R).Item("Cm_name") & "")), "'") - 1) & Mid$(UCase(Trim(Dt1.Rows(R).Item("Cm_name") & "")), InStr(UCase(Trim(Dt1.Rows(R).Item("Cm_name") & "")), "'") + 1)
                                    Else
                                        Str = UCase(Trim(Dt1.Rows(R).Item("Cm_name") & ""))
                                    End If
' The name loses every apostrophe through the first removal above and this loop. A name that
' becomes blank is dropped without a message.
loop10:
                                    If InStr(Trim(Str), "'") > 0 Then
                                        Str = Mid$(Trim(Str), 1, InStr(Trim(Str), "'") - 1) & Mid$(Trim(Str), InStr(Trim(Str), "'") + 1)
                                    End If
                                    If InStr(Trim(Str), "'") > 0 Then
                                        GoTo loop10
                                    End If
                                    If Not Trim(Str) = "" Then
                                        If SKCREATE("Insert Into DBCommdity(Cm_no,Cm_name) values('" & Dt1.Rows(R).Item("Cm_no") & "','" & Trim(Str) & "')", MainCon) = True Then

                                        Else
                                            ' If the cleaned name still fails, the number is
                                            ' cleaned of apostrophes and offered as the default in
                                            ' the prompt. The final insert uses the operator's
                                            ' number together with the cleaned name.
                                            If InStr(UCase(Trim(Dt1.Rows(R).Item("Cm_no") & "")), "'") > 0 Then
                                                Str1 = Mid$(UCase(Trim(Dt1.Rows(R).Item("Cm_no") & "")), 1, InStr(UCase(Trim(Dt1.Rows(R).Item("Cm_no") & "")), "'") - 1) & Mid$(UCase(Trim(Dt1.Rows(R).Item("Cm_no") & "")), InStr(UCase(Trim(Dt1.Rows(R).Item("Cm_no") & "")), "'") + 1)
                                            Else
                                                Str1 = UCase(Trim(Dt1.Rows(R).Item("Cm_no") & ""))
                                            End If
loop13:
                                            If InStr(Trim(Str1), "'") > 0 Then
                                                Str1 = Mid$(Trim(Str1), 1, InStr(Trim(Str1), "'") - 1) & Mid$(Trim(Str1), InStr(Trim(Str1), "'") + 1)
                                            End If
                                            If InStr(Trim(Str1), "'") > 0 Then
                                                GoTo loop13
                                            End If
                                            Str1 = InputBox("Error At Line [Key] " & Dt1.Rows(R).Item("Cm_no") & " [Name] " & UCase(Trim(Dt1.Rows(R).Item("Cm_name") & "")), " Are You ReTry  S.Solsatro", Str1)
                                            If SKCREATE("Insert Into DBCommdity(Cm_no,Cm_name) values('" & Trim(Str1) & "','" & Trim(Str) & "')", MainCon) = True Then
                                            Else
                                                MsgBox("error")
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            R = R + 1
                            Label1.Text = "Commodity Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
                            Label1.Refresh()
                        Loop
                    End With
                End Using
            End Using

        End If
        'AcGroup
        filename = SKCurDir & "\DB\Acctgrp.DBF"
        SKCLEAR("DBAcctgrp", MainCon)
        ' Staging table for account groups. Ag_Group and Ag_Type are later used to turn numeric
        ' subgroups in AcHeadMaster into group names.
        SKCREATE("Create Table DBAcctgrp (Rno int identity(1,1),Ag_Group int,Ag_name varchar(200),Ag_Type int)", MainCon)
        If File.Exists(filename) Then
            Dim objOleConnString = New OleDbConnectionStringBuilder() With {.DataSource = Path.GetDirectoryName(filename), .Provider = "Microsoft.Jet.OLEDB.4.0"}
            objOleConnString.Add("Extended Properties", "dBase III")
            Using objOleConn = New OleDbConnection() With {.ConnectionString = objOleConnString.ConnectionString}
                Using objOleCmd = New OleDb.OleDbCommand With {.Connection = objOleConn}
                    With objOleCmd
                        .CommandText = "SELECT * FROM " & Path.GetFileName(filename)
                        objOleConn.Open()
                        Dt1.Clear()
                        Dt1.Load(.ExecuteReader)
                        R = 0

                        Dim Str As String
                        Do While R < Dt1.Rows.Count
                            ' A row is skipped when either the group number or the name is blank.
                            If Trim(Dt1.Rows(R).Item("Ag_Group") & "") = "" Or _
                                UCase(Trim(Dt1.Rows(R).Item("Ag_name") & "")) = "" Then
                            Else
                                If SKCREATE("Insert Into DBAcctgrp(Ag_Group,Ag_name,Ag_Type) values(" & Val(Dt1.Rows(R).Item("Ag_Group")) & ",'" & Dt1.Rows(R).Item("Ag_name") & "'," & Val(Dt1.Rows(R).Item("Ag_Type")) & ")", MainCon) = True Then
                                Else
                                    If InStr(UCase(Trim(Dt1.Rows(R).Item("Ag_name") & "")), "'") > 0 Then
                                        Str = Mid$(UCase(Trim(Dt1.Rows(R).Item("Ag_name") & "")), 1, InStr(UCase(Trim(Dt1.Rows(R).Item("Ag_name") & "")), "'") - 1) & Mid$(UCase(Trim(Dt1.Rows(R).Item("Ag_name") & "")), InStr(UCase(Trim(Dt1.Rows(R).Item("Ag_name") & "")), "'") + 1)
                                    Else
                                        Str = UCase(Trim(Dt1.Rows(R).Item("Ag_name") & ""))
                                    End If
loop16:
                                    If InStr(Trim(Str), "'") > 0 Then
                                        Str = Mid$(Trim(Str), 1, InStr(Trim(Str), "'") - 1) & Mid$(Trim(Str), InStr(Trim(Str), "'") + 1)
                                    End If
                                    If InStr(Trim(Str), "'") > 0 Then
                                        GoTo loop16
                                    End If
                                    ' The only retry uses the name with all apostrophes removed.
                                    ' There is no operator prompt in this block; a failure only
                                    ' names the group in a message.
                                    If SKCREATE("Insert Into DBAcctgrp(Ag_Group,Ag_name,Ag_Type) values(" & Val(Dt1.Rows(R).Item("Ag_Group")) & ",'" & Trim(Str) & "'," & Val(Dt1.Rows(R).Item("Ag_Type")) & ")", MainCon) = True Then
                                    Else
                                        MsgBox("Error at this Group " & UCase(Trim(Dt1.Rows(R).Item("Ag_name") & "")))
                                    End If

                                End If
                            End If
                            R = R + 1
                            Label1.Text = "Account Group Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
                            Label1.Refresh()
                        Loop
                    End With
                End Using
            End Using
        End If
        'SlName
        filename = SKCurDir & "\DB\SLNAME.DBF"
        SKCLEAR("DBSLName", MainCon)
        ' Staging table for party names and addresses. sl_acbal is overwritten later from
        ' DBSLACCT, and Cuscode is always written as 0. sl_lno3 to sl_lno6 are never inserted in
        ' this block, so they stay NULL and become empty licence numbers in AcHeadMaster.
        SKCREATE("Create Table DBSLName (Rno int identity(1,1),Sl_Code varchar(30),Sl_name varchar(200),Sl_addr1 varchar(100),Sl_addr2 varchar(100),Sl_town varchar(100),Sl_contact varchar(100),Sl_pincode varchar(100),sl_phone varchar(100), sl_phone2 varchar(100),sl_phone3 varchar(100),sl_phone4  varchar(100),sl_fax varchar(100),sl_mobile varchar(100),sl_email1 varchar(100),sl_pangir varchar(100),sl_tin varchar(100),sl_tngst varchar(100),sl_cst  varchar(100),sl_type  varchar(100),sl_area  varchar(100),sl_istate  varchar(100),sl_crdays int,sl_lnoname varchar(100),sl_lnonam2 varchar(100),sl_lno1 varchar(100),sl_lno2 varchar(100),sl_lno3 varchar(100),sl_lno4 varchar(100),sl_lno5 varchar(100),sl_lno6 varchar(100),Cuscode decimal(20,5),sl_acbal decimal(20,3))", MainCon)
        If File.Exists(filename) Then
            Dim objOleConnString = New OleDbConnectionStringBuilder() With {.DataSource = Path.GetDirectoryName(filename), .Provider = "Microsoft.Jet.OLEDB.4.0"}
            objOleConnString.Add("Extended Properties", "dBase III")
            Using objOleConn = New OleDbConnection() With {.ConnectionString = objOleConnString.ConnectionString}
                Using objOleCmd = New OleDb.OleDbCommand With {.Connection = objOleConn}
                    With objOleCmd
                        .CommandText = "SELECT * FROM " & Path.GetFileName(filename)
                        objOleConn.Open()
                        Dt1.Clear()
                        Dt1.Load(.ExecuteReader)
                        R = 0

                        Dim Str As String
                        Do While R < Dt1.Rows.Count
                            If Trim(Dt1.Rows(R).Item("Sl_Code") & "") = "" Or _
                                UCase(Trim(Dt1.Rows(R).Item("Sl_name") & "")) = "" Then
                            Else
                                ' Both address lines have every apostrophe removed before the
                                ' first insert, so all three attempts use the cleaned addresses.
                                Dim P1 As String = UCase(Trim(Dt1.Rows(R).Item("Sl_addr1") & ""))
loop20:
                                If InStr(Trim(P1), "'") > 0 Then
                                    P1 = Mid$(Trim(P1), 1, InStr(Trim(P1), "'") - 1) & Mid$(Trim(P1), InStr(Trim(P1), "'") + 1)
                                End If
                                If InStr(Trim(P1), "'") > 0 Then
                                    GoTo loop20
                                End If
                                Dim P2 As String = UCase(Trim(Dt1.Rows(R).Item("Sl_addr2") & ""))
loop21:
                                If InStr(Trim(P2), "'") > 0 Then
                                    P2 = Mid$(Trim(P2), 1, InStr(Trim(P2), "'") - 1) & Mid$(Trim(P2), InStr(Trim(P2), "'") + 1)
                                End If
                                If InStr(Trim(P2), "'") > 0 Then
                                    GoTo loop21
                                End If
                                ' sl_crdays is written as a quoted value into an int column, so it
                                ' relies on SQL Server converting the text to an integer.
                                If SKCREATE("Insert Into DBSLName(sl_acbal,Sl_Code,Sl_name,Sl_addr1,Sl_addr2,Sl_town,Sl_contact,Sl_pincode,sl_phone,sl_phone2,sl_phone3,sl_phone4,sl_fax,sl_mobile,sl_email1,sl_pangir,sl_tin,sl_tngst,sl_cst,sl_type,sl_area,sl_istate,sl_crdays,sl_lnoname,sl_lnonam2,sl_lno1,sl_lno2,Cuscode) values(" & Val(Dt1.Rows(R).Item("sl_acbal") & "") & ",'" & Dt1.Rows(R).Item("Sl_Code") & "','" & Dt1.Rows(R).Item("Sl_name") & "','" & Trim(P1) & "','" & Trim(P2) & "','" & Dt1.Rows(R).Item("Sl_town") & "','" & Dt1.Rows(R).Item("Sl_contact") & "','" & Dt1.Rows(R).Item("Sl_pincode") & "','" & Dt1.Rows(R).Item("sl_phone") & "','" & Dt1.Rows(R).Item("sl_phone2") & "','" & Dt1.Rows(R).Item("sl_phone3") & "','" & Dt1.Rows(R).Item("sl_phone4") & "','" & Dt1.Rows(R).Item("sl_fax") & "','" & Dt1.Rows(R).Item("sl_mobile") & "','" & Dt1.Rows(R).Item("sl_email1") & "','" & Dt1.Rows(R).Item("sl_pangir") & "','" & Dt1.Rows(R).Item("sl_tin") & "','" & Dt1.Rows(R).Item("sl_tngst") & "','" & Dt1.Rows(R).Item("sl_cst") & "','" & Dt1.Rows(R).Item("sl_type") & "','" & Dt1.Rows(R).Item("sl_area") & "','" & Dt1.Rows(R).Item("sl_istate") & "','" & Dt1.Rows(R).Item("sl_crdays") & "','" & Dt1.Rows(R).Item("sl_lnoname") & "','" & Dt1.Rows(R).Item("sl_lnonam2") & "','" & Dt1.Rows(R).Item("sl_lno1") & "','" & Dt1.Rows(R).Item("sl_lno2") & "',0)", MainCon) = True Then
                                Else
                                    If InStr(UCase(Trim(Dt1.Rows(R).Item("Sl_name") & "")), "'") > 0 Then
                                        Str = Mid$(UCase(Trim(Dt1.Rows(R).Item("Sl_name") & "")), 1, InStr(UCase(Trim(Dt1.Rows(R).Item("Sl_name") & "")), "'") - 1) & Mid$(UCase(Trim(Dt1.Rows(R).Item("Sl_name") & "")), InStr(UCase(Trim(Dt1.Rows(R).Item("Sl_name") & "")), "'") + 1)
                                    Else
                                        Str = UCase(Trim(Dt1.Rows(R).Item("Sl_name") & ""))
                                    End If
loop22:
                                    If InStr(Trim(Str), "'") > 0 Then
                                        Str = Mid$(Trim(Str), 1, InStr(Trim(Str), "'") - 1) & Mid$(Trim(Str), InStr(Trim(Str), "'") + 1)
                                    End If
                                    If InStr(Trim(Str), "'") > 0 Then
                                        GoTo loop22
                                    End If
                                    If Not Trim(Str) = "" Then
                                        If SKCREATE("Insert Into DBSLName(sl_acbal,Sl_Code,Sl_name,Sl_addr1,Sl_addr2,Sl_town,Sl_contact,Sl_pincode,sl_phone,sl_phone2,sl_phone3,sl_phone4,sl_fax,sl_mobile,sl_email1,sl_pangir,sl_tin,sl_tngst,sl_cst,sl_type,sl_area,sl_istate,sl_crdays,sl_lnoname,sl_lnonam2,sl_lno1,sl_lno2,Cuscode) values(" & Val(Dt1.Rows(R).Item("sl_acbal") & "") & ",'" & Dt1.Rows(R).Item("Sl_Code") & "','" & Trim(Str) & "','" & Trim(P1) & "','" & Trim(P2) & "','" & Dt1.Rows(R).Item("Sl_town") & "','" & Dt1.Rows(R).Item("Sl_contact") & "','" & Dt1.Rows(R).Item("Sl_pincode") & "','" & Dt1.Rows(R).Item("sl_phone") & "','" & Dt1.Rows(R).Item("sl_phone2") & "','" & Dt1.Rows(R).Item("sl_phone3") & "','" & Dt1.Rows(R).Item("sl_phone4") & "','" & Dt1.Rows(R).Item("sl_fax") & "','" & Dt1.Rows(R).Item("sl_mobile") & "','" & Dt1.Rows(R).Item("sl_email1") & "','" & Dt1.Rows(R).Item("sl_pangir") & "','" & Dt1.Rows(R).Item("sl_tin") & "','" & Dt1.Rows(R).Item("sl_tngst") & "','" & Dt1.Rows(R).Item("sl_cst") & "','" & Dt1.Rows(R).Item("sl_type") & "','" & Dt1.Rows(R).Item("sl_area") & "','" & Dt1.Rows(R).Item("sl_istate") & "','" & Dt1.Rows(R).Item("sl_crdays") & "','" & Dt1.Rows(R).Item("sl_lnoname") & "','" & Dt1.Rows(R).Item("sl_lnonam2") & "','" & Dt1.Rows(R).Item("sl_lno1") & "','" & Dt1.Rows(R).Item("sl_lno2") & "',0)", MainCon) = True Then

                                        Else
' Sl_Code, sl_lno2 and sl_phone are cleaned by writing back into the Dt1 row itself, so the insert
' after the prompt reads the cleaned values. Other text fields such as Sl_town stay as read.
loop23:
                                            If InStr(Trim(Dt1.Rows(R).Item("Sl_Code") & ""), "'") > 0 Then
                                                Dt1.Rows(R).Item("Sl_Code") = Mid$(Trim(Dt1.Rows(R).Item("Sl_Code")), 1, InStr(Trim(Dt1.Rows(R).Item("Sl_Code")), "'") - 1) & Mid$(Trim(Dt1.Rows(R).Item("Sl_Code")), InStr(Trim(Dt1.Rows(R).Item("Sl_Code")), "'") + 1)
                                            End If
                                            If InStr(Trim(Dt1.Rows(R).Item("Sl_Code") & ""), "'") > 0 Then
                                                GoTo loop23
                                            End If
loop24:
                                            If InStr(Trim(Dt1.Rows(R).Item("sl_lno2") & ""), "'") > 0 Then
                                                Dt1.Rows(R).Item("sl_lno2") = Mid$(Trim(Dt1.Rows(R).Item("sl_lno2")), 1, InStr(Trim(Dt1.Rows(R).Item("sl_lno2")), "'") - 1) & Mid$(Trim(Dt1.Rows(R).Item("sl_lno2")), InStr(Trim(Dt1.Rows(R).Item("sl_lno2")), "'") + 1)
                                            End If
                                            If InStr(Trim(Dt1.Rows(R).Item("sl_lno2") & ""), "'") > 0 Then
                                                GoTo loop24
                                            End If
loop25:
                                            If InStr(Trim(Dt1.Rows(R).Item("sl_phone") & ""), "'") > 0 Then
                                                Dt1.Rows(R).Item("sl_phone") = Mid$(Trim(Dt1.Rows(R).Item("sl_phone")), 1, InStr(Trim(Dt1.Rows(R).Item("sl_phone")), "'") - 1) & Mid$(Trim(Dt1.Rows(R).Item("sl_phone")), InStr(Trim(Dt1.Rows(R).Item("sl_phone")), "'") + 1)
                                            End If
                                            If InStr(Trim(Dt1.Rows(R).Item("sl_phone") & ""), "'") > 0 Then
                                                GoTo loop25
                                            End If
                                            ' The operator edits only the name. If this last
                                            ' insert fails, the party is not staged and so gets no
                                            ' Customer, AcHeadMaster or OpeningBal row.
                                            Str = InputBox("Error At Line [Key] " & Dt1.Rows(R).Item("Sl_Code") & " [Name] " & Trim(Str), " Are You ReTry  S.Solsatro", Trim(Str))
                                            If SKCREATE("Insert Into DBSLName(sl_acbal,Sl_Code,Sl_name,Sl_addr1,Sl_addr2,Sl_town,Sl_contact,Sl_pincode,sl_phone,sl_phone2,sl_phone3,sl_phone4,sl_fax,sl_mobile,sl_email1,sl_pangir,sl_tin,sl_tngst,sl_cst,sl_type,sl_area,sl_istate,sl_crdays,sl_lnoname,sl_lnonam2,sl_lno1,sl_lno2,Cuscode) values(" & Val(Dt1.Rows(R).Item("sl_acbal") & "") & ",'" & Dt1.Rows(R).Item("Sl_Code") & "','" & Trim(Str) & "','" & Trim(P1) & "','" & Trim(P2) & "','" & Dt1.Rows(R).Item("Sl_town") & "','" & Dt1.Rows(R).Item("Sl_contact") & "','" & Dt1.Rows(R).Item("Sl_pincode") & "','" & Dt1.Rows(R).Item("sl_phone") & "','" & Dt1.Rows(R).Item("sl_phone2") & "','" & Dt1.Rows(R).Item("sl_phone3") & "','" & Dt1.Rows(R).Item("sl_phone4") & "','" & Dt1.Rows(R).Item("sl_fax") & "','" & Dt1.Rows(R).Item("sl_mobile") & "','" & Dt1.Rows(R).Item("sl_email1") & "','" & Dt1.Rows(R).Item("sl_pangir") & "','" & Dt1.Rows(R).Item("sl_tin") & "','" & Dt1.Rows(R).Item("sl_tngst") & "','" & Dt1.Rows(R).Item("sl_cst") & "','" & Dt1.Rows(R).Item("sl_type") & "','" & Dt1.Rows(R).Item("sl_area") & "','" & Dt1.Rows(R).Item("sl_istate") & "','" & Dt1.Rows(R).Item("sl_crdays") & "','" & Dt1.Rows(R).Item("sl_lnoname") & "','" & Dt1.Rows(R).Item("sl_lnonam2") & "','" & Dt1.Rows(R).Item("sl_lno1") & "','" & Dt1.Rows(R).Item("sl_lno2") & "',0)", MainCon) = True Then

                                            Else
                                                MsgBox("Error")
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            R = R + 1
                            Label1.Text = "Name Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
                            Label1.Refresh()
                        Loop
                    End With
                End Using
            End Using
        End If
        Dim Cnn4 As New SqlConnection
        If Cnn4.State <> ConnectionState.Closed Then
            Cnn4.Close()
        End If
        Cnn4.ConnectionString = MainStr
        Cnn4.Open()
        Dt1 = New DataTable
        ' Products are rebuilt from the staged commodities. Cm_No is varchar, so the ordering is
        ' textual: "10" sorts before "2".
        Adp6 = New SqlDataAdapter("select * from DBCommdity order by Cm_No", Cnn4)
        Cmd6 = New SqlCommandBuilder(Adp6)
        Dt1.Clear()
        Adp6.Fill(Dt1)
        Cnn4.Close()

        If Not SKCREATE("truncate table Product", MainCon) Then
            MsgBox("Product Create Error")
            Exit Sub
        End If
        StrName = ""
        Dim PrCode As Integer = 0
        R = 0
        Do While R < Dt1.Rows.Count
            StrName = UCase(Trim(Dt1.Rows(R).Item("Cm_name") & ""))
            ' Val reads the leading number, so "12A" gives 12 and a non-numeric code gives 0.
            PrCode = Val(Trim(Dt1.Rows(R).Item("Cm_no") & ""))
            ' A zero code only raises a warning; the product is still inserted with ProCode 0.
            If Val(PrCode) = 0 Then
                MsgBox("ProCode Zero" & Trim(Dt1.Rows(R).Item("Cm_No") & ""))
            End If
            ' ShName is the first 10 characters of the trimmed, uppercased name; for example,
            ' "PAIN RELIEF TABLETS" becomes "PAIN RELIE".
            If Not SKCREATE("Insert Into Product(ProName,ShName,ProCode,Active) values('" & Trim(StrName) & "','" & Trim(Mid(Trim(StrName), 1, 10)) & "'," & Val(PrCode) & ",'Y')", MainCon) Then
                MsgBox("Product Error")
                Exit Sub
            End If
            R = R + 1
            Label1.Text = "Commodity Update Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
            Label1.Refresh()
        Loop
        ' This update has no WHERE clause, so every Product row receives these defaults, including
        ' ProjectCode 11.
        If Not SKCREATE("Update Product Set SubPro='Y',Taged='N',Metal='O',Active='Y',TagNo=0,Purity=100,Stone='N',SaleBillGenerate='GENERAL',SaleReturnBillGenerate='GENERAL',PurchaseBillGenerate='GENERAL',PurchaseReturnBillGenerate='GENERAL',ReceiptBillGenerate='GENERAL',IssueBillGenerate='GENERAL',ProjectCode=11", MainCon) Then
            MsgBox("Product UpDate Error")
            Exit Sub
        End If


        'ItemMaster
        Dim Cnn5 As New SqlConnection
        If Cnn5.State <> ConnectionState.Closed Then
            Cnn5.Close()
        End If
        Cnn5.ConnectionString = MainStr
        Cnn5.Open()
        Dt1 = New DataTable
        ' SubProduct rows are built from the staged products in textual Pr_code order. That order
        ' decides which SubCode each product receives.
        Adp3 = New SqlDataAdapter("select * from DBProduct order by Pr_code", Cnn5)
        Dim Cmd3 As New SqlCommandBuilder(Adp3)
        Dt1.Clear()
        Adp3.Fill(Dt1)
        Cnn5.Close()
        If Not SKCREATE("truncate table SubProduct", MainCon) Then
            MsgBox("ItemMaster Create Error")
            Exit Sub
        End If
        Dim SubProN, ShName As String
        Dim SubCode As Integer
        SubProN = ""
        ShName = ""
        ' SubCode is incremented before each insert, so the first item gets 10001 and the codes
        ' follow the Pr_code order.
        SubCode = 10000

        R = 0
        Do While R < Dt1.Rows.Count
            ' The name is split into the first 50 characters, an "@" and the rest. A 60-character
            ' name becomes 50 characters, "@", then 10 characters, while a name of 50 characters
            ' or fewer ends with "@".
            SubProN = UCase(Trim(Mid$(Trim(Dt1.Rows(R).Item("Pr_name") & ""), 1, 50)) & "@" & Trim(Mid$(Trim(Dt1.Rows(R).Item("Pr_name") & ""), 51)))
            ' The uppercased Pr_code becomes SubShName, which is the key the two updates after
            ' this loop use to copy SubCode back into DBProduct and DBBatchMast.
            ShName = UCase(Trim(Dt1.Rows(R).Item("Pr_code") & ""))
            SubCode = SubCode + 1
            ' ProCode comes from Val(Pr_comdity), tying the item to the Product row built from the
            ' matching commodity number. Pieces is taken from Pr_purper, and every numeric field
            ' that is missing becomes 0 through Val.
            If Not SKCREATE("Insert Into SubProduct(TagType,subcode,SubProName,SubShName,ProCode,Active,Category,PDepartmentCode,DivisionCode,Schedule,Pieces,PCounter,Appn_Code) values(" & Val(Trim(Dt1.Rows(R).Item("Brand") & "")) & "," & SubCode & ",'" & Trim(SubProN) & "','" & Trim(ShName) & "'," & Val(Trim(Dt1.Rows(R).Item("Pr_comdity") & "")) & ",'Y','" & UCase(Trim(Dt1.Rows(R).Item("CategoryCode") & "")) & "'," & Val(Trim(Dt1.Rows(R).Item("PDepartment") & "")) & "," & Val(Trim(Dt1.Rows(R).Item("DivisionCode") & "")) & ",'" & UCase(Trim(Dt1.Rows(R).Item("pr_Schedule") & "")) & "'," & Val(Trim(Dt1.Rows(R).Item("Pr_purper") & "")) & "," & Val(Trim(Dt1.Rows(R).Item("CounterCode") & "")) & ",'" & UCase(Trim(Dt1.Rows(R).Item("pr_applitn") & "")) & "')", MainCon) Then
                MsgBox("Product Error")
                Exit Sub
            End If
            R = R + 1
            Label1.Text = "ItemMaster Update Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
            Label1.Refresh()
        Loop
        If Not SKCREATE("Update SubProduct Set defaultWeight=0,FIFOGP=0,Taged='N',Metal='O',Active='Y',Stone='N',SaleBillGenerate='GENERAL',SaleReturnBillGenerate='GENERAL',PurchaseBillGenerate='GENERAL',PurchaseReturnBillGenerate='GENERAL',ReceiptBillGenerate='GENERAL',IssueBillGenerate='GENERAL',ProjectCode=11", MainCon) Then
            MsgBox("Product UpDate Error")
            Exit Sub
        End If
        ' The new SubCode is copied back to the staged products by matching pr_code with
        ' SubShName.
        SKCREATE("update dbproduct set subcode=b.subcode from dbproduct a,subproduct b where a.pr_code=b.subshname", MainCon)
        ' Batches get SubCode and ProCode the same way. This must run after SubProduct is built
        ' and before RateMaster is filled, which reads these two columns. A batch with no matching
        ' item keeps SubCode 0 and a NULL ProCode, which Val turns into 0.
        SKCREATE("update dbbatchmast set subcode=b.subcode,procode=b.procode from dbbatchmast a,subproduct b where a.ba_prcode=b.subshname", MainCon)
        Dim Cnn6 As New SqlConnection
        If Cnn6.State <> ConnectionState.Closed Then
            Cnn6.Close()
        End If
        Cnn6.ConnectionString = MainStr
        Cnn6.Open()
        Dt1 = New DataTable
        Adp8 = New SqlDataAdapter("select * from DBBatchMast order by Ba_prcode", Cnn6)
        Dim Cmd4 As New SqlCommandBuilder(Adp8)
        Dt1.Clear()
        Adp8.Fill(Dt1)
        Cnn6.Close()
        If Not SKCREATE("truncate table RateMaster", MainCon) Then
            MsgBox("RateMaster Create Error")
            Exit Sub
        End If
        ' Only InventoryTrans rows marked De 'C' are removed, so running the conversion again
        ' replaces the earlier conversion stock and leaves other rows in place.
        If Not SKCREATE("Delete From InventoryTrans where isnull(de,'')='C'", TranCon) Then
            MsgBox("InventoryTrans Create Error")
            Exit Sub
        End If

        R = 0
        Do While R < Dt1.Rows.Count

            ' There is one rate row per staged batch. The uppercased batch value becomes EanCode,
            ' and MRP, sale and purchase rates come from Ba_mrp, Ba_price and Ba_cost.
            If Not SKCREATE("Insert Into RateMaster(ProCode,SubCode,EanCode,Mrp,SalRate,PurRate) values(" & Val(Trim(Dt1.Rows(R).Item("Procode") & "")) & "," & Val(Trim(Dt1.Rows(R).Item("subcode") & "")) & ",'" & UCase(Trim(Dt1.Rows(R).Item("ba_batch") & "")) & "'," & Val(Trim(Dt1.Rows(R).Item("Ba_mrp") & "")) & "," & Val(Trim(Dt1.Rows(R).Item("Ba_price") & "")) & "," & Val(Trim(Dt1.Rows(R).Item("Ba_cost") & "")) & ")", MainCon) Then
                MsgBox("RateMaster Error")
                Exit Sub
            End If

            ' The matching opening stock row carries the on-hand quantity as Pieces and is marked
            ' De 'C', the marker that both the deletion above and the update below select on.
            If Not SKCREATE("Insert Into InventoryTrans(Pieces,ProCode,SubCode,EanCode,Mrp,SalRate,PurRate,De) values(" & Val(Trim(Dt1.Rows(R).Item("Ba_qtyonh") & "")) & "," & Val(Trim(Dt1.Rows(R).Item("Procode") & "")) & "," & Val(Trim(Dt1.Rows(R).Item("subcode") & "")) & ",'" & UCase(Trim(Dt1.Rows(R).Item("ba_batch") & "")) & "'," & Val(Trim(Dt1.Rows(R).Item("Ba_mrp") & "")) & "," & Val(Trim(Dt1.Rows(R).Item("Ba_price") & "")) & "," & Val(Trim(Dt1.Rows(R).Item("Ba_cost") & "")) & ",'C')", TranCon) Then
                MsgBox("InventoryTrans Error")
                Exit Sub
            End If

            R = R + 1
            Label1.Text = "RateMaster Update Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
            Label1.Refresh()
        Loop
        ' All five wholesale rates are set equal to the sale rate, for every RateMaster row.
        If Not SKCREATE("Update RateMaster Set Active='Y',WholeSale1=SalRate,WholeSale2=SalRate,WholeSale3=SalRate,WholeSale4=SalRate,WholeSale5=SalRate", MainCon) Then
            MsgBox("Product UpDate Error")
            Exit Sub
        End If

        ' Only the conversion rows are stamped as OP, with branch 1 and this machine's Node_Id.
        ' Both dates use today's date formatted dd/MMM/yyyy; MMM gives the abbreviated month name
        ' of the current culture.
        If Not SKCREATE("Update InventoryTrans Set Remarks='Conversion',BType='OP',Node_Id='" & Trim(Node_Id) & "',Branch=1,intlineset=1,TranDate='" & Now.ToString("dd/MMM/yyyy") & "',BillDate='" & Now.ToString("dd/MMM/yyyy") & "',RecIss='R',WholeSale1=SalRate,WholeSale2=SalRate,WholeSale3=SalRate,WholeSale4=SalRate,WholeSale5=SalRate where isnull(de,'')='C'", TranCon) Then
            MsgBox("InventoryTrans UpDate Error")
            Exit Sub
        End If
        'AreaMaster
        Dim Cnn7 As New SqlConnection
        If Cnn7.State <> ConnectionState.Closed Then
            Cnn7.Close()
        End If
        Cnn7.ConnectionString = MainStr
        Cnn7.Open()
        Dt1 = New DataTable
        ' Area codes are read from DBAreaCode on the main database. That table is not created in
        ' this method, so it must already exist.
        Adp5 = New SqlDataAdapter("select * from DBAreaCode order by Ar_No", Cnn7)
        Dim Cmd5 As New SqlCommandBuilder(Adp5)
        Dt1.Clear()
        Adp5.Fill(Dt1)
        Cnn7.Close()


        If Not SKCREATE("truncate table AreaMaster", MainCon) Then
            MsgBox("Area Create Error")
            Exit Sub
        End If

        Dim AreaCode As String
        StrName = ""
        AreaCode = ""
        R = 0
        Do While R < Dt1.Rows.Count

            StrName = UCase(Trim(Dt1.Rows(R).Item("Ar_name") & ""))
            AreaCode = UCase(Trim(Dt1.Rows(R).Item("Ar_no") & ""))
            ' A blank area code only raises a warning; the area is still inserted with an empty
            ' code.
            If Trim(AreaCode) = "" Then
                MsgBox("AreaCode Zero" & Trim(Dt1.Rows(R).Item("Ar_No") & ""))
            End If


            If Not SKCREATE("Insert Into AreaMaster(AreaName,AreaCode,Active) values('" & Trim(StrName) & "','" & Trim(AreaCode) & "','Y')", MainCon) Then
                MsgBox("Area Error")
                Exit Sub
            End If


            R = R + 1
            Label1.Text = "AreaMaster Update Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
            Label1.Refresh()
        Loop
        ' The balances are reset first, so a party with no row in DBSLACCT ends with 0 rather than
        ' the balance it was staged with.
        If Not SKCREATE("Update DBslName set sl_acbal=0", MainCon) Then
            MsgBox("Account Balance Update Error")
            Exit Sub
        End If
        ' If several DBSLACCT rows share an Ac_Key, SQL Server's UPDATE … FROM takes the amount
        ' from any one of them.
        If Not SKCREATE("Update DBslName set sl_acbal=b.Amount from DBslName A,DBSlACCT B where A.Sl_Code=B.Ac_Key", MainCon) Then
            MsgBox("Account Balance Update Error")
            Exit Sub
        End If
        Dim Cnn8 As New SqlConnection
        If Cnn8.State <> ConnectionState.Closed Then
            Cnn8.Close()
        End If
        Cnn8.ConnectionString = MainStr
        Cnn8.Open()
        Dt1 = New DataTable
        ' Ac_No is the first Sa_GLCode for the party's code, taken with TOP 1 and no ordering. It
        ' becomes Customer.Oper_SHName, whose first character later sets AcGroup and whose next
        ' two characters set AcSubGroup.
        Adp7 = New SqlDataAdapter("select *,(Select Top 1 Sa_GLCode from DBSLAcct where Ac_Key=D.Sl_Code) Ac_No from DBslName D order by Sl_code", Cnn8)
        Dim Cmd7 As New SqlCommandBuilder(Adp7)
        Dt1.Clear()
        Adp7.Fill(Dt1)
        Cnn8.Close()
        ' Earlier conversion rows (de 'C' or 'X') are removed from Customer on MainCon and from
        ' AcHeadMaster and OpeningBal on TranCon, so a rerun does not duplicate parties.
        If Not SKCREATE("Delete from Customer where (de='C' or de='X') ", MainCon) Then
            MsgBox("AcHeadMaster Create Error")
            Exit Sub
        End If
        If Not SKCREATE("Delete from AcHeadMaster where (de='C' or de='X') ", TranCon) Then
            MsgBox("AcHeadMaster Create Error")
            Exit Sub
        End If
        If Not SKCREATE("Delete from OpeningBal where (de='C' or de='X') ", TranCon) Then
            MsgBox("OpeningBal Create Error")
            Exit Sub
        End If
        Rs = SKDATA("select * from code", MainCon)
        Dim Ano As Double
        ' Ano becomes 100000.902 only when the query on the code table returns a row; the row's
        ' columns are not read. If no row comes back, Ano stays 0, and the conversion codes then
        ' start at 1, below the 100000 threshold used for the Branch updates.
        If Rs.Read Then
            Ano = 100000.902
        End If
        R = 0
        Do While R < Dt1.Rows.Count
            ' Each party takes the next code, so the first gets 100001.902, then 101001.902 for
            ' the thousandth. The same value links its Customer, AcHeadMaster and OpeningBal rows.
            Ano = Ano + 1
            ' Phone joins sl_phone and sl_phone2, Cell joins sl_phone3 and sl_phone4, and email
            ' joins sl_email1 and sl_fax, each with no separator. sl_type becomes the short
            ' category code that the mapping updates at the end translate.
            If Not SKCREATE("Insert Into Customer(Oper_SHName,CusName,CusCode,de,Add1,Add2,City,ContactPerson,pincode,ContactPersonCell,Phone,Cell,email,panno,tinno,cstno,category,areacode,creditdays) values('" & UCase(Trim(Dt1.Rows(R).Item("Ac_No") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_name") & "")) & "'," & Val(Ano) & ",'C','" & UCase(Trim(Dt1.Rows(R).Item("Sl_addr1") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_addr2") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_town") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_contact") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_pincode") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_mobile") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_phone") & "")) & UCase(Trim(Dt1.Rows(R).Item("Sl_phone2") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_phone3") & "")) & UCase(Trim(Dt1.Rows(R).Item("Sl_phone4") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_email1") & "")) & UCase(Trim(Dt1.Rows(R).Item("Sl_fax") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_pangir") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_tin") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_cst") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_type") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_area") & "")) & "'," & Val(Trim(Dt1.Rows(R).Item("Sl_crdays") & "")) & ")", MainCon) Then
                MsgBox("AcHeadMaster Error")
                Exit Sub
            End If
            ' AcGroup starts as ASSETS and is overwritten later from Oper_SHName. DealerSeal keeps
            ' the party code with apostrophes doubled, so each apostrophe is stored as written.
            If Not SKCREATE("Insert Into AcHeadMaster(acgroup,dealerseal,category,CusCode,de,TnGstNo,LicenceName1,LicenceName2,LicenceNo1,LicenceNo2,LicenceNo3,LicenceNo4,LicenceNo5,LicenceNo6,LocalOutState) values('ASSETS','" & UCase(Trim(Replace(Dt1.Rows(R).Item("Sl_code") & "", "'", "''"))) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_type") & "")) & "'," & Val(Ano) & ",'C','" & UCase(Trim(Dt1.Rows(R).Item("Sl_tngst") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_lnoname") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_lnonam2") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_lno1") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_lno2") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_lno3") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_lno4") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_lno5") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_lno6") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Sl_istate") & "")) & "')", TranCon) Then
                MsgBox("AcHeadMaster Error")
                Exit Sub
            End If
            ' The opening balance is stored signed here; the updates after both loops turn the
            ' sign into a RecIss flag.
            If Not SKCREATE("Insert Into OpeningBal(Amount,CusCode,De) values(" & Val(Dt1.Rows(R).Item("sl_acbal") & "") & "," & Ano & ",'C')", TranCon) Then
                MsgBox("OpeningBalance Error")
                Exit Sub
            End If
            R = R + 1
            Label1.Text = "AcHeadMaster Update Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
            Label1.Refresh()
        Loop
        If Cnn8.State <> ConnectionState.Closed Then
            Cnn8.Close()
        End If
        Cnn8.ConnectionString = MainStr
        Cnn8.Open()
        Dt1 = New DataTable
        Adp7 = New SqlDataAdapter("select * from DBAcctMast order by Ac_Key", Cnn8)
        Cmd7 = New SqlCommandBuilder(Adp7)
        Dt1.Clear()
        Adp7.Fill(Dt1)
        Cnn8.Close()

        R = 0
        Do While R < Dt1.Rows.Count
            ' The account master rows continue the same code sequence after the parties, so their
            ' codes never collide with the party codes from the first loop.
            Ano = Ano + 1
            ' Account heads are stored in Customer with category ACCOUNTS and Ac_No as
            ' Oper_ShName. Oper_ShName drives the AcGroup and AcSubGroup mapping at the end.
            If Not SKCREATE("Insert Into Customer(Oper_ShName,CusName,CusCode,de,category) values('" & UCase(Trim(Dt1.Rows(R).Item("Ac_No") & "")) & "','" & UCase(Trim(Dt1.Rows(R).Item("Ac_Name") & "")) & "'," & Val(Ano) & ",'C','ACCOUNTS')", MainCon) Then
                MsgBox("AcHeadMaster Error")
                Exit Sub
            End If

            ' The account page number is stored as AcSubGroup and the group as TRADING. Both are
            ' overwritten later when Oper_ShName is not blank.
            If Not SKCREATE("Insert Into AcHeadMaster(AcSubGroup,acgroup,dealerseal,category,CusCode,de) values('" & Trim(Dt1.Rows(R).Item("Ac_Page") & "") & "','TRADING','" & UCase(Trim(Dt1.Rows(R).Item("Ac_Key") & "")) & "','ACCOUNTS'," & Val(Ano) & ",'C')", TranCon) Then
                MsgBox("AcHeadMaster Error")
                Exit Sub
            End If
            If Not SKCREATE("Insert Into OpeningBal(Amount,CusCode,De) values(" & Val(Dt1.Rows(R).Item("Amount") & "") & "," & Ano & ",'C')", TranCon) Then
                MsgBox("OpeningBalance Error")
                Exit Sub
            End If
            R = R + 1
            Label1.Text = "AcHeadMaster Update Processing ...." & "[" & R & "] Out of " & Dt1.Rows.Count
            Label1.Refresh()
        Loop
        ' Each Product takes its category from a SubProduct with the same ProCode. When several
        ' items share a ProCode, any one of their categories may be used.
        If Not SKCREATE("Update Product set category=b.category from product a,subproduct b where a.procode=b.procode", MainCon) Then
            MsgBox("Final Product Category Update Error")
            Exit Sub
        End If

        ' Positive balances are flagged I. For example, an account master balance of 200 stays 200
        ' with RecIss I.
        If Not SKCREATE("Update OpeningBal Set RecIss='I' where isnull(Amount,0)>0 and de='C'", TranCon) Then
            MsgBox("OpeningBalance Error")
            Exit Sub
        End If

        ' Negative balances are flagged R before they are negated. If the negation ran first, this
        ' update would find no negative rows.
        If Not SKCREATE("Update OpeningBal Set RecIss='R' where isnull(Amount,0)<0 and de='C'", TranCon) Then
            MsgBox("OpeningBalance Error")
            Exit Sub
        End If

        ' The amount is then made positive, so -150 ends as 150 with RecIss R.
        If Not SKCREATE("Update OpeningBal Set Amount=Amount*-1 where isnull(Amount,0)<0 and de='C'", TranCon) Then
            MsgBox("OpeningBalance Error")
            Exit Sub
        End If
        ' Every conversion opening balance is placed in branch 2 with a fixed RDate and
        ' ProjectCode 11.
        SKCREATE("update OpeningBal set Branch=2,RDate='31/Mar/2016',Projectcode=11 where de='C'", TranCon)
        ' Codes above 100000 select the conversion parties in both tables, since this method
        ' numbers them from above 100000 whenever the code table returns a row.
        SKCREATE("update Customer set Branch=2 where cuscode>100000", MainCon)
        SKCREATE("update AcHeadMaster set Branch=2 where cuscode>100000", TranCon)
        ' Zero balances are removed after the sign handling, so these parties keep Customer and
        ' AcHeadMaster rows but no OpeningBal row.
        SKCREATE("delete from  OpeningBal where isnull(amount,0)=0 and de='C'", TranCon)
        ' The short categories copied from sl_type are translated to full names in both
        ' AcHeadMaster (TranCon) and Customer (MainCon) for branch 2. Codes with no update here
        ' keep their short form.
        SKCREATE("update AcHeadMaster set category='AGENTS' where category='AGNT' and branch=2", TranCon)
        SKCREATE("update Customer set category='AGENTS' where category='AGNT' and branch=2", MainCon)
        ' BANK maps to BANK, and CASH below maps to CASH, so these two pairs leave the data
        ' unchanged.
        SKCREATE("update AcHeadMaster set category='BANK' where category='BANK' and branch=2", TranCon)
        SKCREATE("update Customer set category='BANK' where category='BANK' and branch=2", MainCon)

        SKCREATE("update AcHeadMaster set category='BROKERS' where category='BROK' and branch=2", TranCon)
        SKCREATE("update Customer set category='BROKERS' where category='BROK' and branch=2", MainCon)

        SKCREATE("update AcHeadMaster set category='CASH' where category='CASH' and branch=2", TranCon)
        SKCREATE("update Customer set category='CASH' where category='CASH' and branch=2", MainCon)


        SKCREATE("update AcHeadMaster set category='RETAIL CUSTOMER' where category='CUST' and branch=2", TranCon)
        SKCREATE("update Customer set category='RETAIL CUSTOMER' where category='CUST' and branch=2", MainCon)

        SKCREATE("update AcHeadMaster set category ='DOCTOR' where category='DOCT' and branch=2", TranCon)
        SKCREATE("update Customer set category ='DOCTOR' where category='DOCT' and branch=2", MainCon)

        SKCREATE("update AcHeadMaster set category ='EMPLOYEES' where category='EMPL' and branch=2", TranCon)
        SKCREATE("update Customer set category ='EMPLOYEES' where category='EMPL' and branch=2", MainCon)

        SKCREATE("update AcHeadMaster set category ='RETAIL GENERAL SUPPL' where category='GMS' and branch=2", TranCon)
        SKCREATE("update Customer set category ='RETAIL GENERAL SUPPL' where category='GMS' and branch=2", MainCon)


        SKCREATE("update AcHeadMaster set category ='MANUFACTURER' where category='MFR' and branch=2", TranCon)
        SKCREATE("update Customer set category ='MANUFACTURER' where category='MFR' and branch=2", MainCon)

        SKCREATE("update AcHeadMaster set category ='PATIENT' where category='PATI' and branch=2", TranCon)
        SKCREATE("update Customer set category ='PATIENT' where category='PATI' and branch=2", MainCon)

        SKCREATE("update AcHeadMaster set category ='REP' where category='REPS' and branch=2", TranCon)
        SKCREATE("update Customer set category ='REP' where category='REPS' and branch=2", MainCon)


        SKCREATE("update AcHeadMaster set category ='RETAIL MEDICINE SUPP' where category='RMS' and branch=2", TranCon)
        SKCREATE("update Customer set category ='RETAIL MEDICINE SUPP' where category='RMS' and branch=2", MainCon)


        SKCREATE("update AcHeadMaster set category ='STAFS PMS SALEM.2' where category='STAF' and branch=2", TranCon)
        SKCREATE("update Customer set category ='STAFS PMS SALEM.2' where category='STAF' and branch=2", MainCon)


        SKCREATE("update AcHeadMaster set category ='VENDOR' where category='SUPP' and branch=2", TranCon)
        SKCREATE("update Customer set category ='VENDOR' where category='SUPP' and branch=2", MainCon)

        ' AcHeadMaster lives on TranCon, so Customer is reached through the MAINDB database name.
        ' A first character of 1 to 4 in Oper_ShName gives ASSETS, LIABILITIES, INCOMES or
        ' EXPENSES; any other first character keeps ASSETS for parties or TRADING for account
        ' heads.
        SKCREATE("UpDate AcHeadMaster set AcGroup='ASSETS' where cuscode in(select CusCode from " & MAINDB & ".Dbo.Customer where isnull(Oper_ShName,'')<>'' and SUBSTRING(isnull(Oper_ShName,''),1,1)='1')", TranCon)
        SKCREATE("UpDate AcHeadMaster set AcGroup='LIABILITIES' where cuscode in(select CusCode from " & MAINDB & ".Dbo.Customer where isnull(Oper_ShName,'')<>'' and SUBSTRING(isnull(Oper_ShName,''),1,1)='2')", TranCon)
        SKCREATE("UpDate AcHeadMaster set AcGroup='INCOMES' where cuscode in(select CusCode from " & MAINDB & ".Dbo.Customer where isnull(Oper_ShName,'')<>'' and SUBSTRING(isnull(Oper_ShName,''),1,1)='3')", TranCon)
        SKCREATE("UpDate AcHeadMaster set AcGroup='EXPENSES' where cuscode in(select CusCode from " & MAINDB & ".Dbo.Customer where isnull(Oper_ShName,'')<>'' and SUBSTRING(isnull(Oper_ShName,''),1,1)='4')", TranCon)
        ' Characters 2 and 3 become AcSubGroup, so "205" gives "05". AcSubLedGroup is set to
        ' CONVERSION to mark the rows that the group-name lookups below should process.
        SKCREATE("UpDate AcHeadMaster set AcSubGroup=B.SubGroup,AcSubLedGroup='CONVERSION' from AcHeadMaster A,(select CusCode,SUBSTRING(isnull(Oper_ShName,''),2,2) SubGroup from " & MAINDB & ".Dbo.Customer where isnull(Oper_ShName,'')<>'') B where A.CusCode=B.CusCode ", TranCon)
        ' Subgroups AS and AN are unmarked because they cannot be cast to int; this keeps them out
        ' of the casts in the lookups.
        SKCREATE("UpDate AcHeadMaster set AcSubLedGroup='' where AcSubLedGroup='CONVERSION' and isnull(AcSubGroup,'')='AS' ", TranCon)
        SKCREATE("UpDate AcHeadMaster set AcSubLedGroup='' where AcSubLedGroup='CONVERSION' and isnull(AcSubGroup,'')='AN' ", TranCon)
        ' A numeric subgroup is replaced by the matching DBAcctGrp name when Ag_Type fits the
        ' AcGroup: 1 for assets, 2 for liabilities, 3 for incomes and 4 for expenses. For example,
        ' "05" under LIABILITIES takes the name of group 5 with type 2. Liabilities, Incomes and
        ' Expenses are written in mixed case in the following lines, so those matches rely on a
        ' case-insensitive comparison.
        SKCREATE("UpDate AcHeadMaster set AcSubGroup=B.Ag_Name from AcHeadMaster A," & MAINDB & ".Dbo.DBAcctGrp B where cast(A.AcSubGroup as int)=B.Ag_Group and AcSubLedGroup='CONVERSION' and B.Ag_Type=1 and isnull(A.AcGroup,'')='ASSETS' ", TranCon)
        SKCREATE("UpDate AcHeadMaster set AcSubGroup=B.Ag_Name from AcHeadMaster A," & MAINDB & ".Dbo.DBAcctGrp B where cast(A.AcSubGroup as int)=B.Ag_Group and AcSubLedGroup='CONVERSION' and B.Ag_Type=2 and isnull(A.AcGroup,'')='Liabilities' ", TranCon)
        SKCREATE("UpDate AcHeadMaster set AcSubGroup=B.Ag_Name from AcHeadMaster A," & MAINDB & ".Dbo.DBAcctGrp B where cast(A.AcSubGroup as int)=B.Ag_Group and AcSubLedGroup='CONVERSION' and B.Ag_Type=3 and isnull(A.AcGroup,'')='Incomes' ", TranCon)
        SKCREATE("UpDate AcHeadMaster set AcSubGroup=B.Ag_Name from AcHeadMaster A," & MAINDB & ".Dbo.DBAcctGrp B where cast(A.AcSubGroup as int)=B.Ag_Group and AcSubLedGroup='CONVERSION' and B.Ag_Type=4 and isnull(A.AcGroup,'')='Expenses' ", TranCon)
        ' The temporary marker is cleared from every row that is still marked, whether or not its
        ' subgroup was named.
        SKCREATE("UpDate AcHeadMaster set AcSubLedGroup='' where AcSubLedGroup='CONVERSION' ", TranCon)


        ' The last code used is saved, so the next code allocation continues after the conversion
        ' parties and account heads.
        SKCREATE("update code set cuscode=" & Ano, MainCon)
        ' The End statement that follows terminates the whole application, not just this form,
        ' once the operator closes this message.
        MsgBox("Finished")
        End
    End Sub
End Class
