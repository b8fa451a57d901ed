Imports System.Data.SqlClient

Partial Public Class FrmConversion
    Inherits Form

    ''' <summary>
    ''' Converts one financial year's cash bills from the old billing database into the Sales and
    ''' Collection tables. All writes go through two transactions, one on the main connection and
    ''' one on the transaction connection. Any runtime error jumps to m1, which rolls both back;
    ''' reaching m1 without an error commits both.
    ''' </summary>
    Private Sub JewelConversion()
        ' eAP_DS is the adapter that loads the selected source bills into eAP_dt in a single Fill.
        ' Every later per-bill step reads its header fields from that in-memory table, never from
        ' a live reader on the source connection.
        Dim eAP_DS As SqlDataAdapter
        Dim I As Integer
        ' J is the per-bill balance that the collection rows build up. Sales amount and sales tax
        ' raise it, and every tender and deduction lowers it. What remains is compared with the
        ' bill's cash_amount and becomes the Amount of the cash row.
        Dim J As Double
        ' CashCode comes from the CASHCODE parameter and becomes the CusCode of each cash
        ' collection row. The checks below make sure it is not 0 before anything is opened.
        Dim CashCode As Double
        Dim P As String
        Dim eAP_CB As SqlCommandBuilder
        ' SrystaConnection reads the source bills and their detail lines. It is opened with its
        ' own connection string and never joins sTrans or sTranst, so this method only reads from
        ' the source database and never writes to it.
        Dim SrystaConnection As SqlConnection
        ' PurVal and SaleVal hold the summed sales line amounts and sales line tax of the current
        ' bill, whatever their names suggest, and x holds the summed purchase line totals.
        ' cardcode and shcode are fixed CusCode values used on collection rows.
        Dim cardcode, PurVal, SaleVal, x, Z, shcode As Double
        ' sharerete, gramrate and chitsh are further fixed CusCode values for collection rows.
        ' shareadd and shareamt are scratch values reused by every collection row: the CusCode and
        ' the Amount of the row being built.
        Dim sharerete, gramrate, shareamt, chitsh, shareadd As Double
        Dim srcuscode As Double
        ' savecude holds the current bill's number and becomes RecIssNo and part of BillNo. As a
        ' Long it keeps rounded values of Val of the source Bill_No.
        Dim savecude As Long
        ' sararte and saramt total the current bill's return amounts and return tax. sarate is
        ' only written as LessWeight on collection rows and is zeroed before each one, so that
        ' column always holds 0.00 there.
        Dim sarate, sararte, saramt As Double, shar As Double
        ' SavingsCode comes from the SAVINGSCLOSINGCODE parameter. It is the CusCode of the
        ' savings-scheme collection row written for bills that carry a chit_amount.
        Dim sln As Integer, SavingsCode As Double
        ' sllsz, ssh and sharew feed the Weight, NetWeight and PureWeight columns of collection
        ' rows. They are set to 0 before each row and not changed afterwards, so those columns
        ' always hold 0.00.
        Dim sllsz, ssh, sharew As Double
        ' pcs feeds the Pieces column of collection rows and, like the weights, stays 0, which is
        ' written as 0.0.
        Dim pcs As Integer
        ' shflag is the flag text and shrec the RecIss text of the collection row being built.
        ' They are trimmed, and the flag upper-cased, only as they are placed into the SQL.
        Dim shflag, shrec As String
        '*********chittydetails
        Dim cnt As Long
        ' Both codes must be non-zero. A missing or zero value stops the run before any connection
        ' is opened.
        SavingsCode = Val(conset.SKPARAMCONTROL("SAVINGSCLOSINGCODE", "ParamLong"))
        ' Because the parameter passes through Val, text that does not start with a number, such
        ' as a blank or 'abc', gives 0 and is refused here. Text such as '12x' gives 12 and is
        ' accepted.
        If Val(SavingsCode) = 0 Then
            MsgBox("Please Set SAVINGSCLOSINGCODE in ParamControl")
            Exit Sub
        End If
        ' The same rule applies as for SavingsCode: the run stops with a message, and since no
        ' connection has been opened yet there is nothing to close.
        CashCode = Val(conset.SKPARAMCONTROL("CASHCODE", "ParamLong"))
        If Val(CashCode) = 0 Then
            MsgBox("Please Set CASHCODE in ParamControl")
            Exit Sub
        End If
        ' These codes are written as CusCode on the collection rows below.
        shcode = 2968.00004
        srcuscode = 2969.00004
        sharerete = 2970.00004
        gramrate = 2971.00004
        shareamt = 2972.00004
        chitsh = 2973.00004
        cardcode = 2974.00004

        ' These start values matter only until the first bill. The per-bill block zeroes the same
        ' variables again before each bill's lines are read.
        PurVal = 0
        SaleVal = 0
        x = 0
        Z = 0
        sararte = 0
        saramt = 0
        J = 0
        cond = 0
        ' From here on, any runtime error jumps to m1.
        On Error GoTo m1

        ' msyscon points at the main database and Trnscon at the transaction database. Both are
        ' opened after the error handler is armed. A failed Open therefore jumps to m1 while the
        ' transactions are still Nothing, and only the message and the closes run.
        Dim msyscon As New SqlConnection(conset.MainStr)
        Dim Trnscon As New SqlConnection(conset.TranStr)
        msyscon.Open()
        Trnscon.Open()
        ' shar starts at 1 so that numbering still has a defined base when Bcontrol has no row or
        ' a null RefNo.
        savecude = 1
        shar = 1
        ' YearControl starts blank and Bcontrol may fill it. The assignment just before the bill
        ' loop replaces it in every case.
        Dim YearControl As String = ""
        ' This first read goes through conset.TranCon, not through Trnscon. No transaction of this
        ' method exists yet when it runs.
        Dim SDR As SqlDataReader = conset.SKDATA("Select * from BControl", conset.TranCon)
        If SDR.Read Then
            ' In VB, Is and = have equal precedence and bind left to right, so this reads as
            ' (RefNo Is DBNull.Value) = False, meaning RefNo is not null. With RefNo 500, shar
            ' becomes 501 here.
            If SDR.Item("RefNo") Is DBNull.Value = False Then shar = SDR.Item("RefNo") + 1
            ' Appending "" turns a DBNull into an empty string before the test, so a null and a
            ' blank YearControl both give "". IIf evaluates both branches, and neither branch here
            ' has side effects.
            YearControl = IIf(SDR.Item("YearControl") & "" = "", "", SDR.Item("YearControl"))
        End If
        ' The IsClosed guard skips the Close when the reader is already closed.
        If SDR.IsClosed = False Then SDR.Close()
        ' mcmd and scmd are created here and reused for every later statement with new
        ' CommandText. Each reader is closed at once so its connection is free for the next
        ' command.
        Dim mcmd As New SqlCommand("Select * from sysobjects", msyscon)
        SDR = mcmd.ExecuteReader
        If SDR.IsClosed = False Then SDR.Close()
        Dim scmd As New SqlCommand("select * from sysobjects", Trnscon)
        Dim STDR As SqlDataReader = scmd.ExecuteReader
        If STDR.IsClosed = False Then STDR.Close()
        ' YY counts how many times Bcontrol came back with no row. It drives the prompt below,
        ' which is the only way out of the wait other than a row appearing.
        Dim YY As Integer = 0
' Control returns here both for ordinary retries below 1000 and after the user answers Yes at the
' prompt.
StLop1:
        ' This loops until Bcontrol returns a row. After 1000 empty reads it asks the user. YY is
        ' never reset, so every further empty read asks again.
        SDR = conset.SKDATA("Select * from BControl ", conset.TranCon)
        If SDR.Read Then
            ' This second read overwrites the RefNo + 1 from above with RefNo itself. Each bill
            ' then increments shar before use, so with RefNo 500 the bills get 501, 502, and so
            ' on. The final Bcontrol update stores the last one used.
            If SDR.Item("RefNo") Is DBNull.Value = False Then shar = SDR.Item("RefNo")
            YearControl = IIf(SDR.Item("YearControl") & "" = "", "", SDR.Item("YearControl"))
            ' The reader is closed in both branches before control moves on or jumps back, so each
            ' new SKDATA call starts with conset.TranCon free.
            If SDR.IsClosed = False Then SDR.Close()
        Else
            If SDR.IsClosed = False Then SDR.Close()
            YY = YY + 1
            ' Below 1000 the loop re-queries at once with no pause, so the first prompt appears
            ' only after 1000 back-to-back queries.
            If YY >= 1000 Then
                ' AYY is a String, so the MsgBoxResult is stored as its number text and compared
                ' numerically on the next test.
                Dim AYY As String = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                ' MsgBox returns 6 for Yes, which retries. Any other answer abandons the run.
                If AYY = 6 Then
                    GoTo StLop1
                Else
                    ' Choosing No closes both connections and leaves without reaching m1. No
                    ' transaction has begun yet, so nothing needs rolling back and Bcontrol is
                    ' left as it was.
                    MsgBox("Sorry this Record Not Save")
                    msyscon.Close()
                    Trnscon.Close()
                    Exit Sub
                End If
            End If
            ' For YY under 1000 this is the only way onward, so the method keeps querying until
            ' Bcontrol returns a row.
            GoTo StLop1
        End If

        P = ""
        I = 1
        sln = 8


        ' max(CusCode) returns one row even when Code is empty, holding a null value. The null
        ' check then leaves CUST_COD at 0.
        Dim CUST_COD As Double = 0
        ' The connection is created without a connection string. It receives one just before it is
        ' opened, after both transactions have begun.
        SrystaConnection = New SqlConnection
        Dim SCON As String = conset.MainStr
        ' This read goes through conset.MainCon, not msyscon, and its reader is closed before the
        ' transactions begin.
        SDR = conset.SKDATA("Select max(CusCode) CusCode from Code ", conset.MainCon)
        If SDR.Read Then
            If Not SDR.Item("CusCode") Is DBNull.Value Then CUST_COD = SDR.Item("CusCode")
        End If
        If SDR.IsClosed = False Then SDR.Close()

        ' The transactions start only after the Bcontrol row has been found, so a run abandoned at
        ' the prompt leaves nothing open. From here on, an error at any statement rolls back both
        ' transactions.
        Dim sTrans As SqlTransaction = msyscon.BeginTransaction
        ' sTranst is begun second. At m1 it is the one rolled back or committed first.
        Dim sTranst As SqlTransaction = Trnscon.BeginTransaction
        cond = 1
        ' SqlClient rejects a command on a connection with a pending transaction unless the
        ' command carries that transaction. mcmd and scmd must therefore be attached before they
        ' run anything.
        mcmd.Transaction = sTrans
        scmd.Transaction = sTranst
        ' The update runs inside sTranst, so the lock flag and the row lock on Bcontrol stay in
        ' place until the final commit or rollback.
        scmd.CommandText = "Update Bcontrol set Lok='Y'"
        ' Every later statement on scmd, including each Sales and Collection insert, runs in this
        ' same transaction. The Lok flag and all converted rows are therefore committed or rolled
        ' back together.
        scmd.ExecuteNonQuery()
        ' Setting cuscode to itself changes no data. It makes sTrans take update locks on Code
        ' rows in the main database, held until the transaction ends.
        mcmd.CommandText = "update Code set cuscode=cuscode"
        mcmd.ExecuteNonQuery()
        ' The catalog named here is the one the detail queries address by three-part name
        ' (JewelCare1.Dbo...). The two must agree if the source database changes.
        SCON = "Data Source=dbserver.example;Initial Catalog=JewelCare1;Persist Security Info=True;User ID=sa;Password=" & conset.pass & ""
        ' A timeout is added only when SqlTimeOut is numeric and above 0. For example "30" appends
        ' ";Connect Timeout=30", while a blank or "0" appends nothing and the provider default
        ' applies.
        SCON = SCON & IIf(Val(conset.SqlTimeOut) > 0, ";Connect Timeout=" & Val(conset.SqlTimeOut) & "", "")
        ' A State of 0 is ConnectionState.Closed, so Close is called only on a connection that is
        ' not closed.
        If SrystaConnection.State <> 0 Then SrystaConnection.Close()
        SrystaConnection.ConnectionString = SCON
        ' The source connection is opened after Lok='Y' has been set. If the Open fails, m1 rolls
        ' back that update along with the Code lock.
        SrystaConnection.Open()
        eAP_CB = New SqlCommandBuilder
        eAP_DS = New SqlDataAdapter
        Dim eAP_dt As New DataTable
        eAP_dt = New DataTable
        ' Only cash bills ('C') of year '17-18' are read. The order by date then bill number fixes
        ' the order in which RefNo values are handed out.
        eAP_DS = New SqlDataAdapter("select * from sales where fin_year='17-18' and Bill_Type='C' order by bill_date,Bill_no ", SrystaConnection)
        eAP_CB = New SqlCommandBuilder(eAP_DS)
        ' The whole result is loaded into memory before the loop, so the same connection is free
        ' for the detail queries issued per bill.
        eAP_DS.Fill(eAP_dt)
        ' R is the row index into eAP_dt for the loop below, starting at the first loaded bill.
        R = 0

        ' This replaces the YearControl read from Bcontrol. As a String it becomes "2017", which
        ' goes into every BillNo and the YearControl column.
        YearControl = 2017
        ' savecude is cleared here and set again from each bill's Bill_No before any row uses it.
        savecude = 0
        ' Rows.Count is read on every pass, but eAP_dt is not changed inside the loop, so the
        ' bound stays at the number of bills loaded.
        While R < eAP_dt.Rows.Count
            ' Val of a null or blank field is 0. Bills with no numeric Bill_No or Sales_Code are
            ' skipped entirely, but R still advances.
            If Val(eAP_dt.Rows(R)("Bill_No") & "") <> 0 And Val(eAP_dt.Rows(R)("Sales_Code") & "") <> 0 Then
                ' These per-bill totals must be reset here, or amounts from the previous bill
                ' would carry into this bill's collection rows and tally.
                PurVal = 0
                SaleVal = 0
                x = 0
                Z = 0
                sararte = 0
                saramt = 0
                J = 0
                ' shar is raised once per bill, so every row of the bill shares one RefNo.
                shar = shar + 1
                ' The bill number is used as both RecIssNo (savecude) and SerNo (cnt).
                savecude = Val(eAP_dt.Rows(R)("Bill_No") & "")
                cnt = Val(eAP_dt.Rows(R)("Bill_No") & "")
                '********sales details
                SDR = conset.SKDATA("Select * from JewelCare1.Dbo.Sales_Det with (nolock) where Sales_Code=" & Val(eAP_dt.Rows(R)("Sales_Code") & ""), SrystaConnection)
                ' Each Sales_Det row becomes one Sales row. A bill with no detail rows writes no
                ' sales lines, but it can still write collection rows from its header amounts.
                While SDR.Read
                    StrColumn = "CusCode,"
                    ' Item rows carry CusCode 0. Only collection rows use the account codes set at
                    ' the start.
                    StrInsert = "0,"
                    StrColumn = StrColumn + "RDate,"
                    ' "dd/MMM/yyyy" takes the month abbreviation from the current culture. For
                    ' example 05/Apr/2017 under an English culture.
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "EstDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillNo,"
                    ' The bill number is built as "ONCONVE" + bill + "-" + YearControl + "1". For
                    ' example bill 45 in 2017 gives 'ONCONVE45-20171'. All Sales and Collection
                    ' rows of one bill share this value.
                    StrInsert = StrInsert & "'ONCONVE" & Val(savecude) & "-" & YearControl & "1',"
                    StrColumn = StrColumn + "TagNo,"
                    ' TagNo takes the numeric value of the barcode: Val gives 0 for a code
                    ' starting with a letter, and 123 for "123A". TagId keeps the full text.
                    StrInsert = StrInsert & Val(SDR.Item("BarCode_Code") & "") & ","

                    ' The Home column is added only when the barcode is blank. Column names and
                    ' values are always appended in pairs, so the two lists stay aligned whichever
                    ' branch runs.
                    If Trim(SDR.Item("BarCode_Code") & "") = "" Then
                        StrColumn = StrColumn + "Home,"
                        StrInsert = StrInsert & "'H',"
                    End If
                    StrColumn = StrColumn + "Weight,"
                    ' Format with "0.00" rounds to two decimals, so a gross weight of 10.456 is
                    ' written as 10.46.
                    StrInsert = StrInsert & Format(Val(SDR.Item("Gross_Weight") & ""), "0.00") & ","
                    StrColumn = StrColumn + "LessWeight,"
                    ' LessWeight is gross minus net. For example 10.50 - 9.80 = 0.70.
                    StrInsert = StrInsert & Format(Val(SDR.Item("Gross_Weight") & "") - Val(SDR.Item("Net_Weight") & ""), "0.00") & ","
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Net_Weight") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Pieces,"
                    ' Pieces uses one decimal, so a Qty of 3 is written as 3.0. TagPieces repeats
                    ' the same value.
                    StrInsert = StrInsert & Format(Val(SDR.Item("Qty") & ""), "0.0") & ","
                    StrColumn = StrColumn + "Wastage,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn + "Makcharge,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn + "HM,"
                    ' HM is the number of hallmarks times the charge. For example 2 x 25 = 50.00.
                    ' HMpcs keeps the per-piece charge.
                    StrInsert = StrInsert & Format(Val(SDR.Item("hm_nos") & "") * Val(SDR.Item("hm_charges") & ""), "0.00") & ","
                    StrColumn = StrColumn + "SubCode,"
                    ' SubCode takes the source Product_code. The update after the loop uses it to
                    ' look up ProCode in subproduct.
                    StrInsert = StrInsert & Val(SDR.Item("Product_code") & "") & ","
                    StrColumn = StrColumn + "StoneLine,"
                    ' StoneLine keeps the source line number Sno, so each Sales row can be traced
                    ' back to its source detail line.
                    StrInsert = StrInsert & Val(SDR.Item("Sno") & "") & ","
                    StrColumn = StrColumn + "SalesMan,"
                    ' SalesMan comes from the bill header's Staff_Code, so every line of a bill
                    ' gets the same salesman.
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Staff_Code") & "") & ","
                    StrColumn = StrColumn + "MCfix,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn + "MCgm,"
                    ' MCgm and MCpcs carry the source per-gram and per-piece making charges, while
                    ' MCfix and MCper stay 0.
                    StrInsert = StrInsert & Format(Val(SDR.Item("pgm_mc") & ""), "0.00") & ","
                    StrColumn = StrColumn + "MCpcs,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Piece_mc") & ""), "0.00") & ","
                    StrColumn = StrColumn + "MCper,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "HMfix,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "HMgm,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "HMpcs,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("hm_charges") & ""), "0.00") & ","
                    StrColumn = StrColumn + "HMper,"
                    StrInsert = StrInsert + "0,"

                    StrColumn = StrColumn + "Wasfix,"
                    ' Wasfix and Wasper carry the source fixed wastage and wastage percentage,
                    ' while Wasgm and Waspcs stay 0.
                    StrInsert = StrInsert & Format(Val(SDR.Item("fixed_wastage") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Wasgm,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Waspcs,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Wasper,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("wastage_per") & ""), "0.00") & ","
                    StrColumn = StrColumn + "StoneWt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "DiamondWt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "StoneAmt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "DiamondAmt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "TagId,"
                    ' @TagId is a placeholder. The barcode text travels as a parameter value, so
                    ' quotes inside it need no escaping in the SQL text.
                    StrInsert = StrInsert & "@TagId,"
                    ' AddWithValue adds @TagId on every detail row. It must be cleared after the
                    ' insert, or the next row would add the same parameter name a second time.
                    scmd.Parameters.AddWithValue("@TagId", Trim(SDR.Item("Barcode_code") & ""))
                    StrColumn = StrColumn + "BillType,"
                    ' BillType marks the kind of row: 'SA' for sales lines, 'SR' for return lines
                    ' and 'PU' for purchase lines, all in the same Sales table.
                    StrInsert = StrInsert + "'SA',"
                    StrColumn = StrColumn + "OpenCloseSet,"
                    StrInsert = StrInsert + "'',"
                    StrColumn = StrColumn + "DiaWt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "StnWt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "DiaWtCt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "StnWtCt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "DiaWtGm,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "StnWtGm,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Purity,"
                    ' Purity is fixed at 91.6 for sales rows, and PureWeight is net weight x
                    ' 0.916. For example net 10.00 gives 9.16.
                    StrInsert = StrInsert + "91.6" & ","
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Net_weight") & "") * 0.916, "0.00") & ","
                    StrColumn = StrColumn + "SalesCode,"
                    ' SalesCode holds the source Sales_Code and STaxCode holds the source
                    ' Purc_Code, linking each row to both source headers.
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Sales_Code") & "") & ","
                    StrColumn = StrColumn + "STaxCode,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Purc_Code") & "") & ","
                    StrColumn = StrColumn + "DealerTagID,"
                    StrInsert = StrInsert + "'',"
                    StrColumn = StrColumn + "Remarks,"
                    StrInsert = StrInsert + "'',"
                    StrColumn = StrColumn + "TagPieces,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Qty") & ""), "0.0") & ","
                    StrColumn = StrColumn + "TagGrsweight,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Gross_Weight") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Tagnetweight,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Net_Weight") & ""), "0.00") & ","
                    StrColumn = StrColumn + "TagRateid,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "TagDiaWt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "TagDiamondAmt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "TagStnWt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "TagStoneAmt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "TagDiamondPcs,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "TagStonePcs,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "DiamondPcs,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "StonePcs,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Maker,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Certificate,"
                    StrInsert = StrInsert + "'',"
                    StrColumn = StrColumn + "PC,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Discount,"
                    ' Discount, AmtBeforeDisc, TaxBeforeDisc and TotalBeforeDisc are written
                    ' through Val without Format, so 1234.5 goes in as 1234.5 rather than 1234.50.
                    ' TotalBeforeDisc repeats Amount, not Amount plus tax.
                    StrInsert = StrInsert & Val(SDR.Item("Discount") & "") & ","
                    StrColumn = StrColumn + "AmtBeforeDisc,"
                    StrInsert = StrInsert & Val(SDR.Item("Amount") & "") & ","
                    StrColumn = StrColumn + "TaxBeforeDisc,"
                    StrInsert = StrInsert & Val(SDR.Item("Tax_amount") & "") & ","
                    StrColumn = StrColumn + "TotalBeforeDisc,"
                    StrInsert = StrInsert & Val(SDR.Item("Amount") & "") & ","
                    StrColumn = StrColumn + "Rate,"
                    ' The source Rate is written three times, as Rate, Grate and Srate.
                    StrInsert = StrInsert & Format(Val(SDR.Item("Rate") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Others,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Amount,"
                    ' Amount is built from sales_Amount, the same field summed into PurVal after
                    ' the insert. The 'S' collection row therefore tracks these line amounts.
                    StrInsert = StrInsert & Format(Val(SDR.Item("sales_Amount") & ""), "0.00") & ","
                    StrColumn = StrColumn + "TaxPer,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("tax_per") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Tax,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Tax_amount") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Total,"
                    ' Total is copied from the source total_amount; it is not recomputed from
                    ' Amount and Tax.
                    StrInsert = StrInsert & Format(Val(SDR.Item("total_amount") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Grate,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Rate") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Srate,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Rate") & ""), "0.00") & ","
                    StrColumn = StrColumn + "SEstNo,"
                    ' SEstNo holds Sales_Code here and on return rows.
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Sales_Code") & "") & ","
                    StrColumn = StrColumn + "RefNo,"
                    ' RefNo is the same shar value for every Sales and Collection row of a bill,
                    ' which ties them together.
                    StrInsert = StrInsert & shar & ","
                    StrColumn = StrColumn + "TCusCode,"
                    ' In VB "+" binds tighter than "&", so the 0.10001 is added numerically before
                    ' concatenation. For example cust_Code 125 gives 125.10001. Writing "&
                    ' 0.10001" instead would append text.
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("cust_Code") & "") + 0.10001 & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & savecude & ","
                    StrColumn = StrColumn + "SerNo,"
                    StrInsert = StrInsert & cnt & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Node_Id,"
                    ' Node_Id 'CONV' and CashCounterCode 'CONVE' are fixed on every row this
                    ' method writes. Branch 1, ProjectCode 4 and upStaff 1 are fixed in the same
                    ' way.
                    StrInsert = StrInsert + "'CONV',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert + "'CONVE',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "4,"
                    StrColumn = StrColumn + "upStaff,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "updated,"
                    ' updated stores the bill date, not today's date, while uptime below stores
                    ' the current clock time.
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "uptime,"
                    ' The time is built without zero padding. For example 9:05:07 is written as
                    ' '9:5:7'.
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    ' de 'C' is the value the ProCode update after the loop selects on. Changing
                    ' it here would leave these rows without a ProCode.
                    StrInsert = StrInsert + "'C',"
                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'SALES',"
                    ' RecIss must stay the last column, because it is the only one appended
                    ' without a trailing comma.
                    StrColumn = StrColumn + "RecIss"
                    StrInsert = StrInsert + "'I'"
                    ' The statement is valid only while StrColumn and StrInsert hold the same
                    ' number of entries in the same order.
                    scmd.CommandText = "insert into Sales(" + StrColumn + ") values (" + StrInsert + ")"
                    ' The insert runs on Trnscon inside sTranst. Any SQL error jumps straight to
                    ' m1, which rolls back every bill written so far in this run, not only the
                    ' current one.
                    scmd.ExecuteNonQuery()
                    ' Without this clear, the next detail row would carry two @TagId parameters.
                    scmd.Parameters.Clear()
                    ' PurVal collects the sales line amounts and SaleVal the sales line tax. They
                    ' feed the 'S' and 'T' collection rows and the tally.
                    PurVal = Val(PurVal) + Val(SDR.Item("Sales_Amount") & "")
                    SaleVal = Val(SaleVal) + Val(SDR.Item("tax_amount") & "")
                End While
                ' A SqlConnection without multiple active result sets allows one open reader at a
                ' time. This reader must therefore be closed before the next SKDATA call on
                ' SrystaConnection.
                If SDR.IsClosed = False Then SDR.Close()
                '********sales return
                SDR = conset.SKDATA("Select * from JewelCare1.Dbo.Sales_Det3 with (nolock) where Sales_Code=" & Val(eAP_dt.Rows(R)("Sales_Code") & ""), SrystaConnection)
                While SDR.Read
                    ' Return rows follow the sales row layout, with these differences: TagNo 0, no
                    ' Home or TagId column, HM and HMpcs 0, Amount from Sr_Amount, BillType 'SR'
                    ' and RecIss 'R'.
                    StrColumn = "CusCode,"
                    StrInsert = "0,"
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "EstDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillNo,"
                    StrInsert = StrInsert & "'ONCONVE" & Val(savecude) & "-" & YearControl & "1',"

                    StrColumn = StrColumn + "TagNo,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Gross_Weight") & ""), "0.00") & ","
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Gross_Weight") & "") - Val(SDR.Item("Net_Weight") & ""), "0.00") & ","
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Net_Weight") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Qty") & ""), "0.0") & ","
                    StrColumn = StrColumn + "Wastage,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn + "Makcharge,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn + "HM,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn + "SubCode,"
                    StrInsert = StrInsert & Val(SDR.Item("Product_code") & "") & ","
                    StrColumn = StrColumn + "StoneLine,"
                    StrInsert = StrInsert & Val(SDR.Item("Sno") & "") & ","
                    StrColumn = StrColumn + "SalesMan,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Staff_Code") & "") & ","
                    StrColumn = StrColumn + "MCfix,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn + "MCgm,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("pgm_mc") & ""), "0.00") & ","
                    StrColumn = StrColumn + "MCpcs,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Piece_mc") & ""), "0.00") & ","
                    StrColumn = StrColumn + "MCper,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "HMfix,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "HMgm,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "HMpcs,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "HMper,"
                    StrInsert = StrInsert + "0,"

                    StrColumn = StrColumn + "Wasfix,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("fixed_wastage") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Wasgm,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Waspcs,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Wasper,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("wastage_per") & ""), "0.00") & ","
                    StrColumn = StrColumn + "StoneWt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "DiamondWt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "StoneAmt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "DiamondAmt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "BillType,"
                    StrInsert = StrInsert + "'SR',"
                    StrColumn = StrColumn + "OpenCloseSet,"
                    StrInsert = StrInsert + "'',"
                    StrColumn = StrColumn + "DiaWt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "StnWt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "DiaWtCt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "StnWtCt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "DiaWtGm,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "StnWtGm,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Purity,"
                    StrInsert = StrInsert + "91.6" & ","
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Net_weight") & "") * 0.916, "0.00") & ","
                    StrColumn = StrColumn + "SalesCode,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Sales_Code") & "") & ","
                    StrColumn = StrColumn + "STaxCode,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Purc_Code") & "") & ","
                    StrColumn = StrColumn + "DealerTagID,"
                    StrInsert = StrInsert + "'',"
                    StrColumn = StrColumn + "Remarks,"
                    StrInsert = StrInsert + "'',"
                    StrColumn = StrColumn + "TagPieces,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Qty") & ""), "0.0") & ","
                    StrColumn = StrColumn + "TagGrsweight,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Gross_Weight") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Tagnetweight,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Net_Weight") & ""), "0.00") & ","
                    StrColumn = StrColumn + "TagRateid,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "TagDiaWt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "TagDiamondAmt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "TagStnWt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "TagStoneAmt,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "TagDiamondPcs,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "TagStonePcs,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "DiamondPcs,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "StonePcs,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Maker,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Certificate,"
                    StrInsert = StrInsert + "'',"
                    StrColumn = StrColumn + "PC,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Discount,"
                    StrInsert = StrInsert & Val(SDR.Item("Discount") & "") & ","
                    StrColumn = StrColumn + "AmtBeforeDisc,"
                    StrInsert = StrInsert & Val(SDR.Item("Amount") & "") & ","
                    StrColumn = StrColumn + "TaxBeforeDisc,"
                    StrInsert = StrInsert & Val(SDR.Item("Tax_amount") & "") & ","
                    StrColumn = StrColumn + "TotalBeforeDisc,"
                    StrInsert = StrInsert & Val(SDR.Item("Amount") & "") & ","
                    StrColumn = StrColumn + "Rate,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Rate") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Others,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Amount,"
                    ' Sr_Amount feeds both this Amount and the return total sararte, so the 'SR'
                    ' collection row tracks these values.
                    StrInsert = StrInsert & Format(Val(SDR.Item("Sr_Amount") & ""), "0.00") & ","
                    StrColumn = StrColumn + "TaxPer,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("tax_per") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Tax,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Tax_amount") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Total,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("total_amount") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Grate,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Rate") & ""), "0.00") & ","
                    StrColumn = StrColumn + "Srate,"
                    StrInsert = StrInsert & Format(Val(SDR.Item("Rate") & ""), "0.00") & ","
                    StrColumn = StrColumn + "SEstNo,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Sales_Code") & "") & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert & shar & ","
                    StrColumn = StrColumn + "TCusCode,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("cust_Code") & "") + 0.10001 & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & savecude & ","
                    StrColumn = StrColumn + "SerNo,"
                    StrInsert = StrInsert & cnt & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert + "'CONV',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert + "'CONVE',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "4,"
                    StrColumn = StrColumn + "upStaff,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'C',"
                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'SALES',"
                    StrColumn = StrColumn + "RecIss"
                    ' This reuses scmd with no parameters, because return rows have no TagId
                    ' column.
                    StrInsert = StrInsert + "'R'"
                    scmd.CommandText = "insert into Sales(" + StrColumn + ") values (" + StrInsert + ")"
                    ' This insert carries no parameters, because scmd's parameter list was cleared
                    ' after the last sales line.
                    scmd.ExecuteNonQuery()
                    ' sararte collects return amounts and saramt return tax. Both are subtracted
                    ' from the tally below.
                    sararte = Val(sararte) + Val(SDR.Item("Sr_Amount") & "")
                    saramt = Val(saramt) + Val(SDR.Item("tax_amount") & "")
                End While
                ' This reader is closed for the same reason as the sales detail reader: the
                ' purchase query next reuses SrystaConnection.
                If SDR.IsClosed = False Then SDR.Close()
                ' The query runs for every bill, even when Purc_Code is 0. In that case the reader
                ' is left unread and closed after the block, so both paths free the connection.
                SDR = conset.SKDATA("Select * from JewelCare1.Dbo.Purc_det with (nolock) where Purc_Code=" & Val(eAP_dt.Rows(R)("Purc_Code") & ""), SrystaConnection)
                ' Purchase lines are read only when the bill has a non-zero Purc_Code.
                If Val(eAP_dt.Rows(R)("Purc_Code") & "") <> 0 Then
                    While SDR.Read
                        ' Purchase rows differ from sales rows in several ways. Home is always '',
                        ' ProCode comes from stock_type_code, SubCode is 0, Purity is the line's
                        ' own, and the tax and tag fields are 0.
                        StrColumn = "CusCode,"
                        StrInsert = "0,"
                        StrColumn = StrColumn + "RDate,"
                        StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "BillDate,"
                        StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "EstDate,"
                        StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "BillNo,"
                        StrInsert = StrInsert & "'ONCONVE" & Val(savecude) & "-" & YearControl & "1',"
                        StrColumn = StrColumn + "TagNo,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn + "Home,"
                        StrInsert = StrInsert & "'',"
                        StrColumn = StrColumn + "Weight,"
                        ' Weight comes from the purchase line's Weight column, not from
                        ' Gross_Weight as on sales and return rows.
                        StrInsert = StrInsert & Format(Val(SDR.Item("Weight") & ""), "0.00") & ","
                        StrColumn = StrColumn + "LessWeight,"
                        ' For purchase lines the source Wastage goes into both LessWeight and
                        ' Wastage.
                        StrInsert = StrInsert & Format(Val(SDR.Item("Wastage") & ""), "0.00") & ","
                        StrColumn = StrColumn + "NetWeight,"
                        StrInsert = StrInsert & Format(Val(SDR.Item("Net_Weight") & ""), "0.00") & ","
                        StrColumn = StrColumn + "Pieces,"
                        StrInsert = StrInsert & Format(Val(SDR.Item("Qty") & ""), "0.0") & ","
                        StrColumn = StrColumn + "Wastage,"
                        StrInsert = StrInsert & Format(Val(SDR.Item("Wastage") & ""), "0.00") & ","
                        StrColumn = StrColumn + "Makcharge,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "HM,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "ProCode,"
                        ' The ProCode update after the loop joins on SubCode. This stock_type_code
                        ' is therefore kept unless subproduct has a row with SubCode 0.
                        StrInsert = StrInsert & Val(SDR.Item("stock_type_code") & "") & ","
                        StrColumn = StrColumn + "SubCode,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "StoneLine,"
                        StrInsert = StrInsert & Val(SDR.Item("Sno") & "") & ","
                        StrColumn = StrColumn + "SalesMan,"
                        StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Staff_Code") & "") & ","
                        StrColumn = StrColumn + "MCfix,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "MCgm,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "MCpcs,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "MCper,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "HMfix,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "HMgm,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "HMpcs,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "HMper,"
                        StrInsert = StrInsert + "0,"

                        StrColumn = StrColumn + "Wasfix,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Wasgm,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Waspcs,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Wasper,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "StoneWt,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "DiamondWt,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "StoneAmt,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "DiamondAmt,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "BillType,"
                        StrInsert = StrInsert + "'PU',"
                        StrColumn = StrColumn + "OpenCloseSet,"
                        StrInsert = StrInsert + "'',"
                        StrColumn = StrColumn + "DiaWt,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "StnWt,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "DiaWtCt,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "StnWtCt,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "DiaWtGm,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "StnWtGm,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Purity,"
                        ' Purity is the source value rounded to two decimals, while the PureWeight
                        ' below uses the unrounded value.
                        StrInsert = StrInsert & Format(Val(SDR.Item("Purity") & ""), "0.00") & ","
                        StrColumn = StrColumn + "PureWeight,"
                        ' Purchase pure weight uses the line's own purity. For example net 8.00 at
                        ' purity 75 gives 6.00.
                        StrInsert = StrInsert & Format(Val(SDR.Item("Net_weight") & "") * Val(SDR.Item("Purity") & "") / 100, "0.00") & ","
                        StrColumn = StrColumn + "SalesCode,"
                        StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Sales_Code") & "") & ","
                        StrColumn = StrColumn + "STaxCode,"
                        StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Purc_Code") & "") & ","
                        StrColumn = StrColumn + "DealerTagID,"
                        StrInsert = StrInsert + "'',"
                        StrColumn = StrColumn + "Remarks,"
                        StrInsert = StrInsert + "'',"
                        StrColumn = StrColumn + "TagPieces,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "TagGrsweight,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Tagnetweight,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "TagRateid,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "TagDiaWt,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "TagDiamondAmt,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "TagStnWt,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "TagStoneAmt,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "TagDiamondPcs,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "TagStonePcs,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "DiamondPcs,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "StonePcs,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Maker,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Certificate,"
                        StrInsert = StrInsert + "'',"
                        StrColumn = StrColumn + "PC,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Discount,"
                        ' Discount and TaxBeforeDisc are fixed at 0 for purchase lines, and TaxPer
                        ' and Tax below are 0 as well.
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "AmtBeforeDisc,"
                        StrInsert = StrInsert & Val(SDR.Item("Amount") & "") & ","
                        StrColumn = StrColumn + "TaxBeforeDisc,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "TotalBeforeDisc,"
                        StrInsert = StrInsert & Val(SDR.Item("Amount") & "") & ","
                        StrColumn = StrColumn + "Rate,"
                        StrInsert = StrInsert & Format(Val(SDR.Item("Rate") & ""), "0.00") & ","
                        StrColumn = StrColumn + "Others,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Amount,"
                        ' Amount is the line's Amount, but x below sums total_Amount. The 'P'
                        ' collection row therefore follows the Total column, not this one.
                        StrInsert = StrInsert & Format(Val(SDR.Item("Amount") & ""), "0.00") & ","
                        StrColumn = StrColumn + "TaxPer,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Tax,"
                        StrInsert = StrInsert + "0,"
                        StrColumn = StrColumn + "Total,"
                        StrInsert = StrInsert & Format(Val(SDR.Item("total_amount") & ""), "0.00") & ","
                        StrColumn = StrColumn + "Grate,"
                        StrInsert = StrInsert & Format(Val(SDR.Item("Rate") & ""), "0.00") & ","
                        StrColumn = StrColumn + "Srate,"
                        StrInsert = StrInsert & Format(Val(SDR.Item("Rate") & ""), "0.00") & ","
                        StrColumn = StrColumn + "SEstNo,"
                        ' SEstNo holds Purc_Code for purchase rows, where sales and return rows
                        ' hold Sales_Code.
                        StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Purc_Code") & "") & ","
                        StrColumn = StrColumn + "RefNo,"
                        StrInsert = StrInsert & shar & ","
                        StrColumn = StrColumn + "TCusCode,"
                        StrInsert = StrInsert & Val(eAP_dt.Rows(R)("cust_Code") & "") + 0.10001 & ","
                        StrColumn = StrColumn + "RecIssNo,"
                        StrInsert = StrInsert & savecude & ","
                        StrColumn = StrColumn + "SerNo,"
                        StrInsert = StrInsert & cnt & ","
                        StrColumn = StrColumn + "YearControl,"
                        StrInsert = StrInsert & "'" & YearControl & "',"
                        StrColumn = StrColumn + "Node_Id,"
                        StrInsert = StrInsert + "'CONV',"
                        StrColumn = StrColumn + "CashCounterCode,"
                        StrInsert = StrInsert + "'CONVE',"
                        StrColumn = StrColumn + "Branch,"
                        StrInsert = StrInsert + "1,"
                        StrColumn = StrColumn + "ProjectCode,"
                        StrInsert = StrInsert + "4,"
                        StrColumn = StrColumn + "upStaff,"
                        StrInsert = StrInsert + "1,"
                        StrColumn = StrColumn + "updated,"
                        StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn + "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn + "edi,"
                        StrInsert = StrInsert + "'N',"
                        StrColumn = StrColumn + "de,"
                        StrInsert = StrInsert + "'C',"
                        StrColumn = StrColumn + "EntryPoint,"
                        StrInsert = StrInsert + "'SALES',"
                        StrColumn = StrColumn + "RecIss"
                        ' Purchase rows use RecIss 'R', the same as return rows. BillType 'PU' is
                        ' what tells them apart.
                        StrInsert = StrInsert + "'R'"
                        scmd.CommandText = "insert into Sales(" + StrColumn + ") values (" + StrInsert + ")"
                        scmd.ExecuteNonQuery()
                        ' x collects the purchase totals. They are subtracted from the tally and
                        ' written as the 'P' row.
                        x = Val(x) + Val(SDR.Item("total_Amount") & "")
                    End While
                End If
                If SDR.IsClosed = False Then SDR.Close()
                ' J restarts at 0 here, after all three line types are written, so only the
                ' collection rows below move it.
                J = 0
                ' The sales amount row is written only when the bill's sales lines summed to a
                ' non-zero amount. A bill with only returns or purchases skips it.
                If Val(PurVal) <> 0 Then
                    ' The shared row variables are cleared before each collection row, so weights
                    ' and pieces stay 0 on these rows.
                    shareadd = 0 : shareamt = 0
                    sllsz = 0 : sarate = 0
                    ssh = 0 : sharew = 0
                    pcs = 0 : shflag = ""
                    shrec = ""
                    ' This is the sales amount row: flag 'S', RecIss 'R', added to J.
                    shareadd = Val(shcode) : shareamt = Val(PurVal) : shflag = "S" : shrec = "R"
                    J = Val(J) + Val(shareamt)
                    ' Collection rows use a shorter column list than Sales rows, with no tag,
                    ' stone, making-charge or tax columns. Their CusCode is the account code held
                    ' in shareadd.
                    StrColumn = "CusCode,"
                    ' The value list starts with the bare code and no trailing comma. The next
                    ' RDate line begins its text with ",'" to supply the separator. Keep that
                    ' leading comma if the first column changes.
                    StrInsert = shareadd
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert & ",'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillNo,"
                    StrInsert = StrInsert & "'ONCONVE" & Val(savecude) & "-" & YearControl & "1',"
                    ' Pieces and the four weight columns come from the zeroed scratch variables,
                    ' so they write 0.0 and 0.00.
                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert & Format(Val(pcs), "0.0") & ","
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert & Format(Val(sllsz), "0.00") & ","
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert & Format(Val(sarate), "0.00") & ","
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert & Format(Val(ssh), "0.00") & ","
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert & Format(Val(sharew), "0.00") & ","
                    StrColumn = StrColumn + "Amount,"
                    StrInsert = StrInsert & Format(Val(shareamt), "0.00") & ","
                    StrColumn = StrColumn + "flag,"
                    ' UCase and Trim normalise the flag text, so a value of 's' would be stored as
                    ' 'S'.
                    StrInsert = StrInsert & "'" & UCase(Trim(shflag)) & "',"
                    StrColumn = StrColumn + "TCusCode,"
                    ' TCusCode on every collection row is the bill's customer code plus 0.10001,
                    ' the same value as on the Sales rows.
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("cust_code") & "") + 0.10001 & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert & shar & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & savecude & ","
                    StrColumn = StrColumn + "SerNo,"
                    StrInsert = StrInsert & cnt & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert + "'CONV',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert + "'CONVE',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'C',"
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "4,"
                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'SALES',"
                    StrColumn = StrColumn + "RecIss"
                    StrInsert = StrInsert & "'" & Trim(shrec) & "'"
                    ' Collection inserts also use scmd, so they sit in sTranst with the Sales rows
                    ' and commit or roll back with them.
                    scmd.CommandText = "insert into Collection(" + StrColumn + ") values (" + StrInsert + ")"
                    scmd.ExecuteNonQuery()

                End If
                ' The tax row is written only when the sales lines carried tax. Its CusCode is
                ' gramrate.
                If Val(SaleVal) <> 0 Then
                    shareadd = 0 : shareamt = 0
                    sllsz = 0 : sarate = 0
                    ssh = 0 : sharew = 0
                    pcs = 0 : shflag = ""
                    shrec = ""
                    ' This is the sales tax row: flag 'T', RecIss 'R', added to J.
                    shareadd = Val(gramrate) : shareamt = Val(SaleVal) : shflag = "T" : shrec = "R"
                    J = Val(J) + Val(shareamt)
                    StrColumn = "CusCode,"
                    StrInsert = shareadd
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert & ",'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillNo,"
                    StrInsert = StrInsert & "'ONCONVE" & Val(savecude) & "-" & YearControl & "1',"
                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert & Format(Val(pcs), "0.0") & ","
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert & Format(Val(sllsz), "0.00") & ","
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert & Format(Val(sarate), "0.00") & ","
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert & Format(Val(ssh), "0.00") & ","
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert & Format(Val(sharew), "0.00") & ","
                    StrColumn = StrColumn + "Amount,"
                    StrInsert = StrInsert & Format(Val(shareamt), "0.00") & ","
                    StrColumn = StrColumn + "flag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(shflag)) & "',"
                    StrColumn = StrColumn + "TCusCode,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("cust_code") & "") + 0.10001 & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert & shar & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & savecude & ","
                    StrColumn = StrColumn + "SerNo,"
                    StrInsert = StrInsert & cnt & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert + "'CONV',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert + "'CONVE',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'C',"
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "4,"
                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'SALES',"
                    StrColumn = StrColumn + "RecIss"

                    StrInsert = StrInsert & "'" & Trim(shrec) & "'"
                    scmd.CommandText = "insert into Collection(" + StrColumn + ") values (" + StrInsert + ")"
                    scmd.ExecuteNonQuery()
                End If

                ' The card row is written only when the header's card_amount is non-zero. It is
                ' the first of the rows that lower J.
                If Val(eAP_dt.Rows(R)("card_amount") & "") <> 0 Then
                    shareadd = 0 : shareamt = 0
                    sllsz = 0 : sarate = 0
                    ssh = 0 : sharew = 0
                    pcs = 0 : shflag = ""
                    shrec = ""
                    ' This is the card row: flag 'R', RecIss 'I', subtracted from J. The card
                    ' number and code are passed as parameters.
                    shareadd = cardcode : shareamt = Val(eAP_dt.Rows(R)("card_amount") & "") : shflag = "R" : shrec = "I"
                    J = Val(J) - Val(shareamt)
                    StrColumn = "CusCode,"
                    StrInsert = shareadd
                    StrColumn = StrColumn + "RDate,"
                    ' As in every collection row, the RDate value starts with a comma, because the
                    ' value list began with the bare code.
                    StrInsert = StrInsert & ",'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillNo,"
                    StrInsert = StrInsert & "'ONCONVE" & Val(savecude) & "-" & YearControl & "1',"
                    ' CHQDate takes the bill date.
                    StrColumn = StrColumn + "CHQDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "CHQNO,"
                    StrInsert = StrInsert & "@ChqNo,"
                    ' @ChqNo and @Remarks are cleared after this insert. Later inserts on scmd in
                    ' the same bill must not be left carrying them.
                    scmd.Parameters.AddWithValue("@ChqNo", Trim(eAP_dt.Rows(R)("cc_no") & ""))
                    StrColumn = StrColumn + "REMARKS,"
                    StrInsert = StrInsert & "@Remarks,"
                    ' REMARKS takes cc_code through @Remarks, and CHQNO takes cc_no through
                    ' @ChqNo. Both go in as trimmed text parameters.
                    scmd.Parameters.AddWithValue("@Remarks", Trim(eAP_dt.Rows(R)("cc_code") & ""))

                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert & Format(Val(pcs), "0.0") & ","
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert & Format(Val(sllsz), "0.00") & ","
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert & Format(Val(sarate), "0.00") & ","
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert & Format(Val(ssh), "0.00") & ","
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert & Format(Val(sharew), "0.00") & ","
                    StrColumn = StrColumn + "Amount,"
                    StrInsert = StrInsert & Format(Val(shareamt), "0.00") & ","
                    StrColumn = StrColumn + "flag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(shflag)) & "',"
                    StrColumn = StrColumn + "TCusCode,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("cust_code") & "") + 0.10001 & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert & shar & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & savecude & ","
                    StrColumn = StrColumn + "SerNo,"
                    StrInsert = StrInsert & cnt & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert + "'CONV',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert + "'CONVE',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'C',"
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "4,"
                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'SALES',"
                    StrColumn = StrColumn + "RecIss"
                    StrInsert = StrInsert & "'" & shrec & "'"
                    scmd.CommandText = "insert into Collection(" + StrColumn + ") values (" + StrInsert + ")"
                    scmd.ExecuteNonQuery()
                    scmd.Parameters.Clear()
                End If
                ' The savings-scheme row is written only when chit_amount is non-zero.
                If Val(eAP_dt.Rows(R)("chit_amount") & "") <> 0 Then
                    shareadd = 0 : shareamt = 0
                    sllsz = 0 : sarate = 0
                    ssh = 0 : sharew = 0
                    pcs = 0 : shflag = ""
                    shrec = ""
                    ' This is the savings-scheme row under SAVINGSCLOSINGCODE: flag 'CH', RecIss
                    ' 'I', with the closing number as SlipNo.
                    shareadd = Val(SavingsCode) : shareamt = Val(eAP_dt.Rows(R)("chit_amount") & "") : shflag = "CH" : shrec = "I"
                    J = Val(J) - Val(shareamt)
                    StrColumn = "CusCode,"
                    StrInsert = shareadd
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert & ",'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillNo,"
                    StrInsert = StrInsert & "'ONCONVE" & Val(savecude) & "-" & YearControl & "1',"
                    StrColumn = StrColumn + "SlipNo,"
                    ' SlipNo carries the source Close_no, and Val gives 0 when it is blank.
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Close_no") & "") & ","
                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert & Format(Val(pcs), "0.0") & ","
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert & Format(Val(sllsz), "0.00") & ","
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert & Format(Val(sarate), "0.00") & ","
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert & Format(Val(ssh), "0.00") & ","
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert & Format(Val(sharew), "0.00") & ","
                    StrColumn = StrColumn + "Amount,"
                    StrInsert = StrInsert & Format(Val(shareamt), "0.00") & ","
                    StrColumn = StrColumn + "flag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(shflag)) & "',"
                    StrColumn = StrColumn + "TCusCode,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("cust_code") & "") + 0.10001 & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert & shar & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & savecude & ","
                    StrColumn = StrColumn + "SerNo,"
                    StrInsert = StrInsert & cnt & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert + "'CONV',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert + "'CONVE',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'C',"
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "4,"
                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'SALES',"
                    StrColumn = StrColumn + "RecIss"
                    StrInsert = StrInsert & "'" & Trim(shrec) & "'"
                    scmd.CommandText = "insert into Collection(" + StrColumn + ") values (" + StrInsert + ")"
                    scmd.ExecuteNonQuery()
                End If
                ' This row is written only when the purchase lines summed to a non-zero total.
                If Val(x) <> 0 Then
                    shareadd = 0 : shareamt = 0
                    sllsz = 0 : sarate = 0
                    ssh = 0 : sharew = 0
                    pcs = 0 : shflag = ""
                    shrec = ""
                    ' This is the old-gold purchase total: flag 'P', RecIss 'I', subtracted from
                    ' J.
                    shareadd = Val(srcuscode) : shareamt = Val(x) : shflag = "P" : shrec = "I"
                    J = Val(J) - Val(shareamt)
                    StrColumn = "CusCode,"
                    StrInsert = shareadd
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert & ",'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillNo,"
                    StrInsert = StrInsert & "'ONCONVE" & Val(savecude) & "-" & YearControl & "1',"
                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert & Format(Val(pcs), "0.0") & ","
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert & Format(Val(sllsz), "0.00") & ","
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert & Format(Val(sarate), "0.00") & ","
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert & Format(Val(ssh), "0.00") & ","
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert & Format(Val(sharew), "0.00") & ","
                    StrColumn = StrColumn + "Amount,"
                    StrInsert = StrInsert & Format(Val(shareamt), "0.00") & ","
                    StrColumn = StrColumn + "flag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(shflag)) & "',"
                    StrColumn = StrColumn + "TCusCode,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("cust_code") & "") + 0.10001 & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert & shar & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & savecude & ","
                    StrColumn = StrColumn + "SerNo,"
                    StrInsert = StrInsert & cnt & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert + "'CONV',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert + "'CONVE',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'C',"
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "4,"
                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'SALES',"
                    StrColumn = StrColumn + "RecIss"
                    StrInsert = StrInsert & "'" & Trim(shrec) & "'"
                    scmd.CommandText = "insert into Collection(" + StrColumn + ") values (" + StrInsert + ")"
                    scmd.ExecuteNonQuery()
                End If
                ' This row is written only when the return amounts summed to a non-zero value.
                If Val(sararte) <> 0 Then
                    shareadd = 0 : shareamt = 0
                    sllsz = 0 : sarate = 0
                    ssh = 0 : sharew = 0
                    pcs = 0 : shflag = ""
                    shrec = ""
                    ' This is the sales-return amount: flag 'SR', RecIss 'I', subtracted from J.
                    shareadd = Val(sharerete) : shareamt = Val(sararte) : shflag = "SR" : shrec = "I"
                    J = Val(J) - Val(shareamt)
                    StrColumn = "CusCode,"
                    StrInsert = shareadd
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert & ",'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillNo,"
                    StrInsert = StrInsert & "'ONCONVE" & Val(savecude) & "-" & YearControl & "1',"
                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert & Format(Val(pcs), "0.0") & ","
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert & Format(Val(sllsz), "0.00") & ","
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert & Format(Val(sarate), "0.00") & ","
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert & Format(Val(ssh), "0.00") & ","
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert & Format(Val(sharew), "0.00") & ","
                    StrColumn = StrColumn + "Amount,"
                    StrInsert = StrInsert & Format(Val(shareamt), "0.00") & ","
                    StrColumn = StrColumn + "flag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(shflag)) & "',"
                    StrColumn = StrColumn + "TCusCode,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("cust_code") & "") + 0.10001 & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert & shar & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & savecude & ","
                    StrColumn = StrColumn + "SerNo,"
                    StrInsert = StrInsert & cnt & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert + "'CONV',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert + "'CONVE',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'C',"
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "4,"
                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'SALES',"
                    StrColumn = StrColumn + "RecIss"
                    StrInsert = StrInsert & "'" & Trim(shrec) & "'"
                    scmd.CommandText = "insert into Collection(" + StrColumn + ") values (" + StrInsert + ")"
                    scmd.ExecuteNonQuery()
                End If
                ' This row is written only when the return lines carried tax.
                If Val(saramt) <> 0 Then
                    shareadd = 0 : shareamt = 0
                    sllsz = 0 : sarate = 0
                    ssh = 0 : sharew = 0
                    pcs = 0 : shflag = ""
                    shrec = ""
                    ' This is the sales-return tax: flag 'T' like the sales tax row, but RecIss
                    ' 'I', subtracted from J.
                    shareadd = Val(chitsh) : shareamt = Val(saramt) : shflag = "T" : shrec = "I"
                    J = Val(J) - Val(shareamt)
                    StrColumn = "CusCode,"
                    StrInsert = shareadd
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert & ",'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillNo,"
                    StrInsert = StrInsert & "'ONCONVE" & Val(savecude) & "-" & YearControl & "1',"
                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert & Format(Val(pcs), "0.0") & ","
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert & Format(Val(sllsz), "0.00") & ","
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert & Format(Val(sarate), "0.00") & ","
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert & Format(Val(ssh), "0.00") & ","
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert & Format(Val(sharew), "0.00") & ","
                    StrColumn = StrColumn + "Amount,"
                    StrInsert = StrInsert & Format(Val(shareamt), "0.00") & ","
                    StrColumn = StrColumn + "flag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(shflag)) & "',"
                    StrColumn = StrColumn + "TCusCode,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("cust_code") & "") + 0.10001 & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert & shar & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & savecude & ","
                    StrColumn = StrColumn + "SerNo,"
                    StrInsert = StrInsert & cnt & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert + "'CONV',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert + "'CONVE',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'C',"
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "4,"
                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'SALES',"
                    StrColumn = StrColumn + "RecIss"
                    StrInsert = StrInsert & "'" & Trim(shrec) & "'"
                    scmd.CommandText = "insert into Collection(" + StrColumn + ") values (" + StrInsert + ")"
                    scmd.ExecuteNonQuery()
                End If


                ' The discount is subtracted from J with its sign, so a negative discount raises
                ' the expected cash.
                If Val(eAP_dt.Rows(R)("Discount") & "") <> 0 Then
                    shareadd = 0 : shareamt = 0
                    sllsz = 0 : sarate = 0
                    ssh = 0 : sharew = 0
                    pcs = 0 : shflag = ""
                    shrec = ""
                    ' The CusCode here is the literal 6.00004, not one of the codes set at the
                    ' start, and the flag is 'LS'.
                    shareadd = 6.00004 : shareamt = Val(eAP_dt.Rows(R)("Discount") & "") : shflag = "LS" : shrec = "I"
                    J = Val(J) - Val(shareamt)
                    StrColumn = "CusCode,"
                    StrInsert = shareadd
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert & ",'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillNo,"
                    StrInsert = StrInsert & "'ONCONVE" & Val(savecude) & "-" & YearControl & "1',"
                    ' Like the savings-scheme row, the discount row carries Close_no as its
                    ' SlipNo.
                    StrColumn = StrColumn + "SlipNo,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("Close_no") & "") & ","
                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert & Format(Val(pcs), "0.0") & ","
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert & Format(Val(sllsz), "0.00") & ","
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert & Format(Val(sarate), "0.00") & ","
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert & Format(Val(ssh), "0.00") & ","
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert & Format(Val(sharew), "0.00") & ","
                    StrColumn = StrColumn + "Amount,"
                    ' A negative discount is stored as a positive Amount and its RecIss flips from
                    ' 'I' to 'R'. For example -50 gives Amount 50.00 and 'R'.
                    If Val(shareamt) < 0 Then
                        StrInsert = StrInsert & Format(Val(shareamt) * -1, "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format(Val(shareamt), "0.00") & ","
                    End If
                    StrColumn = StrColumn + "flag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(shflag)) & "',"
                    StrColumn = StrColumn + "TCusCode,"
                    StrInsert = StrInsert & Val(eAP_dt.Rows(R)("cust_code") & "") + 0.10001 & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert & shar & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & savecude & ","
                    StrColumn = StrColumn + "SerNo,"
                    StrInsert = StrInsert & cnt & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert + "'CONV',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert + "'CONVE',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'C',"
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "4,"
                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'SALES',"
                    StrColumn = StrColumn + "RecIss"
                    ' This test repeats the one on Amount. A positive Amount therefore always
                    ' pairs with 'I', and a flipped sign always pairs with 'R'.
                    If Val(shareamt) < 0 Then
                        StrInsert = StrInsert & "'R'"
                    Else

                        StrInsert = StrInsert & "'I'"
                    End If
                    scmd.CommandText = "insert into Collection(" + StrColumn + ") values (" + StrInsert + ")"
                    scmd.ExecuteNonQuery()
                End If
                ' This is the tally check. J is sales amount plus sales tax, minus card,
                ' savings-scheme, old-gold purchase, sales-return amount, sales-return tax and
                ' discount. For example 10000 + 300 - 2000 - 1500 = 6800, so cash_amount must be
                ' 6800. Both sides are rounded to the cent before comparing, so a 0.01 difference
                ' still warns. A mismatch only shows a message; the bill is still written.
                If Not Math.Round(Val(eAP_dt.Rows(R)("cash_amount") & ""), 2) = Math.Round(Val(J), 2) Then
                    ' The message is modal and appears once for each mismatched bill, so the run
                    ' pauses at each one until it is dismissed. Both transactions stay open
                    ' meanwhile.
                    MsgBox("Cash Amount Not Tally")
                End If
                ' The cash row is written only when the bill's cash_amount is non-zero. Its Amount
                ' is J, not cash_amount, so on a mismatch the stored cash follows the computed
                ' balance.
                If Val(eAP_dt.Rows(R)("cash_amount") & "") <> 0 Then
                    ' CUST_COD is replaced with this bill's customer code plus 0.10001 before it
                    ' is used. The value read from Code earlier is never written.
                    shareadd = CashCode : shflag = "C" : shareamt = Val(J) : CUST_COD = Val(eAP_dt.Rows(R)("cust_Code") & "") + 0.10001
                    ' The cash row has its own column list. It has no Pieces or weight columns,
                    ' but it carries BillType 'SA', which none of the other collection rows has.
                    StrColumn = "CusCode,"
                    StrInsert = shareadd
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert & ",'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "BillNo,"
                    StrInsert = StrInsert & "'ONCONVE" & Val(savecude) & "-" & YearControl & "1',"
                    StrColumn = StrColumn + "Amount,"
                    ' A negative balance is stored as a positive Amount with RecIss 'R' (see
                    ' below); otherwise 'I'. For example J = -250 gives Amount 250.00 and 'R'.
                    If Val(shareamt) < 0 Then
                        StrInsert = StrInsert & Format(Val(shareamt) * -1, "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format(Val(shareamt), "0.00") & ","
                    End If
                    StrColumn = StrColumn + "flag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(shflag)) & "',"
                    StrColumn = StrColumn + "BillType,"
                    StrInsert = StrInsert + "'SA',"
                    StrColumn = StrColumn + "TCusCode,"
                    ' Val of CUST_COD writes the same customer code plus 0.10001 that the other
                    ' rows compute inline, for example 125.10001.
                    StrInsert = StrInsert & Val(CUST_COD) & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert & shar & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & savecude & ","
                    StrColumn = StrColumn + "SerNo,"
                    StrInsert = StrInsert & cnt & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert + "'CONV',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert + "'CONVE',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert & "'" & Format(eAP_dt.Rows(R)("Bill_Date"), "dd/MMM/yyyy") & "',"



                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert + "1,"
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'C',"
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert + "4,"
                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'SALES',"
                    StrColumn = StrColumn + "RecIss"
                    ' RecIss is chosen by the same sign test as Amount, so J = 6800 gives 'I' and
                    ' J = -250 gives 'R'.
                    If Val(shareamt) < 0 Then
                        StrInsert = StrInsert & "'R'"
                    Else
                        StrInsert = StrInsert & "'I'"
                    End If

                    scmd.CommandText = "insert into Collection(" + StrColumn + ") values (" + StrInsert + ")"
                    ' A bill with cash_amount 0 gets no cash row even when J is not zero. The
                    ' tally message above is then the only sign of the difference.
                    scmd.ExecuteNonQuery()
                End If
            End If
            ' R advances outside the validity test, so skipped bills are counted in the progress
            ' label too.
            R = R + 1
            ' Refreshing the label lets it repaint while this long loop keeps the UI thread busy.
            Label1.Text = "Processing Record [" & R & "] Out Of [" & eAP_dt.Rows.Count & "]"
            Label1.Refresh()
        End While
        ' Sales and return rows are inserted without ProCode, so it is filled here from the
        ' subproduct table by SubCode. This touches every Sales row with de = 'C', including rows
        ' from earlier runs.
        scmd.CommandText = "update sales set procode=b.procode from sales a," & conset.MAINDB & ".Dbo.subproduct b where a.subcode=b.subcode and isnull(de,'')='C'"
        ' This update runs in sTranst after all bills, so ProCode is filled in the same commit as
        ' the rows themselves. conset.MAINDB names the database that holds subproduct.
        scmd.ExecuteNonQuery()
        ' This clears the lock flag and stores the last RefNo used, so later numbering continues
        ' from it.
        scmd.CommandText = "Update Bcontrol set Lok='N',RefNo=" & shar
        ' With RefNo 500 and three valid bills, shar ends at 503 and 503 is stored. With no valid
        ' bills, shar stays at 500 and RefNo is unchanged.
        scmd.ExecuteNonQuery()
' The success path also falls through to here. An empty Err.Description is what marks a run with
' no error.
m1:
        If Trim(Err.Description) <> "" Then
            ' These checks skip the rollback when an error occurs before the transactions have
            ' begun.
            If sTranst IsNot Nothing Then sTranst.Rollback()
            ' The transaction database is rolled back first, then the main one. This undoes the
            ' Lok flag, all Sales and Collection rows and the update lock on Code.
            If sTrans IsNot Nothing Then sTrans.Rollback()
            ' The message shows the text of the runtime error that jumped here.
            MsgBox(Err.Description)
            ' The description is cleared so a later test of Err in this session does not see this
            ' failure.
            Err.Description = ""
        Else
            ' The two transactions are committed one after the other: the transaction database
            ' first, then the main database.
            sTranst.Commit()
            ' Committing the main transaction releases the update locks on Code taken at the
            ' start.
            sTrans.Commit()
            ' The message appears only after both commits have returned.
            MsgBox("Process Finished")
        End If
        ' All three connections are closed on both paths. The source connection never took part in
        ' a transaction, so closing it has nothing to commit.
        If SrystaConnection IsNot Nothing Then SrystaConnection.Close()
        If Trnscon IsNot Nothing Then Trnscon.Close()
        If msyscon IsNot Nothing Then msyscon.Close()

    End Sub

End Class
