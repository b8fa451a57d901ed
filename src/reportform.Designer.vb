<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class reportform
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdemail As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LblFrDate As System.Windows.Forms.Label
    Friend WithEvents FrameDate As System.Windows.Forms.Panel
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblToDate As System.Windows.Forms.Label
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents imgfish As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents PanelPrgBar As System.Windows.Forms.Panel
    Friend WithEvents TxtPageLines As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LblMain As System.Windows.Forms.Label
    Friend WithEvents LstAll As System.Windows.Forms.ListView
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtSMSmsg As System.Windows.Forms.TextBox
    Friend WithEvents cmdSMS As System.Windows.Forms.Button
    Friend WithEvents TXTEMAIL As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtPortNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtNodeNo As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents LstSticker As System.Windows.Forms.ListView
    Friend WithEvents TxtWedMsg As System.Windows.Forms.TextBox
    Friend WithEvents TxtFont As System.Windows.Forms.TextBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents CmdStickerPrint As System.Windows.Forms.Button
    Friend WithEvents TxtNoLinesPrintPerPageH As System.Windows.Forms.TextBox
    Friend WithEvents TxtNoLettersPerLblV As System.Windows.Forms.TextBox
    Friend WithEvents TxtNoSpacePerLblV As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents H As System.Windows.Forms.Panel
    Friend WithEvents LstPrint As System.Windows.Forms.ListView
    Friend WithEvents CboEmpty As System.Windows.Forms.ComboBox
    Friend WithEvents CboLineSpace As System.Windows.Forms.ComboBox
    Friend WithEvents CboSize As System.Windows.Forms.ComboBox
    Friend WithEvents CboHead As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtNoSpacePerLblH As System.Windows.Forms.TextBox
    Friend WithEvents TxtNoLinesPerLblH As System.Windows.Forms.TextBox
    Friend WithEvents TxtNoLinesPerPageH As System.Windows.Forms.TextBox
    Friend WithEvents TxtNoLblPerPageH As System.Windows.Forms.TextBox
    Public WithEvents Frame2 As System.Windows.Forms.Panel
    Friend WithEvents cusflx As System.Windows.Forms.ListView
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Frame4 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PanelStickerPrint As System.Windows.Forms.Panel
    Friend WithEvents TxtNoLblPerPageV As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ' The layout: the value picker (Frame2) or the date window (FrameDate) on top, the list of customers,
    ' the messages and the e-mail/SMS buttons below; the sticker settings panel and the progress bar on call.
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        LblMain = New Label : Frame2 = New Panel : LstName = New ListView : FrameDate = New Panel : LblFrDate = New Label : DtpFrDate = New DateTimePicker
        LblToDate = New Label : DtpToDate = New DateTimePicker : LstAll = New ListView : cusflx = New ListView : Label1 = New Label : TxtSMSmsg = New TextBox
        Label7 = New Label : TxtWedMsg = New TextBox : Label16 = New Label : TxtPortNo = New TextBox : Label17 = New Label : TxtNodeNo = New TextBox
        TXTEMAIL = New TextBox : cmdemail = New Button : cmdSMS = New Button : cmdExit = New Button : PanelPrgBar = New Panel : imgfish = New PictureBox
        PanelStickerPrint = New Panel : TxtNoLinesPerLblH = New TextBox : TxtNoSpacePerLblH = New TextBox : TxtNoLettersPerLblV = New TextBox
        TxtNoSpacePerLblV = New TextBox : TxtNoLinesPrintPerPageH = New TextBox : TxtNoLinesPerPageH = New TextBox : TxtFontSize = New TextBox
        TxtTop = New TextBox : TxtLeft = New TextBox : CmdStickerPrint = New Button : cmdClose = New Button : LstSticker = New ListView : TxtFont1 = New TextBox
        SKPrint = New System.Drawing.Printing.PrintDocument : SKPrint1 = New System.Drawing.Printing.PrintDocument : SKPrintDialog = New PrintDialog
        SkTimer = New Timer(components) With {.Interval = 1000}
        SuspendLayout()
        Dim Put = Sub(Parent As Control, C As Control, Txt As String, X As Integer, Y As Integer, W As Integer, H As Integer)
                      C.Text = Txt : C.SetBounds(X, Y, W, H) : Parent.Controls.Add(C)
                  End Sub
        Put(Me, LblMain, "REPORT", 0, 2, 1008, 28) : LblMain.TextAlign = ContentAlignment.MiddleCenter : LblMain.ForeColor = Color.Blue
        LblMain.Font = New Font("Times New Roman", 14.25!)
        Put(Me, Frame2, "", 0, 32, 1008, 262) : Put(Frame2, LstName, "", 8, 4, 997, 252) : Frame2.Visible = False
        Put(Me, FrameDate, "", 4, 32, 600, 44) : FrameDate.Visible = False
        Put(FrameDate, LblFrDate, "FROM DATE", 8, 12, 90, 20) : Put(FrameDate, DtpFrDate, "", 100, 8, 160, 26)
        Put(FrameDate, LblToDate, "TO DATE", 290, 12, 80, 20) : Put(FrameDate, DtpToDate, "", 372, 8, 160, 26)
        For Each Dtp As DateTimePicker In {DtpFrDate, DtpToDate}
            Dtp.Format = DateTimePickerFormat.Custom : Dtp.CustomFormat = "dd/MMM/yyyy"
        Next
        Put(Me, LstAll, "", 4, 300, 1000, 300) : Put(Me, cusflx, "", 0, 0, 1, 1) : cusflx.Visible = False
        For Each Lv As ListView In {LstName, LstAll, LstSticker}
            Lv.View = View.Details : Lv.FullRowSelect = True : Lv.HideSelection = False : Lv.MultiSelect = False
        Next
        LstAll.CheckBoxes = True : LstAll.GridLines = True
        Put(Me, Label1, "BIRTHDAY / MESSAGE", 4, 606, 400, 18) : Put(Me, TxtSMSmsg, "", 4, 626, 400, 70)
        Put(Me, Label7, "WEDDING DAY MESSAGE", 410, 606, 300, 18) : Put(Me, TxtWedMsg, "", 410, 626, 300, 70)
        TxtSMSmsg.Multiline = True : TxtWedMsg.Multiline = True
        Put(Me, Label16, "PORT", 720, 606, 46, 18) : Put(Me, TxtPortNo, "", 768, 604, 110, 22)
        Put(Me, Label17, "NODE", 884, 606, 40, 18) : Put(Me, TxtNodeNo, "", 926, 604, 78, 22)
        Put(Me, TXTEMAIL, "", 720, 632, 284, 22) : TXTEMAIL.ReadOnly = True
        Put(Me, cmdemail, "E-MAIL", 720, 664, 90, 30) : Put(Me, cmdSMS, "SMS", 816, 664, 90, 30) : Put(Me, cmdExit, "EXIT", 912, 664, 90, 30)
        Put(Me, PanelPrgBar, "", 240, 420, 540, 34) : PanelPrgBar.BorderStyle = BorderStyle.FixedSingle : PanelPrgBar.Visible = False
        Put(PanelPrgBar, imgfish, "", -54, 4, 54, 24) : imgfish.BackColor = Color.DodgerBlue : imgfish.Visible = False
        Put(Me, PanelStickerPrint, "", 200, 180, 600, 330) : PanelStickerPrint.BorderStyle = BorderStyle.FixedSingle
        PanelStickerPrint.BackColor = Color.LightSteelBlue : PanelStickerPrint.Visible = False
        Dim Row As Integer = 10
        For Each Pair As Object() In New Object()() {New Object() {"LINES PER LABEL", TxtNoLinesPerLblH, "6"}, New Object() {"SPACE LINES PER LABEL", TxtNoSpacePerLblH, "2"},
                New Object() {"LETTERS PER LABEL", TxtNoLettersPerLblV, "37"}, New Object() {"SPACE BETWEEN LABELS", TxtNoSpacePerLblV, "3"},
                New Object() {"PRINT LINES PER PAGE", TxtNoLinesPrintPerPageH, "60"}, New Object() {"LINES PER PAGE", TxtNoLinesPerPageH, "72"},
                New Object() {"FONT SIZE", TxtFontSize, "8"}, New Object() {"TOP", TxtTop, ""}, New Object() {"LEFT", TxtLeft, ""}}
            Put(PanelStickerPrint, New Label, CStr(Pair(0)), 20, Row + 3, 200, 18) : Put(PanelStickerPrint, Pair(1), CStr(Pair(2)), 230, Row, 80, 22) : Row += 28
        Next
        Put(PanelStickerPrint, CmdStickerPrint, "PRINT", 360, 250, 100, 30) : Put(PanelStickerPrint, cmdClose, "CLOSE", 470, 250, 100, 30)
        Put(Me, LstSticker, "", 4, 300, 1000, 300) : LstSticker.Visible = False
        Put(Me, TxtFont1, "", 0, 0, 1, 1) : TxtFont1.Font = New Font("Arial", 12.0!, FontStyle.Bold) : TxtFont1.Visible = False
        AutoScaleMode = AutoScaleMode.None : ClientSize = New Size(1008, 730) : Name = "reportform" : Text = "REPORT"
        ResumeLayout(False) : PerformLayout()
    End Sub
End Class
