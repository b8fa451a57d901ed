Imports System.Data.SqlClient

''' <summary>
''' The program's globals: the connections and their strings, the company and session values read
''' from the settings at start, the shared SQL builders and the data and list helpers every form calls.
''' Sub Main is the start.
''' </summary>
Public Module conset
    ' Connections. SKDATA/SKCREATE close and reopen them; callers re-point HeadMainCon/HeadTranCon.
    Public MainCon As New SqlConnection, TranCon As New SqlConnection, HeadMainCon As New SqlConnection
    Public HeadTranCon As New SqlConnection, BackCon As New SqlConnection, ADOMainCon As ADODB.Connection
    Public MainStr, TranStr, HeadMainStr, HeadTranStr, BackStr As String
    Public MAINDB, TRANDB, HeadTranDb As String

    ' Company and session values, set at start from My.Settings and the sign-in.
    Public compcode, Node_Id, UserCode, CompName, COM, add1, add2, area, city, phone As String
    Public server, pass, SqlTimeOut, SKCurDir, OFFLINESERVER, StrProduct, PrintFormat, SMSPortNo As String
    Public HeadOffice, DublicateCusNameAllow As Boolean
    Public DefaultBranch As Double, DefaultBranchName As String, SeleProjectCode As Double
    Public BranchIssueFilter, ProductionReportFilter, ServerDateString As String
    Public ServerDate, FrDate, ToDate As Date

    ' Shared SQL builders and scratch values; every use assigns them first.
    Public StrColumn, StrInsert, PStrColumn, PStrInsert, StrCompID, ap As String
    Public TRANS As SqlTransaction, StrSqlT As SqlCommand, rss As SqlDataReader
    Public SkCon As Object, chkdate As Date

    ' Event arguments handed to handlers that the code calls directly.
    Public SKClick As New EventArgs, E1 As New KeyEventArgs(Keys.Enter), StrToolTip As New ToolTip

    ' The message-box protocol read by FrmMsgBox, FrmMsgBox1 and FrmTamil.
    Public MsgShow, MsgReturn, MsgTitle, MsgMessage, MsgFocus As String

    ' Hand-over values between forms.
    Public ReturnSet, ReturnSet1, ReturnSet2, ReturnSet3, ReturnText, FindResult, CustSearch As String
    Public FrmEnableForm As Form

    ' True while the form's instance is open.
    Public VFrmCustomerDob, VFrmItemMaster, VFrmHarvestEntry, VFrmAreaLineMasterJewellers, VFrmBarcodePrint As Boolean
    Public VFrmCustomerCard, VFrmCustomerDetailsMaster, VFrmCustomerSuggestionT, VFrmGolusu, VFrmDivision As Boolean
    Public VfrmPCounter, VfrmSuperMarketProduct As Boolean

    ''' <summary>The start: settings, connections, sign-in, globals, then the main window.</summary>
    Public Sub Main()
        Application.EnableVisualStyles()
        Try
            LoadSettings()
        Catch ex As Exception
            MsgBox("Server not reachable: " & ex.Message, MsgBoxStyle.Critical, "CALRITEC") : Exit Sub
        End Try
        If FrmLogin.ShowDialog() <> DialogResult.OK Then Exit Sub
        Application.Run(MainForm)
    End Sub

    ''' <summary>Reads My.Settings into the globals and opens the connections.</summary>
    Public Sub LoadSettings()
        With My.Settings
            server = .Server : pass = .Password : compcode = .CompCode : Node_Id = .NodeId : SqlTimeOut = .SqlTimeOut
            COM = .CompanyName : CompName = .CompanyName : add1 = .Add1 : add2 = .Add2 : area = .Area : city = .City : phone = .Phone
            HeadOffice = .HeadOffice : OFFLINESERVER = .OfflineServer : StrProduct = .Product : PrintFormat = .PrintFormat
            DublicateCusNameAllow = .DuplicateCustomerNames : SMSPortNo = .SMSPortNo
            MAINDB = compcode & "MAIN" : TRANDB = compcode & .Year
            FrDate = DateSerial(Val(.Year), 4, 1) : ToDate = DateSerial(Val(.Year) + 1, 3, 31)
            MainStr = ConStr(server, MAINDB) : TranStr = ConStr(server, TRANDB)
            Dim HeadComp As String = IIf(Trim(.HeadCompCode) = "", compcode, .HeadCompCode)
            Dim HeadServer As String = IIf(Trim(.HeadServer) = "", server, .HeadServer)
            HeadTranDb = HeadComp & .Year
            HeadMainStr = ConStr(HeadServer, HeadComp & "MAIN") : HeadTranStr = ConStr(HeadServer, HeadTranDb)
            BackStr = ConStr(server, IIf(Trim(.BackDb) = "", TRANDB, .BackDb))
        End With
        SKCurDir = Application.StartupPath
        MainCon.ConnectionString = MainStr : TranCon.ConnectionString = TranStr
        HeadMainCon.ConnectionString = HeadMainStr : HeadTranCon.ConnectionString = HeadTranStr : BackCon.ConnectionString = BackStr
        MainCon.Open() : TranCon.Open() : ADOMainCon = SKADODBConnection(MAINDB, server)
        DefaultBranch = Val(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))
        Using Rd As SqlDataReader = SKDATA("select getdate() ServerDate,(select top 1 Branch from Branch where BranchCode=" & DefaultBranch & ") Branch", MainCon)
            Rd.Read() : ServerDate = Rd("ServerDate") : DefaultBranchName = Rd("Branch") & ""
        End Using
    End Sub

    Private Function ConStr(ByVal Srv As String, ByVal Db As String) As String
        Return "Data Source=" & Srv & ";Initial Catalog=" & Db & ";Persist Security Info=True;User ID=sa;Password=" & pass & ";Connect Timeout=" & IIf(Val(SqlTimeOut) > 0, Val(SqlTimeOut), 15)
    End Function

    ''' <summary>Checks an operator's name and password against Operator; on success the operator's
    ''' code and name become the session's and MainForm shows them.</summary>
    Public Function SignIn(ByVal OperName As String, ByVal OperPass As String) As Boolean
        ' OperPass keeps the password as FrmConversion builds it from the keys typed: each key's code + 138, a top-row
        ' digit's + 186 (a letter's key code is its capital's).
        Dim Stored As String = ""
        For Each C As Char In UCase(OperPass)
            Stored &= ChrW(AscW(C) + If(C >= "0"c And C <= "9"c, 186, 138))
        Next
        Dim Cmd As New SqlCommand("select Oper_Code,OperName from Operator where OperName=@OperName and OperPass=@OperPass and isnull(de,'')<>'Y' and isnull(Active,'')<>'N'", MainCon)
        Cmd.Parameters.AddWithValue("@OperName", Trim(OperName)) : Cmd.Parameters.AddWithValue("@OperPass", Stored)
        Reopen(MainCon)
        Dim Name As String
        Using Rd As SqlDataReader = Cmd.ExecuteReader
            If Not Rd.Read Then Return False
            UserCode = Rd("Oper_Code") & "" : Name = Rd("OperName") & ""
        End Using
        MainForm.lblusercode.Text = UserCode : MainForm.LBLUSERNAME.Text = Name
        Return True
    End Function

    ''' <summary>Closes the connection if it is open (a reader left open on it closes with it) and opens it.</summary>
    Public Sub Reopen(ByVal Con As SqlConnection)
        If Con.State <> ConnectionState.Closed Then Con.Close()
        Con.Open()
    End Sub

    ''' <summary>Runs a query on the connection, which it (re)opens first; a reader left open on it is
    ''' closed with it. The connection stays open after the reader closes.</summary>
    Public Function SKDATA(ByVal Sql As String, ByVal Con As SqlConnection) As SqlDataReader
        Reopen(Con)
        Dim Cmd As New SqlCommand(Sql, Con)
        Cmd.CommandTimeout = Val(SqlTimeOut)
        Return Cmd.ExecuteReader()
    End Function

    ''' <summary>Runs a statement on the (re)opened connection; False when it fails.</summary>
    Public Function SKCREATE(ByVal Sql As String, ByVal Con As SqlConnection) As Boolean
        Try
            Reopen(Con)
            Dim Cmd As New SqlCommand(Sql, Con)
            Cmd.CommandTimeout = Val(SqlTimeOut)
            Cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Drops the table from the connection's database if it is there.</summary>
    Public Sub SKCLEAR(ByVal TableName As String, ByVal Con As SqlConnection)
        Reopen(Con)
        Dim Cmd As New SqlCommand("select count(*) from sysobjects where name=@Name and xtype='U'", Con)
        Cmd.Parameters.AddWithValue("@Name", Trim(TableName))
        If Val(Cmd.ExecuteScalar & "") > 0 Then
            Cmd = New SqlCommand("drop table " & Trim(TableName), Con) : Cmd.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>The first value of a query with parameters, on a connection of its own to the main database.</summary>
    Private Function MainScalar(ByVal Sql As String, ByVal ParamArray Params() As SqlParameter) As Object
        Using Con As New SqlConnection(MainStr)
            Con.Open()
            Dim Cmd As New SqlCommand(Sql, Con)
            Cmd.Parameters.AddRange(Params)
            Return Cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>One column (ParamLong, ParamText, ParamDouble ...) of a ParamControl row of the main
    ''' database; "" when the row or the value is missing.</summary>
    Public Function SKPARAMCONTROL(ByVal ParamCode As String, ByVal Column As String) As String
        Return MainScalar("select " & Column & " from ParamControl where ParamCode=@ParamCode", New SqlParameter("@ParamCode", ParamCode)) & ""
    End Function

    ''' <summary>The table's columns as a comma list, in table order; N=1 leaves out the identity column.</summary>
    Public Function FetchCol(ByVal Table As String, ByVal S As String, ByVal Con As SqlConnection, ByVal N As Integer) As String
        Dim Cols As New List(Of String)
        Using Rd As SqlDataReader = SKDATA("select * from " & Table & " where 1=2", Con)
            For Each Col As DataRow In Rd.GetSchemaTable.Rows
                If N <> 1 OrElse Not CBool(Col("IsAutoIncrement")) Then Cols.Add(Col("ColumnName"))
            Next
        End Using
        Return String.Join(",", Cols)
    End Function

    ''' <summary>The day's bullion rate (BullionRate of the main database) of the metal, "G" gold or
    ''' "S" silver, at the purity; 0 when that day has none.</summary>
    Public Function bullion(ByVal DateText As String, ByVal Purity As Double, ByVal Metal As String) As Double
        Return Val(MainScalar("select top 1 Rate from BullionRate where RDate=@RDate and Metal=@Metal and Purity=@Purity",
                              New SqlParameter("@RDate", CDate(DateText)), New SqlParameter("@Metal", Metal), New SqlParameter("@Purity", Purity)) & "")
    End Function

    ''' <summary>True when the operator holds the access right: the right's column of Operator is 'Y'.</summary>
    Public Function SKAccess(ByVal Right As String, ByVal OperCode As Double) As Boolean
        Return UCase(Trim(MainScalar("select isnull(" & Right & ",'') from Operator where Oper_Code=@Code", New SqlParameter("@Code", OperCode)) & "")) = "Y"
    End Function

    ' List helpers: items are "Name`Code" with the name padded, so the code sits out of sight; the
    ' extra entry comes first. Each returns the control it was given.
    Private Function ListItems(ByVal Sql As String, ByVal Con As SqlConnection, ByVal Extra As String, ByVal Coded As Boolean) As List(Of String)
        Dim Items As New List(Of String)
        If Extra <> "" Then Items.Add(Extra)
        Using Rd As SqlDataReader = SKDATA(Sql, Con)
            While Rd.Read
                If Coded And Rd.FieldCount > 1 Then
                    Items.Add(LSet(Rd(0) & "", 100) & "`" & Rd(1))
                Else
                    Items.Add(Rd(0) & "")
                End If
            End While
        End Using
        Return Items
    End Function

    Public Function FillComboBox(ByVal Cbo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal Extra As String) As ComboBox
        Cbo.Items.Clear() : Cbo.Items.AddRange(ListItems(Sql, Con, Extra, True).ToArray)
        Return Cbo
    End Function

    Public Function FillComboBox1(ByVal Cbo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, Optional ByVal Extra As String = "", Optional ByVal N As Integer = 1) As ComboBox
        Return FillComboBox(Cbo, Sql, Con, Extra)
    End Function

    Public Function FillComboBoxNormal(ByVal Cbo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal Extra As String) As ComboBox
        Cbo.Items.Clear() : Cbo.Items.AddRange(ListItems(Sql, Con, Extra, False).ToArray)
        Return Cbo
    End Function

    Public Function FillCheckedListBox(ByVal Lst As CheckedListBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal Extra As String) As CheckedListBox
        Lst.Items.Clear() : Lst.Items.AddRange(ListItems(Sql, Con, Extra, True).ToArray)
        Return Lst
    End Function

    Public Function FillListView(ByVal Lv As ListView, ByVal ColWidth As Integer, ByVal Sql As String, ByVal Con As SqlConnection, ByVal Extra As String) As ListView
        Lv.Items.Clear() : Lv.Columns.Clear() : Lv.View = View.Details : Lv.CheckBoxes = True
        Lv.Columns.Add("Name", ColWidth)
        For Each S As String In ListItems(Sql, Con, IIf(Extra = "", "", Extra & "`0"), True)
            Lv.Items.Add(S)
        Next
        Return Lv
    End Function

    Public Function AreaBox(ByVal Cbo As ComboBox) As ComboBox
        Return ParamsBox(Cbo, "Area")
    End Function

    Public Function CityBox(ByVal Cbo As ComboBox) As ComboBox
        Return ParamsBox(Cbo, "City")
    End Function

    ''' <summary>Colours the control that gains (1) or loses (0, 2) the focus.</summary>
    Public Sub BackColorSk(ByVal Ctl As Object, Optional ByVal Pattern As Integer = 0)
        Ctl.BackColor = IIf(Pattern = 1, Color.Aqua, IIf(Pattern = 2, Color.Transparent, Color.White))
    End Sub

    ''' <summary>Sets the message globals for FrmMsgBox; the caller then shows it.</summary>
    Public Sub SKMsgBox(ByVal Message As String, ByVal Input As String, ByVal Focus As String, ByVal Show As String, ByVal Ret As String, ByVal Title As String)
        MsgMessage = Message : FrmMsgBox.TxtInput.Text = Input : MsgFocus = Focus : MsgShow = Show : MsgReturn = Ret : MsgTitle = Title
    End Sub

    ''' <summary>A masked "dd-MM-yyyy" date; on success chkdate holds it.</summary>
    Public Function SKDate(ByVal Text As String) As Boolean
        Return Date.TryParseExact(Trim(Text), "dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, chkdate)
    End Function

    ''' <summary>A "dd/MM/yyyy" date as the grids write it, whatever the machine's culture; sets chkdate.</summary>
    Public Function SKDateMachineNew(ByVal Text As String) As Boolean
        Return Date.TryParseExact(Trim(Text), {"dd/MM/yyyy", "d/M/yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, chkdate)
    End Function
End Module
