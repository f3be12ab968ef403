' MainForm, ConfigManager and the reports share files and forms, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Joins the program's classes as MainForm does, over the tests' project in data/.
''' </summary>
Friend Module TestHost

    Friend ReadOnly Strings As New Resources.ResourceManager("Siemens.Automation.ServiceSupport.Tools.CPU318MigrationCheck.WinFormStrings", GetType(LoadS7Project).Assembly)

    Friend Sub UseTestProjects()
        Environment.SetEnvironmentVariable("S7PROJECTS", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
    End Sub

    Friend Function TestProject() As SimaticLib.IS7Project
        UseTestProjects()
        Return New SimaticLib.Simatic().Projects(1)
    End Function

    ''' <summary>
    ''' A status bar with its progress bar on a form, as in the main window.
    ''' </summary>
    Friend Function NewStatusBar() As ProgressStatus
        Dim bar As New ProgressStatus
        bar.ShowProgressBar = True
        bar.setProgressBar = 1
        Dim form As New Form
        form.Controls.Add(bar)
        Return bar
    End Function

    ''' <summary>
    ''' Checks the named programs of the project and returns what the callback received.
    ''' </summary>
    Friend Function Check(ByVal Project As SimaticLib.IS7Project, ByVal ParamArray Names() As String) As ArrayList
        Dim received As ArrayList = Nothing
        Dim programs As New ArrayList
        For Each program As SimaticLib.IS7Program In Project.Programs
            If Array.IndexOf(Names, program.Name) >= 0 Then programs.Add(program.LogPath)
        Next
        Dim analyzer As New CodeAnalyzer(Strings)
        analyzer.PassValuesGetSysFunktions(Project, programs, NewStatusBar(), Sub(result) received = result)
        analyzer.StartGetSysFunction()
        Return received
    End Function

    ''' <summary>
    ''' The findings of a program as "block line problem level", in the order given.
    ''' </summary>
    Friend Function Describe(ByVal Program As CodeAnalyzer.ProgInfo) As List(Of String)
        Return Program.BlockInfos.Cast(Of CodeAnalyzer.BlockInfo)().Select(Function(info) String.Format("{0} {1} {2} PL{3}", info.BlockName, info.Line, CType(info.ProblemID, CreateBlockInfo_Problem), info.ProblemLevel)).ToList()
    End Function

    Friend Function FindControl(ByVal Parent As Control, ByVal Name As String) As Control
        Return Parent.Controls.Find(Name, True)(0)
    End Function

End Module
