Partial Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtOpStk As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TxtWholeSaleRate5R As System.Windows.Forms.TextBox
    Friend WithEvents TxtWholeSaleRate4R As System.Windows.Forms.TextBox
    Friend WithEvents TxtWholeSaleRate3R As System.Windows.Forms.TextBox
    Friend WithEvents TxtWholeSaleRate2R As System.Windows.Forms.TextBox
    Friend WithEvents TxtWholeSaleRate1R As System.Windows.Forms.TextBox
    Friend WithEvents TxtSalRateR As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtPurRateR As System.Windows.Forms.TextBox
    Friend WithEvents TxtMRPR As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents chkBulkRate As System.Windows.Forms.CheckBox
    Friend WithEvents CboActive As System.Windows.Forms.ComboBox
    Friend WithEvents CboUnit As System.Windows.Forms.ComboBox
    Friend WithEvents ChkIncentive As System.Windows.Forms.CheckBox
    Friend WithEvents ChkUnit As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPurchaseReturn As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSalesReturn As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRate As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPurchase As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSales As System.Windows.Forms.CheckBox
    Friend WithEvents CboTagType As System.Windows.Forms.ComboBox
    Friend WithEvents CboProduct As System.Windows.Forms.ComboBox
    Friend WithEvents TxtShName As System.Windows.Forms.TextBox
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents TxtPieces As System.Windows.Forms.TextBox
End Class
