' Gives the item-name form a word-by-word item search over SubProduct, key filters for the
' Tamil-name and ascending fields, a head-office connection check and a bulk RateMaster fill. Each
' edit of the search box builds a LIKE pattern and fills a dataset over a fresh connection built
' from HeadMainStr. The result is then bound to DataGridView1 with fixed column sizes. HoConChk
' reopens the shared HeadMainCon and records the outcome in HoCon, and the EAN button inserts rows
' through SKCREATE on MainCon.
Imports System.Data.SqlClient

Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cleared before HeadMainCon is reopened and set only after Open returns, so it stays False
    ''' whenever the open raises.
    ''' </summary>
    Dim HoCon As Boolean

    Private Sub TxtSearchSpl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchSpl.TextChanged
        Dim CONI As SqlConnection
        Dim DACSUBPRODUCTI As SqlDataAdapter
        Dim dssubproducti As DataSet
        Dim i As Integer
        Dim StartPos As Integer
        Dim SQLSTR As String
        Dim linecount As Integer
        ' Empty text or a lone "*" runs no query; setting Text to "" raises TextChanged again,
        ' which exits here.
        If TxtSearchSpl.Text = "" Or Trim(TxtSearchSpl.Text) = "*" Then
            TxtSearchSpl.Text = ""
            Exit Sub
        End If
        SQLSTR = ""
        Dim linecount2 As Integer
        ' A leading space makes the match start anywhere. For " gold ring", the pattern starts as
        ' "%", the space at 6 adds "gold%", and the tail adds " ring%", giving "%gold% ring%".
        If Mid(TxtSearchSpl.Text, 1, 1) = " " Then
            SQLSTR = "%"
            StartPos = 2
            linecount2 = Len(TxtSearchSpl.Text)
            For i = 2 To linecount2
                If Mid(TxtSearchSpl.Text, i, 1) = " " Then
                    SQLSTR = SQLSTR & Mid(TxtSearchSpl.Text, StartPos, i - StartPos) & "%"
                    StartPos = i
                End If
            Next i
            ' After the loop, i is one past the last character, and Mid clamps the length, so this
            ' takes everything from StartPos on, including the space that ended the previous word.
            SQLSTR = SQLSTR & Mid(TxtSearchSpl.Text, StartPos, i) & "%"
        Else
            ' Without a leading space the pattern is anchored at the start: "gold ring" becomes
            ' "gold% ring%", so names must begin with "gold".
            StartPos = 1
            linecount = Len(TxtSearchSpl.Text)
            For i = 1 To linecount
                If Mid(TxtSearchSpl.Text, i, 1) = " " Then
                    SQLSTR = SQLSTR & Mid(TxtSearchSpl.Text, StartPos, i - StartPos) & "%"
                    StartPos = i
                End If
            Next i
            SQLSTR = SQLSTR & Mid(TxtSearchSpl.Text, StartPos, i) & "%"
        End If
        CONI = New SqlConnection
        CONI.ConnectionString = HeadMainStr
        CONI.Open()
        DACSUBPRODUCTI = New SqlDataAdapter("Select SubCode Code,SubProName ItemName,'' S," _
            & "(Select Top 1 PDepartment from PDepartment where Pdepartmentcode=S.Pdepartmentcode) Department," _
            & "(Select Top 1 Division from Division where Divisioncode=S.DivisionCode) Division," _
            & "(Select Top 1 Proname from Product where Procode=S.Procode) SubDivision,NoDaysReOrder RDays,defaultWeight," _
            & "Pieces,Active,FIFOGP,Stone,SaleBillNo,SaleReturnBillNo,PurchaseBillNo,PurchaseReturnBillNo,ReceiptBillNo," _
            & "IssueBillNo,SaleBillGenerate,SaleReturnBillGenerate,PurchaseBillGenerate,PurchaseReturnBillGenerate,ReceiptBillGenerate," _
            & "IssueBillGenerate,Category,Metal,SubName,ProjectCode,PCounter,Rate,TagType,Unit,Sales,SalesReturn,Purchase," _
            & "PurchaseReturn,RateEdit,UnitEdit,CustomerIncentive,EANCode,BulkRate," _
            & "Procode,Rno,PDepartmentCode,SubShName ShortName,DivisionCode,Taged,PDepartmentCode," _
            & "(Select Top 1 Type from TagType where TagTypeCode=S.TagType) Brand,TagType BrandCode from Subproduct S " & " where SubProname like @SubProName" & " order by SubProName", CONI)
        ' The pattern goes in as a parameter rather than into the SQL text, but any % or _ typed
        ' by the user still acts as a LIKE wildcard.
        DACSUBPRODUCTI.SelectCommand.Parameters.AddWithValue("@SubProName", SQLSTR)
        dssubproducti = New DataSet
        ' The table name carries Node_Id, and the binding below must use the same name.
        DACSUBPRODUCTI.Fill(dssubproducti, "SKsubproduct1" & Node_Id)
        CONI.Close()
        With DataGridView1
            .Visible = True
            Panel1.Top = 75
            Panel1.Height = 600
            Panel1.Width = 1150
            Panel1.Left = 0
            .Top = 30
            .Height = 500
            ' Clearing DataSource and ColumnCount makes the grid rebuild its columns from the new
            ' table. Indexes 0 to 6 follow the select order: Code, ItemName, the blank S column
            ' (hidden), Department, Division, SubDivision and RDays.
            .DataSource = Nothing
            .ColumnCount = 0
            .Left = 3
            .Width = 1000
            .DataSource = dssubproducti.Tables("SKsubproduct1" & Node_Id)
            .Columns(0).Width = 50
            .Columns(1).Width = 300
            .Columns(2).Visible = False
            .Columns(3).Width = 150
            .Columns(4).Width = 200
            .Columns(5).Width = 200
            .Columns(6).Width = 40
            ' Brand and BrandCode come last in the select, so they are reached by name.
            .Columns("BrandCode").Visible = False
            .Columns("Brand").Width = 200
            .Refresh()
        End With
    End Sub

    Private Sub HoConChk()
        ' Any failure shows the error text and leaves HoCon False.
        On Error GoTo ErrHand
        HoCon = False
        ' ADO.NET does not allow the connection string to change while the connection is open, so
        ' the connection is closed first.
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True

        Exit Sub
ErrHand:
        MsgBox(Err.Description)
    End Sub

    Private Sub TxtShName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtShName.TextChanged

    End Sub

    Private Sub CmdTamil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTamil.Click
        ' MsgReturn is cleared first, so if FrmTamil leaves it unset, the Tamil name box ends up
        ' empty.
        MsgReturn = ""
        MsgMessage = "ENTER THE TAMIL NAME"
        MsgTitle = "S.Solsatro"
        FrmTamil.TxtTamilColourName.Text = Trim(TxtTamilName.Text)
        MsgShow = "4"
        ' Shown modally, so MsgReturn is read only after the dialog closes.
        FrmTamil.ShowDialog()
        TxtTamilName.Text = MsgReturn
        TxtTamilName.Focus()
    End Sub

    Private Sub TxtTamilName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTamilName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTamilName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTamilName.KeyDown
        ' Enter moves focus on, and editing and arrow keys pass. Every other key is marked
        ' handled, and KeyPress below also passes only digits and backspace.
        If e.KeyCode = Keys.Enter Then
            CboProduct.Focus()
        ElseIf e.KeyCode = Keys.Back Or e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Left Then
            Exit Sub
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTamilName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTamilName.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        ' Only backspace (8) and the digits 0 to 9 (48 to 57) get through.
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then e.Handled = True
    End Sub

    Private Sub TxtTamilName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTamilName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAscending_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAscending.Enter
        ' Selecting all on entry lets typing replace the whole value.
        TxtAscending.SelectionStart = 0
        TxtAscending.SelectionLength = Len(TxtAscending.Text)
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAscending_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAscending.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDefaultWeight.Focus()
        End If
    End Sub

    Private Sub TxtAscending_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAscending.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DataProduct_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub ButEanCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButEanCode.Click
        Dim CmdStr As String
        ' Adds an active RateMaster row, with SubCode used as the EanCode, for each SubProduct
        ' that has no RateMaster row whose Active is anything other than 'N'. A second run
        ' therefore adds nothing for codes it has already covered.
        CmdStr = "insert into RateMaster (ProCode,SubCode,Active,EanCode) select ProCode,SubCode,'Y',SubCode from SubProduct where SubCode not in(select subcode from RateMaster where isnull(active,'')<>'N') "
        If SKCREATE(CmdStr, MainCon) = True Then
            MsgBox("UpDate Success")
        Else
            MsgBox("Update Failed Kindly ReTry")
        End If
    End Sub

End Class
