Partial Class frmCustomerDob
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents CboReligion As System.Windows.Forms.ComboBox
    Public WithEvents LblReligion As System.Windows.Forms.Label
    Public WithEvents TxtEmail As System.Windows.Forms.TextBox
    Public WithEvents TxtPincode As System.Windows.Forms.TextBox
    Public WithEvents TxtPhone As System.Windows.Forms.TextBox
    Public WithEvents TxtCellNo As System.Windows.Forms.TextBox
    Public WithEvents CboCategory As System.Windows.Forms.ComboBox
    Public WithEvents LblPhone As System.Windows.Forms.Label
    Public WithEvents LblCellNo As System.Windows.Forms.Label
    Public WithEvents LblPincode As System.Windows.Forms.Label
    Public WithEvents LblCity As System.Windows.Forms.Label
    Public WithEvents LblArea As System.Windows.Forms.Label
    Public WithEvents LblDoorNo As System.Windows.Forms.Label
    Public WithEvents LblAddress As System.Windows.Forms.Label
    Public WithEvents LblName As System.Windows.Forms.Label
    Public WithEvents LblCategory As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents LblCo As System.Windows.Forms.Label
    Public WithEvents TxtPanNo As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkSms As System.Windows.Forms.CheckBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Public WithEvents CboAreaMaster As System.Windows.Forms.ComboBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents CboState As System.Windows.Forms.ComboBox
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents CboDistrict As System.Windows.Forms.ComboBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents CboTaluca As System.Windows.Forms.ComboBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents FrameSavProposed As System.Windows.Forms.Panel
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents TxtAmount As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents CboScheme As System.Windows.Forms.ComboBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DtpDueDate As System.Windows.Forms.DateTimePicker
    Public WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents FrameMember As System.Windows.Forms.Panel
End Class
