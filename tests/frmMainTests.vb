''' <summary>
''' Drives frmMain through its buttons, on a form given a random file name, and checks the status
''' text, the grid and the table list. One test builds a table, then inserts and selects with
''' positional parameters; the other covers an existing file, bad SQL, a missing file and an
''' unusable path.
''' </summary>
Public Class frmMainTests
    Private ReadOnly Form As New Tracker_Access_Database.frmMain

    Public Sub New()
        Form.Show()
        Form.txtPath.Text = IO.Path.GetRandomFileName()
    End Sub

    Private Sub Run(Query As String, ParamArray Values As String())
        Form.txtQuery.Text = Query
        Form.txtParams.Lines = Values
        Form.btnRun.PerformClick()
    End Sub

    <Fact>
    Public Sub CreatesOpensAndQueriesWithParameters()
        Form.btnCreate.PerformClick()
        Assert.Equal("Created " & Form.txtPath.Text, Form.lblStatus.Text)
        Form.btnOpen.PerformClick()
        Run("CREATE TABLE Tracker (Id INTEGER, Name TEXT)")
        Run("INSERT INTO Tracker VALUES (?, ?), (?, ?)", "1", "One", "2", "Two")
        Run("SELECT ? FROM Missing", "1")
        Run("SELECT Name FROM Tracker WHERE Id = ?", "2")
        Assert.Equal("1 records", Form.lblStatus.Text)
        Assert.Equal("Two", Form.dgvRows(0, 0).Value)
        Form.btnOpen.PerformClick()
        Assert.Equal({"Tracker"}, Form.lstTables.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub ShowsEachFailure()
        Form.btnCreate.PerformClick()
        ' The second create on the same path must report that the file already exists.
        Form.btnCreate.PerformClick()
        Assert.Equal(Form.txtPath.Text & " already exists", Form.lblStatus.Text)
        Form.btnOpen.PerformClick()
        Run("SELEKT 1")
        Assert.Matches("^ExecQuery called from frmMain(.|\n)*SELEKT 1", Form.lblStatus.Text)
        ' This path was never created, so opening fails when the tables are read and Run stays
        ' disabled.
        Form.txtPath.Text &= "-missing"
        Form.btnOpen.PerformClick()
        Assert.StartsWith("GetTables called from frmMain", Form.lblStatus.Text)
        Assert.False(Form.btnRun.Enabled)
        ' Puts the file under a folder that does not exist, so creation fails with an exception.
        Form.txtPath.Text &= "/x.mdb"
        Form.btnCreate.PerformClick()
        Assert.StartsWith("CreateFile called from frmMain", Form.lblStatus.Text)
    End Sub
End Class
