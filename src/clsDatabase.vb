' Wraps a Jet OLE DB database file: it creates the file through ADOX, builds a connection, lists
' user tables and runs parameterized queries into a DataTable. CreateConnection must succeed
' before GetTables or ExecQuery, which open and close DBCon on each call. Parameters queued with
' AddParam are used by the next ExecQuery. Caught failures are stored as text in Exception rather
' than rethrown.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Public Class clsDatabase
    Private Const MODULENAME As String = "clsDatabase"
    Public DBCon As OleDbConnection
    Public DBCmd As OleDbCommand
    Public DBDA As OleDbDataAdapter
    Public DBDT As DataTable
    Public Params As New List(Of OleDbParameter)
    Public RecordCount As Integer
    Public Exception As String
    Public Tables As String
    ''' <summary>
    ''' Returns False and leaves the file alone when the path already exists.
    ''' </summary>
    Public Function CreateFile(ByRef strCalledFrom As String, ByRef strDatabasePathAndName As String) As Boolean
        Dim clsADOX As New ADOX.Catalog
        Try
            If IO.File.Exists(strDatabasePathAndName) Then
                CreateFile = False
            Else
                clsADOX.Create("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & strDatabasePathAndName & ";" & "Jet OLEDB:Engine Type=5")
                clsADOX = Nothing
                CreateFile = True
            End If
        Catch ex As COMException
            Exception = "CreateFile called from " & strCalledFrom & ": " & vbNewLine & ex.Message & vbNewLine
            CreateFile = False
        End Try
    End Function
    ''' <summary>
    ''' Only builds the connection without opening it, so a bad path shows up later when it is
    ''' opened.
    ''' </summary>
    Public Function CreateConnection(ByRef strCalledFrom As String, ByRef strDatabasePathAndName As String) As Boolean
        Try
            DBCon = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & strDatabasePathAndName & ";")
            Return True
        Catch ex As Exception
            Exception = "CreateConnection called from " & strCalledFrom & ": " & vbNewLine & ex.Message & vbNewLine
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds a tab-separated list with a trailing tab, e.g. "A&lt;tab&gt;B&lt;tab&gt;" for tables
    ''' A and B. On failure Tables and Exception keep any earlier value.
    ''' </summary>
    Public Sub GetTables(ByRef strCalledFrom As String)
        Dim TableRow As DataRow
        Dim TableList As String = ""
        Try
            DBCon.Open()
            DBDT = New DataTable
            DBDT = DBCon.GetSchema("TABLES")
            For Index As Integer = 0 To DBDT.Rows.Count - 1
                TableRow = DBDT.Rows(Index)
                If TableRow("TABLE_TYPE") = "TABLE" Then
                    TableList = TableList & TableRow("TABLE_NAME").ToString & vbTab
                End If
            Next
            Tables = TableList
        Catch ex As Exception
            Exception = "GetTables called from " & strCalledFrom & ": " & vbNewLine & ex.Message & vbNewLine
        End Try
        ' Placed after the Try so the connection closes whether or not listing succeeded.
        If DBCon.State = ConnectionState.Open Then DBCon.Close()
    End Sub
    Public Sub AddParam(ByVal Name As String, ByVal Value As Object)
        Params.Add(New OleDbParameter(Name, Value))
    End Sub
    ''' <summary>
    ''' OLE DB binds parameters by position, so AddParam calls must follow the placeholder order in
    ''' Query.
    ''' </summary>
    Public Sub ExecQuery(ByRef strCalledFrom As String, ByVal Query As String)
        Try
            ' Reset first so a failed query leaves zero rows and only this call's error.
            RecordCount = 0
            Exception = ""
            DBCon.Open()
            DBCmd = New OleDbCommand(Query, DBCon)
            Params.ForEach(Sub(p) DBCmd.Parameters.Add(p))
            DBDT = New DataTable
            DBDA = New OleDbDataAdapter(DBCmd)
            ' Fill returns the number of rows added.
            RecordCount = DBDA.Fill(DBDT)
        Catch ex As Exception
            Exception = "ExecQuery called from " & strCalledFrom & ": " & vbNewLine & ex.Message & vbNewLine & Query & vbNewLine
        End Try
        ' Cleared after every query, failed or not, so the next query starts with no parameters.
        Params.Clear()
        If DBCon.State = ConnectionState.Open Then DBCon.Close()
    End Sub

End Class
