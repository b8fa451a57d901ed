Partial Class FrmHmchargesMinMax
    Inherits System.Windows.Forms.Form

    Friend WithEvents LstParty As System.Windows.Forms.CheckedListBox
    Friend WithEvents LstProduct As System.Windows.Forms.CheckedListBox
    Friend WithEvents LstSubProduct As System.Windows.Forms.CheckedListBox
    Friend WithEvents LstBranch As System.Windows.Forms.CheckedListBox
    Friend WithEvents LstSize As System.Windows.Forms.CheckedListBox
    Friend WithEvents LstTagType As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboMC As System.Windows.Forms.ComboBox
    Friend WithEvents CboHm As System.Windows.Forms.ComboBox
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CboWas As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ListBranch As System.Windows.Forms.ListView
    Friend WithEvents ListSubProduct As System.Windows.Forms.ListView
    Friend WithEvents ListProduct As System.Windows.Forms.ListView
    Friend WithEvents ListParty As System.Windows.Forms.ListView
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtWasPcs As System.Windows.Forms.TextBox
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents TxtWasFix As System.Windows.Forms.TextBox
    Friend WithEvents ListSize As System.Windows.Forms.ListView
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents TxtWasgm As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtWasPer As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMper As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMgm As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
