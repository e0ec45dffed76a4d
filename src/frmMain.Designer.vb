<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits Form

    Private Sub InitializeComponent()
        Me.txtPath = New TextBox()
        Me.btnCreate = New Button()
        Me.btnOpen = New Button()
        Me.lstTables = New ListBox()
        Me.txtQuery = New TextBox()
        Me.txtParams = New TextBox()
        Me.btnRun = New Button()
        Me.dgvRows = New DataGridView()
        Me.lblStatus = New Label()
        Me.txtPath.Location = New Point(12, 12)
        Me.txtPath.Size = New Size(400, 20)
        Me.btnCreate.Location = New Point(418, 10)
        Me.btnCreate.Text = "Create"
        Me.btnOpen.Location = New Point(499, 10)
        Me.btnOpen.Text = "Open"
        Me.lstTables.Location = New Point(12, 40)
        Me.lstTables.Size = New Size(150, 290)
        Me.txtQuery.Location = New Point(168, 40)
        Me.txtQuery.Size = New Size(244, 20)
        Me.txtParams.Location = New Point(418, 40)
        Me.txtParams.Multiline = True
        Me.txtParams.Size = New Size(156, 60)
        Me.btnRun.Enabled = False
        Me.btnRun.Location = New Point(499, 106)
        Me.btnRun.Text = "Run"
        Me.dgvRows.Location = New Point(168, 135)
        Me.dgvRows.Size = New Size(406, 195)
        Me.lblStatus.Location = New Point(12, 336)
        Me.lblStatus.Size = New Size(562, 80)
        Me.ClientSize = New Size(586, 425)
        Me.Controls.AddRange(New Control() {Me.txtPath, Me.btnCreate, Me.btnOpen, Me.lstTables, Me.txtQuery, Me.txtParams, Me.btnRun, Me.dgvRows, Me.lblStatus})
        Me.Name = "frmMain"
        Me.Text = "Tracker Access Database"
    End Sub

    Friend WithEvents txtPath As TextBox
    Friend WithEvents btnCreate As Button
    Friend WithEvents btnOpen As Button
    Friend WithEvents lstTables As ListBox
    Friend WithEvents txtQuery As TextBox
    Friend WithEvents txtParams As TextBox
    Friend WithEvents btnRun As Button
    Friend WithEvents dgvRows As DataGridView
    Friend WithEvents lblStatus As Label
End Class
