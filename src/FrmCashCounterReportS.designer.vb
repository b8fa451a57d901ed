Partial Class FrmCashCounterReportS
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents C1FlexGrid3 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1FlexGrid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1FlexGrid2 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents CboUser As System.Windows.Forms.ComboBox
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChkMonthSummary As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAudit As System.Windows.Forms.CheckBox

    ' The layout.
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container : SkTimer = New System.Windows.Forms.Timer(components) With {.Interval = 1000}
        Panel1 = New Panel : LblTrans = New Label : Label1 = New Label : Label2 = New Label : Label4 = New Label : Label12 = New Label : Label26 = New Label
        CboBranch = New ComboBox : CboCashCounter = New ComboBox : CboUser = New ComboBox : DtpFrDate = New DateTimePicker : DtpToDate = New DateTimePicker
        CmdView = New Button : CmdSalesView = New Button : CmdExit = New Button : ChkMonthSummary = New CheckBox : ChkAudit = New CheckBox
        C1FlexGrid1 = New C1.Win.C1FlexGrid.C1FlexGrid : C1FlexGrid2 = New C1.Win.C1FlexGrid.C1FlexGrid : C1FlexGrid3 = New C1.Win.C1FlexGrid.C1FlexGrid : Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        SuspendLayout()
        Dim Put = Sub(P As Control, C As Control, X As Integer, Y As Integer, W As Integer, H As Integer, T As String)
                      C.SetBounds(X, Y, W, H) : If T <> "" Then C.Text = T
                      P.Controls.Add(C)
                  End Sub
        ' Msf and the detail lists (C1FlexGrid1 at the left, C1FlexGrid3 at the right) lie over the report grid.
        Put(Me, Msf, 0, 210, 1007, 456, "") : Put(Me, C1FlexGrid1, 0, 92, 575, 560, "") : Put(Me, C1FlexGrid3, 575, 92, 432, 560, "")
        Put(Me, C1FlexGrid2, 0, 92, 1007, 560, "") : Put(Me, Panel1, 0, 0, 1007, 90, "")
        Put(Panel1, LblTrans, 0, 2, 1007, 22, "CASH COUNTER REPORT     [F5] STAFF SUMMARY")
        Put(Panel1, Label1, 6, 32, 52, 18, "Branch") : Put(Panel1, CboBranch, 60, 29, 180, 21, "") : Put(Panel1, Label2, 250, 32, 54, 18, "Counter") : Put(Panel1, CboCashCounter, 306, 29, 150, 21, "")
        Put(Panel1, Label4, 464, 32, 36, 18, "User") : Put(Panel1, CboUser, 502, 29, 150, 21, "") : Put(Panel1, Label12, 660, 32, 38, 18, "From") : Put(Panel1, DtpFrDate, 700, 29, 110, 21, "")
        Put(Panel1, Label26, 818, 32, 24, 18, "To") : Put(Panel1, DtpToDate, 844, 29, 110, 21, "")
        Put(Panel1, CmdView, 60, 58, 90, 26, "&View") : Put(Panel1, CmdSalesView, 155, 58, 90, 26, "&Sales View") : Put(Panel1, CmdExit, 250, 58, 90, 26, "E&xit")
        Put(Panel1, ChkMonthSummary, 360, 61, 130, 21, "Month Summary") : Put(Panel1, ChkAudit, 500, 61, 80, 21, "Audit")
        LblTrans.TextAlign = ContentAlignment.MiddleCenter : LblTrans.Font = New Font("Microsoft Sans Serif", 11.25!, FontStyle.Bold)
        For Each D As DateTimePicker In {DtpFrDate, DtpToDate}
            D.Format = DateTimePickerFormat.Custom : D.CustomFormat = "dd/MM/yyyy"
        Next
        Msf.Visible = False : C1FlexGrid1.Visible = False : C1FlexGrid3.Visible = False
        ClientSize = New Size(1007, 652) : KeyPreview = True : Name = "FrmCashCounterReportS" : Text = "CASH COUNTER REPORT"
        ResumeLayout(False)
    End Sub
End Class
