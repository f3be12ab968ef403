Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents cboProjects As System.Windows.Forms.ComboBox
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents btnCheck As System.Windows.Forms.Button
    Friend WithEvents tvProject As System.Windows.Forms.TreeView
    Friend WithEvents lvPrograms As System.Windows.Forms.ListView
    Friend WithEvents colProgram As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstReports As System.Windows.Forms.ListBox
    Friend WithEvents sbStatus As ProgressStatus

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.cboProjects = New System.Windows.Forms.ComboBox
        Me.btnLoad = New System.Windows.Forms.Button
        Me.btnCheck = New System.Windows.Forms.Button
        Me.tvProject = New System.Windows.Forms.TreeView
        Me.lvPrograms = New System.Windows.Forms.ListView
        Me.colProgram = New System.Windows.Forms.ColumnHeader
        Me.colPath = New System.Windows.Forms.ColumnHeader
        Me.lstReports = New System.Windows.Forms.ListBox
        Me.sbStatus = New ProgressStatus
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.mnuHelp)
        Me.mnuHelp.Text = "&Help"
        Me.mnuHelp.MenuItems.Add(Me.mnuAbout)
        Me.mnuAbout.Text = "&About..."
        '
        'cboProjects
        '
        Me.cboProjects.DisplayMember = "Name"
        Me.cboProjects.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProjects.Location = New System.Drawing.Point(12, 12)
        Me.cboProjects.Name = "cboProjects"
        Me.cboProjects.Size = New System.Drawing.Size(300, 21)
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(320, 11)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(75, 23)
        Me.btnLoad.Text = "Load"
        '
        'btnCheck
        '
        Me.btnCheck.Location = New System.Drawing.Point(400, 11)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(75, 23)
        Me.btnCheck.Text = "Check"
        '
        'tvProject
        '
        Me.tvProject.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.tvProject.Location = New System.Drawing.Point(12, 44)
        Me.tvProject.Name = "tvProject"
        Me.tvProject.Size = New System.Drawing.Size(250, 340)
        '
        'lvPrograms
        '
        Me.lvPrograms.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lvPrograms.CheckBoxes = True
        Me.lvPrograms.Columns.Add(Me.colProgram)
        Me.lvPrograms.Columns.Add(Me.colPath)
        Me.lvPrograms.Location = New System.Drawing.Point(270, 44)
        Me.lvPrograms.Name = "lvPrograms"
        Me.lvPrograms.Size = New System.Drawing.Size(358, 200)
        Me.lvPrograms.View = System.Windows.Forms.View.Details
        Me.colProgram.Text = "Program"
        Me.colProgram.Width = 150
        Me.colPath.Text = "Path"
        Me.colPath.Width = 200
        '
        'lstReports
        '
        Me.lstReports.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lstReports.Location = New System.Drawing.Point(270, 252)
        Me.lstReports.Name = "lstReports"
        Me.lstReports.Size = New System.Drawing.Size(358, 132)
        '
        'sbStatus
        '
        Me.sbStatus.Name = "sbStatus"
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(640, 414)
        Me.Controls.Add(Me.lstReports)
        Me.Controls.Add(Me.lvPrograms)
        Me.Controls.Add(Me.tvProject)
        Me.Controls.Add(Me.btnCheck)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.cboProjects)
        Me.Controls.Add(Me.sbStatus)
        Me.Menu = Me.MainMenu1
        Me.Name = "MainForm"
        Me.Text = "CPU 318 Migration Check"
        Me.ResumeLayout(False)

    End Sub

End Class
