' Stand-in for the Windows-only Jet OLE DB provider and ADOX: what clsDatabase calls, on a SQLite file.
Imports Mono.Data.Sqlite

Namespace Global.ADOX
    Public Class Catalog
        Public Sub Create(ConnectString As String)
            Try
                SqliteConnection.CreateFile(New System.Data.OleDb.OleDbConnection(ConnectString).DataSource)
            Catch ex As Exception
                Throw New Runtime.InteropServices.COMException(ex.Message)
            End Try
        End Sub
    End Class
End Namespace

Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Public ReadOnly DataSource As String
        Friend ReadOnly Connection As SqliteConnection

        Public Sub New(ConnectionString As String)
            ' Only the Data Source keyword is read; Provider and all other keywords are ignored,
            ' whereas the real OleDbConnection opens through the named provider.
            DataSource = New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}("Data Source")
            Connection = New SqliteConnection("Data Source=" & DataSource & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub

        ''' <summary>
        ''' State is a method here but a property on the real OleDbConnection.
        ''' </summary>
        Public Function State() As ConnectionState
            Return Connection.State
        End Function

        ' SQLite's table type "table" is Jet's "TABLE".
        Public Function GetSchema(CollectionName As String) As DataTable
            GetSchema = Connection.GetSchema(CollectionName)
            For Each Row As DataRow In GetSchema.Rows
                Row("TABLE_TYPE") = UCase(Row("TABLE_TYPE"))
            Next
        End Function
    End Class

    Public Class OleDbParameter
        ' Unnamed, so that SQLite binds it to the next ? by position.
        Friend ReadOnly Parameter As New SqliteParameter

        Public Sub New(Name As String, Value As Object)
            Parameter.Value = Value
        End Sub
    End Class

    Public Class OleDbCommand
        Public ReadOnly Parameters As New List(Of OleDbParameter)
        Friend ReadOnly Command As SqliteCommand

        Public Sub New(Query As String, Connection As OleDbConnection)
            Command = New SqliteCommand(Query, Connection.Connection)
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly Command As OleDbCommand

        Public Sub New(Command As OleDbCommand)
            Me.Command = Command
        End Sub

        Public Function Fill(Table As DataTable) As Integer
            Command.Parameters.ForEach(Sub(p) Command.Command.Parameters.Add(p.Parameter))
            Return New SqliteDataAdapter(Command.Command).Fill(Table)
        End Function
    End Class
End Namespace
