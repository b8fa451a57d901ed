' Declares the controls and form-level state for a Windows form, and supplies its disposal logic.
' The controls are two date pickers, two combo boxes, a flex grid, labels, and eighteen text
' boxes. The text boxes fall into six sets of three, with name endings Tot, TotSele and TotBal.
' Dispose releases the designer component container before handing off to the base form.
Imports BL
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base Form disposal still runs if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), and the
            ' null check covers a form whose designer never created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal tears down the window handle and the child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses attach to these controls, and Friend exposes
    ''' them to the rest of the assembly.
    ''' </summary>
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtTotSales As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotSeleSales As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotBalSales As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotBalPurchase As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotSelePurchase As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotPurChase As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtTotBalPurchaseG As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotSelePurchaseG As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotPurChaseG As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotBalSalesG As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotSeleSalesG As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotSalesG As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotBalPurchaseS As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotSelePurchaseS As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotPurChaseS As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotBalSalesS As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotSeleSalesS As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotSalesS As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtTotBalCash As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotSeleCash As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotCash As System.Windows.Forms.TextBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Class-level Dim declares Private fields shared by every instance method of the form,
    ''' starting at 0, False or Nothing.
    ''' </summary>
    Dim R As Integer
    Dim RowSet As Integer
    Dim DataFind As Boolean
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' BooBranch and BooPCounter have no As of their own, so they take the Boolean of BooProName;
    ''' all five fields start False.
    ''' </summary>
    Private BooBranch, BooPCounter, BooProName As Boolean, BooSubProName As Boolean, BooTagtype As Boolean
End Class
