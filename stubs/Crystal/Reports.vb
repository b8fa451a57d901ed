' Stand-in for the Crystal Reports engines (CRAXDRT's Application/Report and CrystalDecisions' ReportDocument).
' The .rpt layouts are missing: a report here is its path, its log-on, its query and its parameter values;
' its rows come from running the query on the log-on's database through SqlClient.
Imports System.Data
Imports System.Data.SqlClient

Namespace Global.CrystalStandIn
    Friend Class ReportData
        Public Path As String = ""
        Public Server, Database, User, Password As String
        Public Query As String = ""
        Public Data As DataTable
        Public ReadOnly Parameters As New SortedDictionary(Of Integer, String)

        Public ReadOnly Property Title As String
            Get
                Return IO.Path.GetFileNameWithoutExtension(Path.Replace("\", "/"))
            End Get
        End Property

        Public Function HeaderLines() As List(Of String)
            Dim lines As New List(Of String) From {Title}
            For Each v In Parameters.Values
                If v.Trim() <> "" Then lines.Add(v.Trim())
            Next
            Return lines
        End Function

        ' The data given with SetDataSource, or the query's rows; an empty table when there is neither.
        Public Function Rows() As DataTable
            If Data IsNot Nothing Then Return Data
            Dim t As New DataTable
            If Query.Trim() = "" OrElse Server Is Nothing Then Return t
            Using cn As New SqlConnection("Data Source=" & Server & ";Initial Catalog=" & Database & ";User ID=" & User & ";Password=" & Password),
                  da As New SqlDataAdapter(Query, cn)
                da.Fill(t)
            End Using
            Return t
        End Function

        ' Header lines, then the column names and one line per row, tab-separated.
        Public Sub WriteTo(fileName As String)
            Dim t = Rows()
            Using w As New IO.StreamWriter(fileName, False, New Text.UTF8Encoding(False))
                For Each l In HeaderLines() : w.WriteLine(l) : Next
                w.WriteLine(String.Join(vbTab, t.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
                For Each r As DataRow In t.Rows
                    w.WriteLine(String.Join(vbTab, r.ItemArray.Select(Function(v) Convert.ToString(v).Replace(vbTab, " "))))
                Next
            End Using
        End Sub
    End Class
End Namespace

Namespace Global.CRAXDRT
    Public Class Application
        Public Function OpenReport(filePath As String) As Report
            Return New Report(filePath)
        End Function
    End Class

    Public Class Report
        Friend ReadOnly Data As New CrystalStandIn.ReportData
        Private ReadOnly _database As Database
        Private ReadOnly _parameters As ParameterFieldDefinitions
        Friend Sub New(path As String)
            Data.Path = path
            _database = New Database(Data)
            _parameters = New ParameterFieldDefinitions(Data)
        End Sub
        Public ReadOnly Property Database As Database
            Get
                Return _database
            End Get
        End Property
        Public ReadOnly Property ParameterFields As ParameterFieldDefinitions
            Get
                Return _parameters
            End Get
        End Property
        Public Property SQLQueryString As String
            Get
                Return Data.Query
            End Get
            Set(value As String)
                Data.Query = value
            End Set
        End Property
    End Class

    Public Class Database
        Private ReadOnly _tables As DatabaseTables
        Friend Sub New(data As CrystalStandIn.ReportData)
            _tables = New DatabaseTables(data)
        End Sub
        Public ReadOnly Property Tables As DatabaseTables
            Get
                Return _tables
            End Get
        End Property
    End Class

    ' The report's one table: the query's result.
    Public Class DatabaseTables
        Implements IEnumerable
        Private ReadOnly _tables As New List(Of DatabaseTable)
        Friend Sub New(data As CrystalStandIn.ReportData)
            _tables.Add(New DatabaseTable(data))
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _tables.GetEnumerator()
        End Function
    End Class

    Public Class DatabaseTable
        Private ReadOnly _data As CrystalStandIn.ReportData
        Friend Sub New(data As CrystalStandIn.ReportData)
            _data = data
        End Sub
        Public Sub SetLogOnInfo(pServerName As String, pDatabaseName As String, pUserID As String, pPassword As String)
            _data.Server = pServerName : _data.Database = pDatabaseName : _data.User = pUserID : _data.Password = pPassword
        End Sub
    End Class

    Public Class ParameterFieldDefinitions
        Private ReadOnly _data As CrystalStandIn.ReportData
        Friend Sub New(data As CrystalStandIn.ReportData)
            _data = data
        End Sub
        ' 1-based.
        Public ReadOnly Property Item(index As Integer) As ParameterFieldDefinition
            Get
                Return New ParameterFieldDefinition(_data, index)
            End Get
        End Property
    End Class

    Public Class ParameterFieldDefinition
        Private ReadOnly _data As CrystalStandIn.ReportData, _index As Integer
        Friend Sub New(data As CrystalStandIn.ReportData, index As Integer)
            _data = data : _index = index
        End Sub
        Public Sub AddCurrentValue(CurrentValue As Object)
            ' Each call here overwrites the parameter's single stored value, whereas the library's
            ' AddCurrentValue adds one more value to the parameter's current values.
            _data.Parameters(_index) = Convert.ToString(CurrentValue)
        End Sub
    End Class
End Namespace

Namespace Global.CrystalDecisions.CrystalReports.Engine
    Public Class ReportDocument
        Friend ReadOnly Data As New CrystalStandIn.ReportData
        Private ReadOnly _options As New CrystalDecisions.Shared.ExportOptions
        Private ReadOnly _connections As New CrystalDecisions.Shared.DataSourceConnections(Data)
        Private ReadOnly _subreports As New Subreports

        ''' <summary>
        ''' Only the path is recorded in this stub; the library's Load opens and reads the .rpt file
        ''' and fails when it cannot.
        ''' </summary>
        Public Sub Load(filename As String)
            Data.Path = filename
        End Sub
        Public ReadOnly Property ExportOptions As CrystalDecisions.Shared.ExportOptions
            Get
                Return _options
            End Get
        End Property
        Public ReadOnly Property DataSourceConnections As CrystalDecisions.Shared.DataSourceConnections
            Get
                Return _connections
            End Get
        End Property
        Public ReadOnly Property Subreports As Subreports
            Get
                Return _subreports
            End Get
        End Property
        Public Sub SetDatabaseLogon(user As String, password As String)
            Data.User = user : Data.Password = password
        End Sub
        Public Sub SetDataSource(dataSet As DataSet)
            ' Only the first table is kept here and any others are dropped, whereas the library
            ' passes every table of the DataSet to the report.
            Data.Data = If(dataSet.Tables.Count > 0, dataSet.Tables(0), Nothing)
        End Sub
        Public Sub SetDataSource(dataTable As DataTable)
            Data.Data = dataTable
        End Sub
        Public Sub SetParameterValue(index As Integer, val As Object)
            Data.Parameters(index) = Convert.ToString(val)
        End Sub
        ' Writes to ExportOptions' disk file.
        Public Sub Export()
            ' ExportFormatType is ignored in this stub, which always writes tab-separated text,
            ' unlike the library, which exports in the chosen format.
            Data.WriteTo(CType(_options.DestinationOptions, CrystalDecisions.Shared.DiskFileDestinationOptions).DiskFileName)
        End Sub
        ''' <summary>
        ''' formatType is ignored in this stub: the file is always the tab-separated UTF-8 text from
        ''' WriteTo, not the PDF, Word or Excel file that the library produces.
        ''' </summary>
        Public Sub ExportToDisk(formatType As CrystalDecisions.Shared.ExportFormatType, fileName As String)
            Data.WriteTo(fileName)
        End Sub
    End Class

    ' The layouts are missing, so no report has subreports.
    Public Class Subreports
        Public ReadOnly Property Count As Integer
            Get
                Return 0
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As ReportDocument
            Get
                Throw New ArgumentOutOfRangeException("index")
            End Get
        End Property
    End Class
End Namespace

Namespace Global.CrystalDecisions.Shared
    Public Class ExportOptions
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportFormatType As ExportFormatType
        Public Property DestinationOptions As Object
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

    Public Enum ExportFormatType
        NoFormat = 0
        WordForWindows = 3
        Excel = 4
        PortableDocFormat = 5
    End Enum

    Public Enum ExportDestinationType
        NoDestination = 0
        DiskFile = 1
    End Enum

    Public Class DataSourceConnections
        Private ReadOnly _connection As IConnectionInfo
        Friend Sub New(data As CrystalStandIn.ReportData)
            _connection = New ConnectionInfo(data)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                ' This stub always reports exactly one connection, whatever the report; in the
                ' library the count follows the connections the report uses.
                Return 1
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As IConnectionInfo
            Get
                If index <> 0 Then Throw New ArgumentOutOfRangeException("index")
                Return _connection
            End Get
        End Property
    End Class

    Public Interface IConnectionInfo
        Sub SetConnection(server As String, database As String, user As String, password As String)
    End Interface

    Friend Class ConnectionInfo
        Implements IConnectionInfo
        Private ReadOnly _data As CrystalStandIn.ReportData
        Public Sub New(data As CrystalStandIn.ReportData)
            _data = data
        End Sub
        Public Sub SetConnection(server As String, database As String, user As String, password As String) Implements IConnectionInfo.SetConnection
            _data.Server = server : _data.Database = database : _data.User = user : _data.Password = password
        End Sub
    End Class
End Namespace
