Partial Class FrmCustomerDetailsMaster
    Inherits System.Windows.Forms.Form

    Public WithEvents LblEmail As System.Windows.Forms.Label
    Public WithEvents CboCity As System.Windows.Forms.ComboBox
    Public WithEvents CboArea As System.Windows.Forms.ComboBox
    Public WithEvents TxtAddress1 As System.Windows.Forms.TextBox
    Public WithEvents TxtSo As System.Windows.Forms.TextBox
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents TxtDoorNo As System.Windows.Forms.TextBox
    Public WithEvents TxtCo As System.Windows.Forms.TextBox
    Public WithEvents TxtName As System.Windows.Forms.TextBox
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents chkBadDebts As System.Windows.Forms.CheckBox
    Public WithEvents fraCustomer As System.Windows.Forms.GroupBox
    Friend WithEvents cusflx As System.Windows.Forms.ListView
    Public WithEvents ChkDelete As System.Windows.Forms.CheckBox
    Friend WithEvents GBPersonal As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents cbomember As System.Windows.Forms.ComboBox
    Public WithEvents lblMember As System.Windows.Forms.Label
    Friend WithEvents ChildBirth As System.Windows.Forms.ListView
    Public WithEvents CboOccupation As System.Windows.Forms.ComboBox
    Public WithEvents CboBloodGroup As System.Windows.Forms.ComboBox
    Public WithEvents LblBloodGroup As System.Windows.Forms.Label
    Public WithEvents LblOccupation As System.Windows.Forms.Label
    Public WithEvents TxtChildName As System.Windows.Forms.TextBox
    Public WithEvents LblChildName As System.Windows.Forms.Label
    Public WithEvents LblChildBirthDate As System.Windows.Forms.Label
    Public WithEvents LblWeddingDate As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboAgent As System.Windows.Forms.ComboBox
    Friend WithEvents ChkCredit As System.Windows.Forms.CheckBox
    Public WithEvents cbowholesalerate As System.Windows.Forms.ComboBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents CboSalutation As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
End Class
