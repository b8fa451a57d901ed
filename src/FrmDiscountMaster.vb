' Designer-generated partial part of a Windows Forms form that declares its child controls and the
' private state its other partial parts use for database work. The controls are list views,
' labels, check boxes, a text box, a date picker, a combo box and two flex grids. The private
' fields hold SQL commands, transactions, a data reader and working values shared by methods of
' the class. Dispose releases the designer's component container before the base form.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays Nothing until the designer creates components, so Dispose checks it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the container
        ' throws.
        Try
            ' Managed components are released only on an explicit Dispose, not when called from
            ' the finalizer.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' WithEvents lets other partial parts handle these controls' events with Handles clauses.
    ''' </summary>
    Friend WithEvents LstSubProduct As System.Windows.Forms.ListView
    Friend WithEvents LstBranch As System.Windows.Forms.ListView
    Friend WithEvents ChkFilter As System.Windows.Forms.CheckBox
    Friend WithEvents TxtRange As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents LstDesigner As System.Windows.Forms.ListView
    Friend WithEvents LstSize As System.Windows.Forms.ListView
    Friend WithEvents LstBrand As System.Windows.Forms.ListView
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents LstDesign As System.Windows.Forms.ListView
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents LstStyle As System.Windows.Forms.ListView
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents LstColour As System.Windows.Forms.ListView
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkMaxPcs As System.Windows.Forms.CheckBox
    Friend WithEvents ChkMinPcs As System.Windows.Forms.CheckBox
    Friend WithEvents LstStockGroup As System.Windows.Forms.ListView
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents CboDisc As System.Windows.Forms.ComboBox

    Private cuspurity As Double
    Private EntMode As Integer
    Private SkChk As Boolean
    Private DefaultWt As Double
    Private StrColumn As String
    Private StrInsert As String
    ''' <summary>
    ''' These transaction fields are Nothing until some method assigns them.
    ''' </summary>
    Private TRANS As SqlTransaction
    Private MAINS As SqlTransaction
    Public g As Short
    Private CUSNO As Short
    Private SkCon As String
    Private PStrInsert As String
    Private PStrColumn As String
    Private edno As Double
    Private cuscode As Double
    Private Ecuscode As Double
    Private ch As Integer
    Private chk As Boolean
    Private procode As String
    ''' <summary>
    ''' Commands and the reader live at class level, so they persist between method calls.
    ''' </summary>
    Private StrSql As SqlCommand
    Private StrSqlT As SqlCommand
    Private rss As SqlDataReader
End Class
