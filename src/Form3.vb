' Sets up a full-screen window that checks the company code, fills an item list and a 15-column
' stock grid, then starts a timer watching the main form's two date pickers. The program ends on a
' wrong company code or once the from-date passes the to-date.
Imports System.Data.OleDb
Partial Public Class Form3

    Dim con As ADODB.Connection
    Dim con1 As ADODB.Connection
    Dim fld As ADODB.Field
    Dim rs As ADODB.Recordset
    Dim rs1, rs2, rs3 As ADODB.Recordset
    Dim EntMode As Integer
    ''' <summary>
    ''' Runs on every activation, so the window returns to 1024 by 768 at the top-left corner even
    ''' after being moved or resized.
    ''' </summary>
    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True

    End Sub
    ''' <summary>
    ''' Closing shows the main form's picture again, clears the shared flag and has the main form
    ''' refresh its view.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmGolusu = False
        MainForm.ViewSet()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        MsgBox("OK")
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        Dim str2 As String = ""
        ' Any other company code ends the whole application through End, not just this form.
        If UCase(Trim(compcode)) = "SOLRERA" Then
            str2 = "AIJA"
        ElseIf UCase(Trim(compcode)) = "SOLRERA" Then
            str2 = "AIJA"
        Else
            MsgBox("Company Wrong")
            End
        End If

        ' Appends both two-digit years: with a three-letter month, "05/Apr/2023" gives "23" from
        ' characters 10 and 11, so 2023 to 2024 yields "AIJA2324".
        str2 = str2 & Mid(Trim(Format(FrDate, "dd/MMM/yyyy")), 10, 2) & Mid(Trim(Format(ToDate, "dd/MMM/yyyy")), 10, 2)
        Combo1.Items.Clear()
        Combo1.Items.Add("ARA1")
        Combo1.Items.Add("2.5")
        Combo1.Items.Add("KUSHBU")
        Combo1.Items.Add("BOMBAY")
        Combo1.Items.Add("MUTHU KODI")
        Combo1.Items.Add("KODI")
        Combo1.Items.Add("SOOL&THAND")
        Combo1.Items.Add("SIL RING")
        Combo1.Items.Add("SIL STUDS")
        Combo1.Items.Add("METTI")
        Combo1.Items.Add("SIL DOLLAR")
        Combo1.Items.Add("SIL CHAIN")
        Combo1.Items.Add("SIL WCHAIN")
        Combo1.Items.Add("SIL NECKL")
        ' Row 0 holds the headers, leaving rows 1 to 14 for data.
        With store
            .Cols.Count = 15
            .Rows.Count = 15
            .Item(0, 0) = "Name"
            .Item(0, 1) = "Opening"
            .Item(0, 2) = "Add"
            .Item(0, 3) = "M_Closing"
            .Item(0, 4) = "Susp"
            .Item(0, 5) = "C_Closing"
            .Item(0, 6) = "M_Sales"
            .Item(0, 7) = "C_Sales"
            .Item(0, 8) = "Box1"
            .Item(0, 9) = "Box2"
            .Item(0, 10) = "Box3"
            .Item(0, 11) = "Box4"
            .Item(0, 12) = "Box5"
            .Item(0, 13) = "Box6"
            .Item(0, 14) = "Box7"
            .Cols(11).Width = 800
            .Cols(7).Width = 800
            .Cols(6).Width = 800
            .Cols(4).Width = 750
            .Cols(2).Width = 900
            .Cols(8).Width = 900
            .Cols(9).Width = 900
            .Cols(10).Width = 900
            .Cols(12).Width = 850
        End With

        SKTimer.Enabled = True

    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SKTimer.Tick
        ' The timer is stopped before the message box so later ticks cannot raise it again while
        ' it is open.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SKTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If

    End Sub
End Class
