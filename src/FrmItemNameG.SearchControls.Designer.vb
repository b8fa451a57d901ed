Partial Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataSearch As System.Windows.Forms.DataGridView
    Public WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TxtSearch As System.Windows.Forms.ComboBox
    Friend WithEvents CboSubProduct As System.Windows.Forms.ComboBox
    Public WithEvents cmdRun As System.Windows.Forms.Button
    Friend WithEvents cboETagType As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtEEanCode As System.Windows.Forms.TextBox
    Friend WithEvents cboEProName As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtEProcode As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TxtESubcode As System.Windows.Forms.TextBox
    Friend WithEvents TxtMRP As System.Windows.Forms.TextBox
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Public WithEvents TxtTamilName As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CmdTamil As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cusflx As System.Windows.Forms.ListView
    Friend WithEvents CboPurchaseReturnBill As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtSubcode As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtSearchSpl As System.Windows.Forms.ComboBox
    Friend WithEvents LblItem As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CboSalesReturnBill As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents CboDivision As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
End Class
