' A report form that either lists the distinct values of one customer column, chosen by
' MainForm.rep, or shows a date range frame. Load sizes the form, fills the node, port and sticker
' offset boxes, then calls fill. fill builds the SQL, runs it on MainCon and puts the rows into
' LstName, using MainForm.StrSql and MainForm.RSS as shared state. Activated runs each time the
' form is brought to the front, so it sets the size and LstName layout again. Ctrl+M is passed to
' the exit handler.
Partial Class reportform
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label6 As Label
    Friend WithEvents SKPrint1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents TxtTop As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents TxtLeft As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents TxtFontSize As TextBox
    Friend WithEvents TxtFont1 As TextBox
    ''' <summary>
    ''' Holds the SQL text from fill. It is a field, so a rep below 0, which matches no branch,
    ''' reuses the text from an earlier call.
    ''' </summary>
    Dim StrStr As String

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Me.Close()
        Exit Sub
    End Sub
    Private Sub reportform_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Activated fires on every return to this form, so any move or resize the user made is
        ' undone here.
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        ' For rep 13, 14 and 19 the list is hidden. Otherwise it starts at x 8 and is 997 wide, so
        ' its right edge is at 1005, inside the 1024 form width.
        If MainForm.rep = 13 Or MainForm.rep = 14 Or MainForm.rep = 19 Then
            LstName.Visible = False
        Else
            LstName.Visible = True
            LstName.Left = 8
            LstName.Width = 997
        End If
    End Sub
    Private Sub reportform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview lets the form see the key before the focused control does. Modifiers must be
        ' exactly Control, so Ctrl+Shift+M does not match.
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then
            Call cmdExit_Click(cmdExit, SKClick)
        End If
    End Sub
    Private Sub reportform_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        Me.Text = "REPORT"
        StrToolTip.SetToolTip(LstAll, "P - Print  S - StickerPrint")
        TxtNodeNo.Text = Trim(Node_Id)
        TxtPortNo.Text = Trim(SMSPortNo)
        ' Val turns a non-numeric stored parameter into 0, so the offset box then shows 0.
        TxtTop.Text = Val(SKPARAMCONTROL("STICKERPRINTTOP", "ParamLong"))
        TxtLeft.Text = Val(SKPARAMCONTROL("STICKERPRINTLEFT", "ParamLong"))
        LstAll.Items.Clear()
        Call fill()
        ' For rep 1, focus stays with the default control. For any other rep it goes to the list.
        If MainForm.rep <> 1 Then
            LstName.Focus()
        End If
        SkTimer.Enabled = True
    End Sub
    Private Sub fill()
        ' rep below 13, or exactly 18, selects list mode. For example, rep 15 or 20 goes to the
        ' date frame instead.
        If MainForm.rep < 13 Or MainForm.rep = 18 Then ''RADIO BOX FRAME DISPLAY
            Frame2.Visible = True
            LstName.Items.Clear()
            ' Every branch aliases its column as senam, so the read loop below uses one column
            ' name for all reports. For example, rep 9 lists distinct non-empty cities, excluding
            ' rows whose de is 'Y'.
            If MainForm.rep = 1 Then
                StrStr = "select distinct cusname as senam from customer where isnull(cusname,'') <>'' and isnull(de,'')<>'Y' order by cusname "
            End If
            If MainForm.rep = 2 Then
                StrStr = "select distinct sof as senam from customer where isnull(sof,'') <>'' and isnull(de,'')<>'Y' order by sof "
            End If
            If MainForm.rep = 3 Then
                StrStr = "select distinct cof as senam from customer where cof <>'' and cof is not null and (de<>'Y' or de is null) order by cof "
            End If
            If MainForm.rep = 4 Then
                StrStr = "select distinct doorno as senam from customer where doorno <>'' and doorno is not null and (de<>'Y' or de is null) order by doorno "
            End If
            If MainForm.rep = 5 Then
                StrStr = "select distinct add1 as senam from customer where add1 <>'' and add1 is not null and (de<>'Y' or de is null) order by add1 "
            End If
            If MainForm.rep = 6 Then
                StrStr = "select distinct add2 as senam from customer where add2 <>'' and add2 is not null and (de<>'Y' or de is null) order by add2 "
            End If
            If MainForm.rep = 7 Then
                StrStr = "select distinct add3 as senam from customer where add3 <>'' and add3 is not null and (de<>'Y' or de is null) order by add3 "
            End If
            If MainForm.rep = 8 Then
                StrStr = "select distinct area as senam from customer where area <>'' and area is not null and (de<>'Y' or de is null) order by area "
            End If
            If MainForm.rep = 9 Then
                StrStr = "select distinct city as senam from customer where city <>'' and city is not null and (de<>'Y' or de is null) order by city "
            End If
            If MainForm.rep = 10 Then
                StrStr = "select distinct phone as senam from customer where phone <>'' and phone is not null and (de<>'Y' or de is null) order by phone "
            End If
            If MainForm.rep = 11 Then
                StrStr = "select distinct cell as senam from customer where cell <>'' and cell is not null and (de<>'Y' or de is null) order by cell "
            End If
            If MainForm.rep = 12 Then
                StrStr = "select distinct category as senam from customer where category <>'' and category is not null and (de<>'Y' or de is null) order by category "
            End If
            If MainForm.rep = 18 Then
                StrStr = "select distinct CusName as senam from customer where isnull(CusName,'')<>'' and isnull(de,'')<>'Y' order by cusname "
            End If
            ' rep 0 gives the same category query as rep 12.
            If Val(MainForm.rep) = 0 Then
                StrStr = "select distinct category as senam from customer where category <>'' and category is not null and (de<>'Y' or de is null) order by category "
            End If
            MainForm.StrSql = New SqlClient.SqlCommand(StrStr, MainCon)
            ' The shared connection is closed first, so Open does not fail when an earlier call
            ' left it open.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            With LstName
                ' Clear also removes the columns, so the single column is added again on each
                ' call. "ALL" is always the first row.
                .Clear()
                .Columns.Add("ALL", 560, HorizontalAlignment.Left)
                .Items.Add("ALL")
                While MainForm.RSS.Read
                    ' Joining the value with "" turns DBNull into an empty string before the test,
                    ' so null values are added as blank rows.
                    .Items.Add(IIf((MainForm.RSS.Item("seNam") & "") = "", "", MainForm.RSS.Item("seNam")))
                End While
            End With
        Else
            ' Date reports use this frame, and the first date picker gets focus.
            FrameDate.Visible = True
            FrameDate.TabIndex = 0
            DtpFrDate.Focus()
        End If
    End Sub
End Class
