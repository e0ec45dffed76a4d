''' <summary>
''' Creates a database file, opens one to list its tables, and runs a query whose rows fill dgvRows,
''' showing each result in lblStatus. An empty clsDatabase.Exception counts as success; btnOpen
''' replaces DB and enables btnRun only then.
''' </summary>
Public Class frmMain
    Private DB As clsDatabase

    Private Sub btnCreate_Click(sender As Object, e As EventArgs) Handles btnCreate.Click
        Dim NewDB As New clsDatabase
        If NewDB.CreateFile(Name, txtPath.Text) Then
            lblStatus.Text = "Created " & txtPath.Text
        Else
            lblStatus.Text = If(NewDB.Exception = "", txtPath.Text & " already exists", NewDB.Exception)
        End If
    End Sub

    ' A fresh clsDatabase for each file, as GetTables keeps an earlier file's Tables and Exception.
    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        DB = New clsDatabase
        lstTables.Items.Clear()
        If DB.CreateConnection(Name, txtPath.Text) Then DB.GetTables(Name)
        btnRun.Enabled = DB.Exception = ""
        ' Tables holds names split by tabs; RemoveEmptyEntries drops empty pieces such as the one
        ' after a trailing tab.
        If btnRun.Enabled Then lstTables.Items.AddRange(DB.Tables.Split({ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries))
        lblStatus.Text = If(btnRun.Enabled, "Opened " & txtPath.Text, DB.Exception)
    End Sub

    ' One parameter a line, in the order of the query's ? placeholders.
    Private Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click
        For Each Value In txtParams.Lines
            DB.AddParam("", Value)
        Next
        DB.ExecQuery(Name, txtQuery.Text)
        ' A failed query leaves the earlier rows in the grid.
        If DB.Exception = "" Then dgvRows.DataSource = DB.DBDT
        lblStatus.Text = If(DB.Exception = "", DB.RecordCount & " records", DB.Exception)
    End Sub
End Class
