' Stand-in for Microsoft ActiveX Data Objects (ADODB): a Connection and a Recordset (a snapshot of the
' rows read, positioned on the first) over System.Data.SqlClient, with only the members the program calls.
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient

Namespace ADODB

    Public Class Connection
        Friend Sql As SqlConnection
        Friend Transaction As SqlTransaction

        ' A SqlClient connection string; an OLE DB "Provider=..." part is left out.
        Public Sub Open(ConnectionString As String)
            Dim b As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            b.Remove("Provider")
            Sql = New SqlConnection(b.ConnectionString)
            Sql.Open()
        End Sub

        ' 1 (adStateOpen) or 0 (adStateClosed).
        Public ReadOnly Property State As Integer
            Get
                Return If(Sql IsNot Nothing AndAlso Sql.State = ConnectionState.Open, 1, 0)
            End Get
        End Property

        Public Function BeginTrans() As Integer
            Transaction = Sql.BeginTransaction()
            Return 1
        End Function

        Public Sub CommitTrans()
            Transaction.Commit()
            Transaction = Nothing
        End Sub

        Public Sub RollbackTrans()
            Transaction.Rollback()
            Transaction = Nothing
        End Sub

        Public Function Execute(CommandText As String) As Recordset
            Dim rs As New Recordset
            rs.Open(CommandText, Me)
            Return rs
        End Function

        Friend Function Read(sql As String) As DataTable
            Using cmd As New SqlCommand(sql, Me.Sql, Transaction), reader = cmd.ExecuteReader()
                Dim t As New DataTable
                ' A statement that returns no result set still leaves this Recordset open here,
                ' with State 1 and no rows, whereas ADO leaves such a Recordset closed, with State
                ' 0.
                If reader.FieldCount > 0 Then t.Load(reader)
                Return t
            End Using
        End Function
    End Class

    Public Class Recordset
        Private _rows As DataTable

        ' Runs the statement on the connection (inside its transaction, if one is open) and keeps the rows.
        Public Sub Open(Source As String, ActiveConnection As Connection)
            _rows = ActiveConnection.Read(Source)
        End Sub

        Public ReadOnly Property State As Integer
            Get
                Return If(_rows Is Nothing, 0, 1)
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                Return _rows.Rows.Count = 0
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return _rows.Rows.Count = 0
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(_rows, _rows.Rows(0))
            End Get
        End Property

        Public Sub Close()
            ' Closing a Recordset that is already closed raises no error in this stub, unlike ADO,
            ' which raises one.
            _rows = Nothing
        End Sub
    End Class

    Public Class Fields
        Private ReadOnly _table As DataTable, _row As DataRow
        Friend Sub New(table As DataTable, row As DataRow)
            _table = table : _row = row
        End Sub
        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Return New Field(_row(If(TypeOf Index Is String, _table.Columns(CStr(Index)), _table.Columns(CInt(Index)))))
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly _value As Object
        Friend Sub New(value As Object)
            _value = value
        End Sub
        Public ReadOnly Property Value As Object
            Get
                Return _value
            End Get
        End Property
    End Class

End Namespace
