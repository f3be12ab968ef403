Imports System.Xml

Public Class CheckerTests

    ''' <summary>
    ''' Renders a node and its subtree as "Text(child, child)", recursively, so a CPU node with one
    ''' program prints as "CPU 318-2(Main)" and a leaf as its text alone.
    ''' </summary>
    Private Shared Function TreeText(ByVal Node As TreeNode) As String
        Dim children = Node.Nodes.Cast(Of TreeNode)().Select(Function(child) TreeText(child))
        Return Node.Text & If(Node.Nodes.Count > 0, "(" & String.Join(", ", children) & ")", "")
    End Function

    <Fact>
    Public Sub LoadProjectPutsProgramsUnderTheirCpuAndListsTheCpu318ProgramsByName()
        Dim tree As New TreeView, list As New ListView
        Call New LoadS7Project().LoadProject(TestProject(), tree, list, NewStatusBar())

        ' The root is the project, then stations, CPU modules and programs in file order. The list
        ' holds only the CPU 318 programs, sorted case-insensitively, so "backup" (b) comes before
        ' "Main" (m), with the station and module path in the second column.
        Assert.Equal("TestPlant(Station 416(CPU 416-2(Other, Other 2)), Station 318(CPU 318-2(Main)), Station 318 B(CPU 318-2(backup)))", TreeText(tree.Nodes(0)))
        Assert.Equal({"backup: Station 318 B\CPU 318-2", "Main: Station 318\CPU 318-2"}, list.Items.Cast(Of ListViewItem)().Select(Function(item) item.Text & ": " & item.SubItems(1).Text))
    End Sub

    <Fact>
    Public Sub LoadProjectWithoutAProjectFails()
        ' Assert.Throws(Of Exception) needs exactly Exception, not a subclass, with the localized
        ' message.
        Dim ex = Assert.Throws(Of Exception)(Sub() Call New LoadS7Project().LoadProject(Nothing, New TreeView, New ListView, NewStatusBar()))
        Assert.Equal(Strings.GetString("strNoProjectSelected"), ex.Message)
    End Sub

    <Fact>
    Public Sub CheckGivesOrganizationBlockSystemFunctionAndSourceFindingsSortedByLevel()
        Dim results = Check(TestProject(), "Main")

        Assert.Equal(1, results.Count)
        Dim program As CodeAnalyzer.ProgInfo = results(0)
        Assert.Equal("Main", program.ProgName)
        Dim found = Describe(program)
        Assert.Contains("OB41 0 AccuShortOB41 PL1", found)
        Assert.Contains("SFC51 0 SFC51ResultsDiffers PL2", found)
        Assert.Contains("FC1 24 LSTWCommand PL2", found)
        Dim levels = program.BlockInfos.Cast(Of CodeAnalyzer.BlockInfo)().Select(Function(info) info.ProblemLevel).ToList()
        ' OrderBy is stable and ascending, so the findings must already run from the lowest level
        ' to the highest for the two lists to match.
        Assert.Equal(levels.OrderBy(Function(level) level), levels)
    End Sub

    <Fact>
    Public Sub CheckLineRules()
        Dim program As CodeAnalyzer.ProgInfo = Check(TestProject(), "Main")(0)
        ' Sorted by the line number as an integer, so "FC1 8" comes before "FC1 11", which string
        ' order would swap.
        Dim lines = Describe(program).Where(Function(text) text.StartsWith("FC1 ")).OrderBy(Function(text) CInt(text.Split(" "c)(1)))

        Assert.Equal({
            "FC1 8 NRForConnectionOriented PL1",
            "FC1 11 NRForConnectionOriented PL2",
            "FC1 18 SFC51ResultsDiffers PL2",
            "FC1 20 EnterLeaveChanged PL1",
            "FC1 21 EnterLeaveChanged PL1",
            "FC1 22 PushPopPosChanged PL2",
            "FC1 23 PushPopPosChanged PL2",
            "FC1 24 LSTWCommand PL2",
            "FC1 26 JumpLogicalOp PL1"}, lines)
    End Sub

    <Fact>
    Public Sub ConvertToHtmlWritesAReportPerProgram()
        ' Check keeps the project's program order. Station 416's "Other" comes before "Main", so
        ' results(0) is Other and results(1) is Main, and the files line up the same way.
        Dim results = Check(TestProject(), "Main", "Other")
        Dim files As ArrayList = Nothing
        ' files starts as Nothing, so the converter must create the list itself.
        Assert.True(New HtmlConverter(Strings).ConvertToHtml(results, files, "TestPlant"))

        Assert.Equal({"Other", "Main"}, files.Cast(Of HtmlConverter.HtmlResult)().Select(Function(file) file.FileTitle))
        Dim main As New XmlDocument, other As New XmlDocument
        main.Load(CType(files(1), HtmlConverter.HtmlResult).FileName)
        other.Load(CType(files(0), HtmlConverter.HtmlResult).FileName)
        ' The first table of the Main report has one body row per finding.
        Assert.Equal(CType(results(1), CodeAnalyzer.ProgInfo).BlockInfos.Count, main.SelectNodes("/html/body/table[1]/tbody/tr").Count)
        Assert.Contains(Strings.GetString("strProblemLevel1"), main.SelectSingleNode("/html/body/table[2]").InnerText)
        ' Other has no findings, so its report has no table at all, yet it still carries the text
        ' of problem 25, the know-how note.
        Assert.Null(other.SelectSingleNode("//table"))
        Assert.Contains(Strings.GetString("strNoProblems"), other.InnerText)
        Assert.Contains(Strings.GetString("strProblemID025"), other.InnerText)
    End Sub

    <Fact>
    Public Sub ConfigManagerKeepsItsOptions()
        Dim saved As New ConfigManager
        saved.Load()
        Try
            saved.Data.Language = "English"
            saved.Save()
            Dim loaded As New ConfigManager
            loaded.Load()
            Assert.True(loaded.DataLoadedFromFile)
            Assert.Equal("English", loaded.Data.Language)

            ' A truncated document must make Load fail with this fixed message, not with the XML
            ' parser's own.
            IO.File.WriteAllText(saved.Path, "<ConfigManager><Data>")
            Dim ex = Assert.Throws(Of Exception)(Sub() Call New ConfigManager().Load())
            Assert.Equal("Could not load the configuration data.", ex.Message)
        Finally
            ' Removing the file leaves later tests, and the next run, without a saved
            ' configuration.
            IO.File.Delete(saved.Path)
        End Try
    End Sub

End Class
