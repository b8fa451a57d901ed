' Declares part of a Windows Forms class: it releases the form's component container when
' disposed, and holds the form's label, text box and panel controls plus form-level fields for SQL
' Server transactions, a data reader and numeric, boolean and string values.
Imports C1.Win.C1BarCode
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Resources
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmBarcodePrint
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on explicit disposal, not from a finalizer, and
            ' only if the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally lets the base form release its handle and controls even if disposing the
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these controls.
    ''' </summary>
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrintFormat As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents FrameBarCode As Panel
    Friend WithEvents LblTrans As Label

#Region "Types"
    Private R As Integer
    Dim FreeProcode As Integer
#End Region
#Region "Variable"

    Private GetRowSetRecord As Integer
    Dim SkChk As Boolean
    Dim PrintF As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String

    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim IntLineSet As Long
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy until closed.
    ''' </summary>
    Dim RsBarCode As SqlDataReader
    Private StartLine As Integer
    Private StartTagPosition As Integer

#End Region

End Class
