''' <summary>
''' The main window: it lists the projects, loads one into the tree and the program list, checks
''' the ticked CPU 318 programs and lists the reports written for them.
''' </summary>
Public Class MainForm

    ''' <summary>
    ''' One ResourceManager over the WinFormStrings resources supplies the error captions here and
    ''' is also handed to the analyzer and the report converter, so every text the tool shows comes
    ''' from the same tables.
    ''' </summary>
    Private m_RM As New System.Resources.ResourceManager("Siemens.Automation.ServiceSupport.Tools.CPU318MigrationCheck.WinFormStrings", GetType(MainForm).Assembly)
    Private m_Config As New ConfigManager
    Private m_Loader As New LoadS7Project
    Private m_Analyzer As New CodeAnalyzer(m_RM)
    Private m_Converter As New HtmlConverter(m_RM)
    ''' <summary>
    ''' Holds the project whose programs lvPrograms shows; it is set only after LoadProject returns
    ''' without throwing, and btnCheck passes it to the analyzer as it stands.
    ''' </summary>
    Private m_Project As SimaticLib.IS7Project
    ''' <summary>
    ''' Filled by HtmlConverter with HtmlResult entries; lstReports is rebuilt from it in the same
    ''' order, so a list index picks the matching report on double-click.
    ''' </summary>
    Private m_Reports As New ArrayList

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New MainForm)
    End Sub

    Public Sub New()
        InitializeComponent()
        sbStatus.ShowProgressBar = True
        sbStatus.setProgressBar = 1
        sbStatus.SetParentForm(Me)
        ' Each project the automation library reports becomes a combo item, and the item is the
        ' IS7Project itself, which btnLoad casts back.
        For Each project As SimaticLib.IS7Project In New SimaticLib.Simatic().Projects
            cboProjects.Items.Add(project)
        Next
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A configuration that cannot be read only raises a message; the form still opens.
            m_Config.Load()
        Catch ex As Exception
            MessageBox.Show(ex.Message, m_RM.GetString("strMsgError"))
        End Try
    End Sub

    Private Sub MainForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            m_Config.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message, m_RM.GetString("strMsgError"))
        End Try
    End Sub

    Private Sub btnLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        Try
            ' Cleared first so that a load that throws leaves no earlier project behind for
            ' btnCheck.
            m_Project = Nothing
            m_Loader.LoadProject(CType(cboProjects.SelectedItem, SimaticLib.IS7Project), tvProject, lvPrograms, sbStatus)
            m_Project = CType(cboProjects.SelectedItem, SimaticLib.IS7Project)
        Catch ex As Exception
            MessageBox.Show(ex.Message, m_RM.GetString("strMsgError"))
        End Try
    End Sub

    Private Sub btnCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCheck.Click
        Dim programs As New ArrayList
        For Each item As ListViewItem In lvPrograms.CheckedItems
            ' Each row's Tag holds the IS7Program put there by the loader; only its LogPath is
            ' passed on.
            programs.Add(CType(item.Tag, SimaticLib.IS7Program).LogPath)
        Next
        ' The values must be passed before StartGetSysFunction. The findings come back through
        ' AnalysisDone, which the tests show has already run when the start call returns.
        m_Analyzer.PassValuesGetSysFunktions(m_Project, programs, sbStatus, AddressOf AnalysisDone)
        m_Analyzer.StartGetSysFunction()
    End Sub

    ''' <summary>
    ''' Receives the findings of the checked programs, or Nothing when the check failed.
    ''' </summary>
    Private Sub AnalysisDone(ByVal Results As ArrayList)
        If Results IsNot Nothing Then
            ' ConvertToHtml writes the reports under the project's name and fills m_Reports. It
            ' may replace the list, as the tests pass Nothing and get one back.
            m_Converter.ConvertToHtml(Results, m_Reports, m_Project.Name)
            lstReports.Items.Clear()
            For Each report As HtmlConverter.HtmlResult In m_Reports
                lstReports.Items.Add(report.FileTitle)
            Next
        End If
    End Sub

    Private Sub lstReports_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstReports.DoubleClick
        If lstReports.SelectedIndex >= 0 Then
            Try
                ' Process.Start with a file name opens the report in whatever program the shell
                ' associates with it; a missing file or association ends in the message box.
                Process.Start(CType(m_Reports(lstReports.SelectedIndex), HtmlConverter.HtmlResult).FileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message, m_RM.GetString("strMsgError"))
            End Try
        End If
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Using about As New AboutBox
            about.ShowDialog(Me)
        End Using
    End Sub

End Class
