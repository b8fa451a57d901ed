Partial Class FrmCustomerDetailsMaster
    Inherits System.Windows.Forms.Form

    Public WithEvents CboOrganisation As System.Windows.Forms.ComboBox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents DtpJDate As System.Windows.Forms.DateTimePicker
    Public WithEvents TxtDepositAmt As System.Windows.Forms.TextBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents CboClass As System.Windows.Forms.ComboBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents TxtGSTNo As System.Windows.Forms.TextBox
    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents TxtAdharNo As System.Windows.Forms.TextBox
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents ChkShNameAsc As System.Windows.Forms.CheckBox
    Public WithEvents TxtCustID As System.Windows.Forms.TextBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents TxtAddress2 As System.Windows.Forms.ComboBox
    Public WithEvents TxtAddress3 As System.Windows.Forms.ComboBox
    Public WithEvents CboStaff As System.Windows.Forms.ComboBox
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents TxtRemarks1 As System.Windows.Forms.ComboBox
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents CboStatus As System.Windows.Forms.ComboBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents CboFollowUp As System.Windows.Forms.ComboBox
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents CboCategoryS As System.Windows.Forms.ComboBox
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents ChkAlreadyMember As System.Windows.Forms.CheckBox
    Public WithEvents CboProfile As System.Windows.Forms.ComboBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents CboSalutationMember As System.Windows.Forms.ComboBox
    Public WithEvents CboSof As System.Windows.Forms.ComboBox
    Public WithEvents TxtWhatsappNo As System.Windows.Forms.TextBox
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents DtpCreatedDate As System.Windows.Forms.DateTimePicker
    Public WithEvents CboSalutationSof As System.Windows.Forms.ComboBox
    Friend WithEvents DtpRemainder As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpWeddingDate As System.Windows.Forms.DateTimePicker
End Class
