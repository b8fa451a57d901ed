''' <summary>The ADO helpers: a recordset of a query, and a connection to a database on a named server.</summary>
Public Module resChanger
    Public Function SKDATAADODB(ByVal Sql As String, ByVal Con As ADODB.Connection) As ADODB.Recordset
        Dim Rs As New ADODB.Recordset
        Rs.Open(Sql, Con)
        Return Rs
    End Function

    Public Function SKADODBConnection(ByVal Database As String, ByVal ServerName As String) As ADODB.Connection
        Dim Con As New ADODB.Connection
        Con.Open("Data Source=" & ServerName & ";Initial Catalog=" & Database & ";User ID=sa;Password=" & pass)
        Return Con
    End Function
End Module
