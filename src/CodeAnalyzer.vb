' Scans the selected programs of an S7 project for blocks and code patterns and records one
' finding per match, grouped per program. The caller sets the project, the selected program log
' paths, the status bar and an optional callback through PassValuesGetSysFunktions, then calls
' StartGetSysFunction. For each program, GetBlocks fills four shared lists, CheckOBs and
' CheckSysFunctions add block-level findings, and SourceCheck exports every FC, FB, OB and DB as
' source text to a temporary folder. That text is then scanned line by line by AnalyzeSources and
' CheckLine. Cancelling is signalled by throwing an exception that StartGetSysFunction catches,
' and results go either to the callback or to the return value.
Option Strict On
Option Explicit On 

Imports System.IO
Imports SimaticLib
Imports System.Text.RegularExpressions

Public Class CodeAnalyzer
    ' ********************************************************************
    ' *** user types
    ' ********************************************************************

    '# begin CR000315
    Public Structure ProgInfo
        Public ProgName As String
        Public ProgLogPath As String
        ''' <summary>
        ''' Holds BlockInfo values only; CheckPrograms sorts them with m_BlockinfoComparer before
        ''' the ProgInfo is stored in m_Result.
        ''' </summary>
        Public BlockInfos As ArrayList
    End Structure
    Public Structure BlockName
        ''' <summary>
        ''' Absolute is Block.Name, for example "SFC20", and is the key that CheckSysFunctionBlock,
        ''' CheckOrganizationBlock and GetSystemFunctionBlock compare against.
        ''' </summary>
        Public Absolute As String
        Public Symbolic As String
        ''' <summary>
        ''' A default BlockName has Block = Nothing, which CheckSysFunctionBlock treats as "no
        ''' system function found" and returns False.
        ''' </summary>
        Public Block As IS7Block
    End Structure
    Public Structure BlockInfo
        Public BlockName As String
        Public Logpath As String
        Public CodeLine As String
        ''' <summary>
        ''' Line is the 1-based line in the exported source file, counted from its very first line;
        ''' 0 marks a block-level finding that has no code line.
        ''' </summary>
        Public Line As Long
        ''' <summary>
        ''' ProblemLevel and ProblemID hold CreateBlockInfo_ProblemLevel and CreateBlockInfo_Problem
        ''' values stored as Integer.
        ''' </summary>
        Public ProblemLevel As Integer
        Public ProblemID As Integer
    End Structure
    '# end CR000315

    ' ********************************************************************
    ' *** variables
    ' ********************************************************************
    '# begin CR000419
    Private m_Programs As ArrayList
    ''' <summary>
    ''' m_Programs holds program LogPath strings, because CheckPrograms tests membership with
    ''' Contains(S7Program.LogPath).
    ''' </summary>
    Private m_Project As IS7Project
    '# end CR000419

    Private m_BlocksToCheck As New ArrayList
    ''' <summary>
    ''' m_SysFunctions, m_OBs and m_DBs are refilled for each program; only blocks in
    ''' m_BlocksToCheck are exported and scanned, so SFCs and SFBs are only looked up, never
    ''' scanned.
    ''' </summary>
    Private m_SysFunctions As New ArrayList
    Private m_OBs As New ArrayList
    Private m_DBs As New ArrayList
    ''' <summary>
    ''' m_Result is returned or handed to the callback as the same list instance, and CheckPrograms
    ''' clears it at the start of the next run.
    ''' </summary>
    Private m_Result As New ArrayList

    Private m_StatusBar As ProgressStatus

    Private m_BlockinfoComparer As New BlockInfoComparer
    'just one code generation for every program
    'otherwise it runs to slow
    Private m_SourcePath As String = System.IO.Path.GetTempPath() & "96e7adec-6110-4a30-acc9-9a06ff0c148c\"
    ''' <summary>
    ''' When set, StartGetSysFunction reports through this delegate instead of through its return
    ''' value.
    ''' </summary>
    Private m_GetSysFunctionCallback As GetSysFunctionsCallback
    
    '# begin CR000236
    Private m_RM As System.Resources.ResourceManager

    ' messages from resource files
    Private strStartAnalysis As String
    Private strAnalyzing As String
    Private strFinishedAnalysis As String
    Private strReady As String
    Private strAnalyseFileError As String
    Private strStartImport As String
    Private strImportFromProgram As String
    Private strImportFinished As String
    Private strExporting As String
    '# end CR000236

    Private regExGetSymbol As New Regex("^""[^""]+""", RegexOptions.Compiled)
    ''' <summary>
    ''' Matches an absolute system function reference at the start of a line, such as "SFC 20" or
    ''' "SFB  4"; spaces are removed later to get the key "SFC20".
    ''' </summary>
    Private regExSysFunctionAbs As New Regex("^SF(C|B){1} +[0-9]{1,5}", RegexOptions.Compiled)
    ''' <summary>
    ''' Matches bit logic instructions U, UN, O, ON, X and XN followed by a space or "(", or a
    ''' closing ")", at the start of a line.
    ''' </summary>
    Private regExLogicalOperation As New Regex("^(U |UN |O |ON |X |XN |U\(|UN\(|O\(|ON\(|X\(|XN\(|\))", RegexOptions.Compiled)
    Private regExLStw As New Regex("^L +STW", RegexOptions.Compiled)
    ''' <summary>
    ''' Matches an SZL_ID parameter whose hex word ends in 91, for example "SZL_ID := W#16#0091,"
    ''' with the two leading digits "00".
    ''' </summary>
    Private regExSzlID As New Regex("^ *SZL_ID *:= *W#16#[0-9,A-F]{1,2}91,", RegexOptions.Compiled)
    ''' <summary>
    ''' Matches the NR parameter assignment line that follows a CALL in generated source.
    ''' </summary>
    Private regExNr As New Regex("^ *NR *:=", RegexOptions.Compiled)

    Public Sub New(ByRef ResourceManager As System.Resources.ResourceManager)
        '# begin CR000236
        m_RM = ResourceManager
        ' load the strings from the resource files
        LoadStrings()
        ' Removes a source folder left over from an earlier run before any analysis starts.
        DeleteSourceFiles()
        '# end CR000236
    End Sub
    '# begin CR000419
    Public Sub PassValuesGetSysFunktions(ByVal Step7Project As IS7Project, ByVal S7Programs As ArrayList, ByRef Statusbar As ProgressStatus, ByVal Callback As GetSysFunctionsCallback)
        ' Must run before StartGetSysFunction, since CheckPrograms reads m_Project, m_Programs and
        ' m_StatusBar without checking for Nothing.
        m_Project = Step7Project
        m_Programs = S7Programs
        m_StatusBar = Statusbar
        m_GetSysFunctionCallback = Callback
    End Sub
    '# end CR000419

    ' ********************************************************************
    ' Name    : StartGetSysFunction
    ' ********************************************************************
    '# begin CR000419
    Public Function StartGetSysFunction() As ArrayList
        ' With a callback, the results are passed to it and the function returns Nothing. Without
        ' one, m_Result is returned. Any exception, including the "Cancel" one thrown during the
        ' scan, hides the progress and yields Nothing by the same route.
        Try
            CheckPrograms()

            If Not m_GetSysFunctionCallback Is Nothing Then
                m_GetSysFunctionCallback(m_Result)
            Else
                Return m_Result
            End If
        Catch ex As Exception
            m_StatusBar.HideProgress()
            m_StatusBar.StatusText = strReady
            If Not m_GetSysFunctionCallback Is Nothing Then
                m_GetSysFunctionCallback(Nothing)
            Else
                Return Nothing
            End If
        End Try

        '# end CR000419
    End Function

    ' ********************************************************************
    ' Name    : CheckPrograms
    ' ********************************************************************
    Private Sub CheckPrograms()
        Dim S7Program As IS7Program
        Dim ProgInfo As ProgInfo

        ' Each selected program increments the progress three times (entry, after GetBlocks, after
        ' the checks), so for 2 selected programs the maximum is 6.
        m_Result.Clear()
        '# begin CR000419
        m_StatusBar.SetValues(strStartAnalysis, m_Programs.Count * 3, 0)
        '# end CR000419
        m_StatusBar.ShowProgress(False)
        ' Programs are visited in project order, not in the order of m_Programs, and only those
        ' whose LogPath was selected are analyzed.
        For Each S7Program In m_Project.Programs
            '# begin CR000419
            If m_Programs.Contains(S7Program.LogPath) Then
                m_StatusBar.StatusText = strAnalyzing & ": """ & S7Program.LogPath & """"
                '# end CR000419
                m_StatusBar.Increment()
                If m_StatusBar.CancelClicked Then
                    ' This exception is caught by StartGetSysFunction, which resets the status bar
                    ' and reports Nothing.
                    Throw New Exception("Cancel")
                End If
                ' Selected items of any other type still get their first progress increment but
                ' add no ProgInfo to the result.
                If S7Program.Type = S7SWObjType.S7Program Or S7Program.Type = S7SWObjType.MProgram Then
                    ' initialize some variables
                    ProgInfo = New ProgInfo
                    ProgInfo.ProgName = S7Program.Name
                    ProgInfo.ProgLogPath = S7Program.LogPath
                    ProgInfo.BlockInfos = New ArrayList
                    ' These lists are fields shared across programs, so they must be emptied
                    ' before GetBlocks fills them for the current program.
                    m_BlocksToCheck.Clear()
                    m_SysFunctions.Clear()
                    m_OBs.Clear()
                    m_DBs.Clear()

                    ' collect blocks and checks
                    GetBlocks(S7Program, m_BlocksToCheck, m_SysFunctions, m_OBs, m_DBs)
                    m_StatusBar.Increment()

                    ' check all blocks
                    CheckOBs(ProgInfo)
                    CheckSysFunctions(ProgInfo)
                    SourceCheck(ProgInfo)
                    m_StatusBar.Increment()

                    ' sort the list
                    ProgInfo.BlockInfos.Sort(m_BlockinfoComparer)

                    ' save block infos
                    m_Result.Add(ProgInfo)
                End If
            End If
        Next S7Program
        ' The finished text is set and then immediately replaced by the ready text once the
        ' progress bar is hidden.
        m_StatusBar.StatusText = strFinishedAnalysis
        m_StatusBar.HideProgress()
        m_StatusBar.StatusText = strReady
    End Sub
#Region "block collection"
    ' ********************************************************************
    ' Name    : GetBlocks
    ' Aufgabe : Collect all blocks and user defined data types
    ' ********************************************************************
    Private Sub GetBlocks(ByRef Program As IS7Program, ByRef alBlocksToCheck As ArrayList, ByRef alSysFunctions As ArrayList, ByRef alOBs As ArrayList, ByRef alDBs As ArrayList)
        ' Walks only folders directly under the program and items directly inside them. SFCs and
        ' SFBs go only to the system function list, FCs and FBs only to the check list, and OBs
        ' and DBs to both the check list and their own list. Other block types are not collected.
        Dim S7Block As IS7Block
        Dim S7Container As IS7SWItem
        Dim S7SWItem As IS7SWItem

        For Each S7Container In Program.Next
            ' update progress bar
            m_StatusBar.Parent.Refresh()
            If S7Container.Type = S7SWObjType.S7Folder Then
                For Each S7SWItem In S7Container.Next
                    If m_StatusBar.CancelClicked Then
                        Throw New Exception("Cancel")
                    End If
                    If S7SWItem.Type = S7SWObjType.S7Block Then
                        S7Block = DirectCast(S7SWItem, IS7Block)
                        Select Case S7Block.ConcreteType
                            Case S7BlockType.S7_SFC, S7BlockType.S7_SFB
                                alSysFunctions.Add(CreateBlockName(S7Block))
                            Case S7BlockType.S7_FC, S7BlockType.S7_FB
                                alBlocksToCheck.Add(CreateBlockName(S7Block))
                            Case S7BlockType.S7_OB
                                alBlocksToCheck.Add(CreateBlockName(S7Block))
                                alOBs.Add(CreateBlockName(S7Block))
                            Case S7BlockType.S7_DB
                                alBlocksToCheck.Add(CreateBlockName(S7Block))
                                alDBs.Add(CreateBlockName(S7Block))
                        End Select
                    End If
                Next S7SWItem
            End If
        Next S7Container
    End Sub
#End Region
#Region "source check"
    ''' <summary>
    ''' Captures both names once, so later lookups compare strings without querying the block again.
    ''' </summary>
    Private Function CreateBlockName(ByRef Block As IS7Block) As BlockName
        Dim result As New BlockName
        result.Absolute = Block.Name
        result.Symbolic = Block.SymbolicName
        result.Block = Block
        Return result
    End Function
    ''' <summary>
    ''' SourceCheck temporarily switches the progress bar to a per-block scale of block count plus
    ''' one, with one step per exported block and one for the analysis. For example, 10 blocks give
    ''' a maximum of 11. Afterwards it restores ProgressMax and ProgressValue so the per-program
    ''' count in CheckPrograms continues where it was.
    ''' </summary>
    Private Sub SourceCheck(ByRef ProgInfo As ProgInfo)
        Dim ProgressMax As Integer
        Dim ProgressValue As Integer
        Dim ProgressMin As Integer
        Dim FileNames As New ArrayList
        Dim statusText As String

        'save status
        statusText = m_StatusBar.StatusText
        ProgressValue = m_StatusBar.ProgressValue
        ProgressMax = m_StatusBar.ProgressMax
        ProgressMin = m_StatusBar.ProgressMin

        ' Progressbar increments
        m_StatusBar.StatusText = statusText
        m_StatusBar.ProgressMax = m_BlocksToCheck.Count + 1
        m_StatusBar.ProgressValue = 0

        ' create sources
        CreateSources(m_BlocksToCheck, FileNames, statusText)
        m_StatusBar.StatusText = statusText & " (" & strAnalyzing & "...)"
        m_StatusBar.Increment()

        ' analyze sources
        AnalyzeSources(m_BlocksToCheck, FileNames, ProgInfo)

        ' delete Source Files
        DeleteSourceFiles()

        'restore status
        m_StatusBar.ProgressMax = ProgressMax
        m_StatusBar.ProgressValue = ProgressValue
    End Sub

    ''' <summary>
    ''' Deletes the whole temporary source folder recursively; any failure, for example a file still
    ''' open elsewhere, is ignored and the folder may remain.
    ''' </summary>
    Private Sub DeleteSourceFiles()
        Try
            If Directory.Exists(m_SourcePath) Then Directory.Delete(m_SourcePath, True)
        Catch ex As Exception
            ' no handling required
        End Try
    End Sub

    ''' <summary>
    ''' Each block gets a unique empty file from GetTempFileName, which is moved into m_SourcePath
    ''' by swapping the temp path prefix. For example, a file created in the temp folder as
    ''' "tmp1A.tmp" becomes m_SourcePath &amp; "tmp1A.tmp". The entry added to FileNames is the file
    ''' path, "KnowHowProtection" or "none".
    ''' </summary>
    Private Sub CreateSources(ByRef BlocksToCheck As ArrayList, ByRef FileNames As ArrayList, ByVal StatusText As String)
        Dim S7Block As IS7Block3
        Dim Block As BlockName
        Dim strLanguage As String
        Dim strTempFile As String
        Dim strTempPath As String
        Dim ex As Exception

        strTempPath = System.IO.Path.GetTempPath()

        ' create output path
        Try
            ' Starts from an empty folder so files exported for a previous program cannot be
            ' picked up again.
            If Directory.Exists(m_SourcePath) Then Directory.Delete(m_SourcePath, True)
        Catch ex
            ' no handling required
        End Try

        If Directory.Exists(m_SourcePath) = False Then Directory.CreateDirectory(m_SourcePath)

        ' create code files
        For iCount As Integer = 0 To BlocksToCheck.Count - 1
            If m_StatusBar.CancelClicked Then
                DeleteSourceFiles()
                Throw New Exception("Cancel")
            End If

            ' get current block
            Block = CType(BlocksToCheck.Item(iCount), BlockName)

            ' get temp file name
            strTempFile = System.IO.Path.GetTempFileName()

            ' This branch is a fallback that derives the prefix to replace from the folder of the
            ' newly created temp file.
            If strTempPath Is Nothing Then
                strTempPath = System.IO.Directory.GetParent(strTempFile).ToString
            End If

            ' move to source path
            System.IO.File.Move(strTempFile, Replace(strTempFile, strTempPath, m_SourcePath))

            ' get the file name in source path
            strTempFile = Replace(strTempFile, strTempPath, m_SourcePath)
            ' save to source path
            m_StatusBar.StatusText = StatusText & " (" & strExporting & ": " & Block.Block.Name & ")"
            m_StatusBar.Increment()

            ' The IS7Block3 interface gives access to KnowHowProtection and GenerateSource, which
            ' the base block interface does not offer here.
            S7Block = CType(Block.Block, IS7Block3)

            Try
                ' save language
                If S7Block.KnowHowProtection = False Then
                    strLanguage = S7Block.Language
                    ' The file path is added only after GenerateSource returns, so a failed export
                    ' never leaves a half-written path in FileNames.
                    S7Block.GenerateSource(strTempFile, 0)
                    FileNames.Add(strTempFile)
                Else
                    FileNames.Add("KnowHowProtection")
                End If

            Catch ex
                ' error creating file
                If System.IO.File.Exists(strTempFile) Then System.IO.File.Delete(strTempFile)

                ' The "none" marker keeps FileNames aligned with BlocksToCheck, and AnalyzeSources
                ' skips such entries.
                FileNames.Add("none")
                Continue For
            End Try

        Next iCount
    End Sub

    ''' <summary>
    ''' AnalyzeSources reads each exported file in code page 1252 and ignores lines until one equals
    ''' "BEGIN". After that, every line not starting with "//" is trimmed and passed to CheckLine.
    ''' The state CheckLine needs across lines (last CALL, its text, the previous raw line) lives in
    ''' locals declared outside the block loop.
    ''' </summary>
    Private Sub AnalyzeSources(ByRef BlocksToCheck As ArrayList, ByRef FileNames As ArrayList, ByRef ProgramInfo As ProgInfo)
        Dim tempBlock As BlockName
        Dim tempSysFunctionCall As BlockName
        Dim tempSysFunctionCallCodeLine As String = ""
        Dim blockKnowHowProtection As Boolean = False

        Dim actBlock As BlockName

        Dim tempFileName As String
        Dim tempLine As String
        Dim index As Integer
        Dim inputReader As System.IO.StreamReader
        Dim beginFound As Boolean
        Dim jumpLabel As String
        Dim orgLine As String
        Dim prevLine As String
        Dim lineCounter As Integer

        For count As Integer = 0 To BlocksToCheck.Count - 1
            ' check cancel
            If m_StatusBar.CancelClicked Then
                DeleteSourceFiles()
                Throw New Exception("Cancel")
            End If

            'get temporary filename
            tempFileName = CType(FileNames.Item(count), String)
            ' Protected blocks have no source; they only set a flag that produces a single
            ' program-wide finding after the loop.
            Select Case tempFileName
                Case "none"
                    Continue For
                Case "KnowHowProtection"
                    blockKnowHowProtection = True
                Case Else
                    ' save actual block
                    actBlock = CType(BlocksToCheck.Item(count), BlockName)
                    ' open file
                    inputReader = New StreamReader(tempFileName, System.Text.Encoding.GetEncoding(1252))
                    ' The Finally ensures the reader is closed even if CheckLine throws.
                    Try
                        ' ***** read 1st line *****
                        ' "BEGIN"-comand found ?
                        ' no => read next line
                        beginFound = False
                        ' lineCounter counts every line read, including those before BEGIN, so the
                        ' reported number matches the line in the generated file.
                        lineCounter = 0
                        Do
                            ' save previous code line
                            If Not tempLine Is Nothing Then prevLine = tempLine
                            ' read next line
                            tempLine = inputReader.ReadLine()
                            ' exit if EOF
                            If tempLine Is Nothing Then Exit Do

                            ' Counted only after the EOF test, so the counter never includes the
                            ' final Nothing read.
                            lineCounter = lineCounter + 1

                            ' look for first line (BEGIN)
                            If tempLine = "BEGIN" Then beginFound = True

                            ' "UNLINKED" is handled in the ElseIf below, which runs only while
                            ' BEGIN has not yet been seen.
                            If beginFound And Not tempLine.StartsWith("//") Then

                                ' The untouched line is kept for the report, while tempLine is
                                ' reduced for pattern matching.
                                orgLine = tempLine

                                ' ***** jump labels *****
                                ' search for ":"
                                index = Mid(tempLine, 1, 5).IndexOf(":")
                                ' found jump label ?
                                If index >= 0 And index <= 4 Then
                                    ' yes => save label to jump
                                    jumpLabel = Mid(tempLine, 1, index)
                                Else
                                    ' no => set label to jump to null
                                    jumpLabel = Nothing
                                End If

                                ' delete comments
                                ' first search for start of comment
                                index = tempLine.IndexOf("//")

                                ' comments found ?
                                If index <> -1 Then
                                    ' yes => delete comments
                                    ' Only the text before "//" is kept, and ";" is searched
                                    ' afterwards, so a ";" inside a comment does not end the
                                    ' statement.
                                    tempLine = Mid(tempLine, 1, index)
                                End If
                                ' second search for end of line
                                index = tempLine.IndexOf(";")
                                ' For example, "M001: U     E      0.0;  // start" first loses the
                                ' comment and then everything from ";". That leaves "M001: U     E
                                ' 0.0", with jumpLabel "M001" taken from the colon at index 4 of
                                ' the first five characters.
                                If index <> -1 Then ' end of line
                                    ' Mid with the zero-based index as length keeps exactly the
                                    ' characters before ";".
                                    tempLine = Mid(tempLine, 1, index)
                                End If

                                ' delete leading spaces
                                tempLine = Mid(tempLine, 7)

                                ' save line for check
                                CheckLine(tempLine, ProgramInfo, actBlock, tempSysFunctionCall, tempSysFunctionCallCodeLine, lineCounter, orgLine, prevLine, jumpLabel)

                            ElseIf tempLine = "UNLINKED" Then
                                ' end of code, unlinked symbols at the end ?
                                For Each tempBlock In m_SysFunctions
                                    ' When the program contains SFC20, one SFC20linked finding is
                                    ' recorded against the current block, and Exit For stops after
                                    ' the first match.
                                    If tempBlock.Absolute = "SFC20" Then
                                        ProgramInfo.BlockInfos.Add(CreateBlockInfo(actBlock.Block, 0, Nothing, CreateBlockInfo_Problem.SFC20linked, CreateBlockInfo_ProblemLevel.PL2))
                                        Exit For
                                    End If
                                Next tempBlock
                            End If
                        Loop While tempLine IsNot Nothing
                    Finally
                        ' close file
                        inputReader.Close()
                    End Try
            End Select
        Next count

        ' add problem for KnowHowProtection
        If blockKnowHowProtection Then
            ' One finding per program is added no matter how many blocks are protected; it has no
            ' block name and no log path.
            Dim tempBlockInfo As New BlockInfo
            tempBlockInfo.Line = 0
            tempBlockInfo.CodeLine = ""
            tempBlockInfo.Logpath = ""
            tempBlockInfo.ProblemID = CreateBlockInfo_Problem.KnowHowProtection
            tempBlockInfo.ProblemLevel = CreateBlockInfo_ProblemLevel.PL0
            ProgramInfo.BlockInfos.Add(tempBlockInfo)
        End If

    End Sub

    ''' <summary>
    ''' The ElseIf chain gives at most one finding per line, and the first matching rule wins.
    ''' tempSysFunctionCall and tempSysFunctionCallCodeLine are ByRef so that a CALL line is
    ''' remembered and later parameter lines such as NR or SZL_ID can be tied to it.
    ''' </summary>
    Private Sub CheckLine(ByVal CodeLine As String, ByRef ProgramInfo As ProgInfo, ByVal actBlock As BlockName, ByRef tempSysFunctionCall As BlockName, ByRef tempSysFunctionCallCodeLine As String, ByVal nrLine As Integer, ByVal orgCodeLine As String, ByVal prevCodeLine As String, ByVal jumpLabel As String)
        Dim problemID, problemLevel As Integer
        '#begin CR000342
        If regExNr.IsMatch(CodeLine) Then
            Dim nr As String
            ' Resolves the remembered CALL line again; before any CALL it is "" and
            ' GetSystemFunctionBlock returns a default BlockName, so Case Else applies.
            Select Case GetSystemFunctionBlock(tempSysFunctionCallCodeLine).Absolute
                '#begin CR000345
                Case "SFC2", "SFC3", "SFC4"
                    '#end CR000345
                    nr = Replace(CodeLine, " ", "")
                    ' Spaces are removed before comparing, so "NR     := B#16#5," becomes
                    ' "NR:=B#16#5," and gives a PL1 finding.
                    Select Case nr
                        Case "NR:=B#16#4,", "NR:=B#16#5,", "NR:=B#16#6,", "NR:=B#16#7,"
                            ' NR contains call number of previously assembled C flow control statement
                            ' call number of previously linked SFC
                            ProgramInfo.BlockInfos.Add(CreateBlockInfo(actBlock.Block, nrLine - 1, prevCodeLine & Replace(orgCodeLine, " ", ""), CreateBlockInfo_Problem.NRForConnectionOriented, CreateBlockInfo_ProblemLevel.PL1))
                        Case "NR:=B#16#0,", "NR:=B#16#1,", "NR:=B#16#2,", "NR:=B#16#3,"
                            ' null statement, C flow control statement or zero statement
                        Case Else
                            ' Any other NR value, for example "NR:=MB10,", is reported at the
                            ' higher level PL2.
                            ProgramInfo.BlockInfos.Add(CreateBlockInfo(actBlock.Block, nrLine - 1, prevCodeLine & Replace(orgCodeLine, " ", ""), CreateBlockInfo_Problem.NRForConnectionOriented, CreateBlockInfo_ProblemLevel.PL2))
                    End Select

                Case Else
            End Select
            '#end CR000342
        ElseIf tempSysFunctionCall.Absolute = "SFC51" And regExSzlID.IsMatch(CodeLine) Then
            ' Result of SFC51 will be accumulator L and index AR
            ProgramInfo.BlockInfos.Add(CreateBlockInfo(actBlock.Block, nrLine, tempSysFunctionCallCodeLine & Replace(orgCodeLine, " ", ""), CreateBlockInfo_Problem.SFC51ResultsDiffers, CreateBlockInfo_ProblemLevel.PL2))
            ' Resetting the remembered call means only the first matching SZL_ID after an SFC51
            ' call is reported.
            tempSysFunctionCall = New BlockName

        ElseIf (jumpLabel IsNot Nothing) And regExLogicalOperation.IsMatch(CodeLine) And regExLogicalOperation.IsMatch(prevCodeLine) Then
            ' jump to logical operation
            ProgramInfo.BlockInfos.Add(CreateBlockInfo(actBlock.Block, nrLine, orgCodeLine, CreateBlockInfo_Problem.JumpLogicalOp, CreateBlockInfo_ProblemLevel.PL1))
            '#begin CR000342
        ElseIf CodeLine.IndexOf("ENT ") = 0 Then
            ' Problem ENTER-LEAVE-block
            ProgramInfo.BlockInfos.Add(CreateBlockInfo(actBlock.Block, nrLine, orgCodeLine, CreateBlockInfo_Problem.EnterLeaveChanged, CreateBlockInfo_ProblemLevel.PL1))
        ElseIf CodeLine.IndexOf("LEAVE ") = 0 Then
            ' Problem ENTER-LEAVE-block
            ProgramInfo.BlockInfos.Add(CreateBlockInfo(actBlock.Block, nrLine, orgCodeLine, CreateBlockInfo_Problem.EnterLeaveChanged, CreateBlockInfo_ProblemLevel.PL1))
        ElseIf CodeLine.IndexOf("PUSH ") = 0 Then
            ProgramInfo.BlockInfos.Add(CreateBlockInfo(actBlock.Block, nrLine, orgCodeLine, CreateBlockInfo_Problem.PushPopPosChanged, CreateBlockInfo_ProblemLevel.PL2))
        ElseIf CodeLine.IndexOf("POP ") = 0 Then
            ProgramInfo.BlockInfos.Add(CreateBlockInfo(actBlock.Block, nrLine, orgCodeLine, CreateBlockInfo_Problem.PushPopPosChanged, CreateBlockInfo_ProblemLevel.PL2))
            '#end CR000342
        ElseIf CodeLine.IndexOf("CALL ") = 0 Then
            ' Calls to blocks outside m_SysFunctions resolve to a default BlockName, so
            ' CheckSysFunctionBlock returns False. Passing orgCodeLine (not Nothing) suppresses
            ' the SFC2/3/4/101 and SFC51 cases here, since those are judged on their parameter
            ' lines instead.
            tempSysFunctionCall = GetSystemFunctionBlock(CodeLine)
            tempSysFunctionCallCodeLine = CodeLine
            If CheckSysFunctionBlock(tempSysFunctionCall, orgCodeLine, problemID, problemLevel) Then
                ProgramInfo.BlockInfos.Add(CreateBlockInfo(actBlock.Block, nrLine, orgCodeLine, problemID, problemLevel))
            End If
        ElseIf regExLStw.IsMatch(CodeLine) Then
            ' LSTW-command found
            ProgramInfo.BlockInfos.Add(CreateBlockInfo(actBlock.Block, nrLine, orgCodeLine, CreateBlockInfo_Problem.LSTWCommand, CreateBlockInfo_ProblemLevel.PL2))
        End If
    End Sub

    ''' <summary>
    ''' Removes "CALL " and tries a quoted symbol first, then an absolute "SFC n" or "SFB n"
    ''' reference, searching only the current program's system function list. The first match is
    ''' returned; no match, or no recognizable reference, gives a default BlockName.
    ''' </summary>
    Private Function GetSystemFunctionBlock(ByVal Line As String) As BlockName
        Dim result As BlockName
        Dim tempSearchString As String
        Dim tempBlock As BlockName

        ' get system function
        Line = Line.Replace("CALL ", "")
        Dim SymbolAbs As Match = regExGetSymbol.Match(Line)
        Dim SystemFunctionAbs As Match = regExSysFunctionAbs.Match(Line)

        ' For CALL "BLKMOV", the quoted value has length 8 and Mid from 2 with length 6 yields
        ' BLKMOV, which is compared to Symbolic.
        If SymbolAbs.Success Then

            ' symbolic name
            tempSearchString = Mid(SymbolAbs.Value, 2, SymbolAbs.Value.Length - 2)

            'SFB-name searching
            For Each tempBlock In m_SysFunctions
                If tempBlock.Symbolic = tempSearchString Then
                    result = tempBlock
                    Exit For
                End If
            Next
        ElseIf SystemFunctionAbs.Success Then

            ' SFB-absolute name
            tempSearchString = Replace(SystemFunctionAbs.Value, " ", "")

            'SFB-name searching
            For Each tempBlock In m_SysFunctions
                If tempBlock.Absolute = tempSearchString Then
                    result = tempBlock
                    Exit For
                End If
            Next
        Else
            ' no symbol
            Return Nothing
        End If

        Return result

    End Function
#End Region

#Region "OB-System functions block"
    Private Sub CheckOBs(ByRef ProgInfo As ProgInfo)
        Dim problemID, problemLevel As Integer
        Dim tempBlock As BlockName

        For Each tempBlock In m_OBs
            If CheckOrganizationBlock(tempBlock, problemID, problemLevel) Then
                ProgInfo.BlockInfos.Add(CreateBlockInfo(tempBlock.Block, 0, Nothing, problemID, problemLevel))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Passing Nothing as the code line is what lets SFC2, SFC3, SFC4, SFC101 and SFC51 report
    ''' here, once for merely being present in the program.
    ''' </summary>
    Private Sub CheckSysFunctions(ByRef ProgInfo As ProgInfo)
        Dim problemID, problemLevel As Integer
        Dim tempBlock As BlockName

        For Each tempBlock In m_SysFunctions
            If CheckSysFunctionBlock(tempBlock, Nothing, problemID, problemLevel) Then
                ProgInfo.BlockInfos.Add(CreateBlockInfo(tempBlock.Block, 0, Nothing, problemID, problemLevel))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps an absolute system function name to a problem and level. A True result means ProblemID
    ''' and ProblemLevel were set; a False result leaves them unchanged, so callers must use them
    ''' only on True. A Block of Nothing, meaning an unresolved call, returns False at once.
    ''' </summary>
    Private Function CheckSysFunctionBlock(ByRef SysFunctionBlock As BlockName, ByVal CodeLine As String, ByRef ProblemID As Integer, ByRef ProblemLevel As Integer) As Boolean
        If SysFunctionBlock.Block Is Nothing Then Return False
        With SysFunctionBlock
            Select Case .Absolute
                Case "SFC2", "SFC3", "SFC4", "SFC101"
                    ' SFC2, SFC3, SFC4, SFC101
                    If CodeLine Is Nothing Then
                        ProblemID = CreateBlockInfo_Problem.NRForConnectionOriented
                        ProblemLevel = CreateBlockInfo_ProblemLevel.PL2
                        Return True
                    Else
                        Return False
                    End If
                Case "SFC25"
                    ' problem SFC25
                    ProblemID = CreateBlockInfo_Problem.lenght0Check
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL1
                    Return True
                Case "SFC26", "SFC27"
                    ProblemID = CreateBlockInfo_Problem.Lenght0bytecheck
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL1
                    Return True
                Case "SFC48"
                    ' CRC-error check for SFC50
                    ProblemID = CreateBlockInfo_Problem.CRCErrorCheck
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL1
                    Return True
                Case "SFC54"
                    ' number of C F C statements changed
                    ProblemID = CreateBlockInfo_Problem.NumberCFCChanged
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL1
                    Return True
                Case "SFC60", "SFC61"
                    ' SFC60 and SFC61
                    ProblemID = CreateBlockInfo_Problem.SFC60_61_ACCU_2
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL1
                    Return True
                Case "SFC79", "SFC80"
                    ' SFC79 and SFC80
                    ProblemID = CreateBlockInfo_Problem.SFC79_80_ACCU_1
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL1
                    Return True
                Case "SFC100"
                    ProblemID = CreateBlockInfo_Problem.ListCreatedObjects
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL1
                    Return True
                Case "SFC5"
                    ' SFC5
                    ProblemID = CreateBlockInfo_Problem.NoFlag
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL2
                    Return True
                Case "SFC13"
                    ' SFC13
                    ProblemID = CreateBlockInfo_Problem.ErrorInfoInfeed
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL2
                    Return True
                Case "SFC49"
                    ' SFC49
                    ProblemID = CreateBlockInfo_Problem.FBNumberNoError
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL2
                    Return True
                Case "SFC51"
                    If CodeLine Is Nothing Then
                        ProblemID = CreateBlockInfo_Problem.SFC51ResultsDiffers
                        ProblemLevel = CreateBlockInfo_ProblemLevel.PL2
                        Return True
                    Else
                        Return False
                    End If
                Case "SFC56"
                    ' SFC56
                    ProblemID = CreateBlockInfo_Problem.SFC57_60_62
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL2
                    Return True
                Case "SFC57"
                    ' SFC57
                    ProblemID = CreateBlockInfo_Problem.SFC57_61_AR1
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL2
                    Return True
                Case Else
                    ' SFC21
                    ' SFC22
                    ' SFC23
                    ' SFC24
                    ' SFC55
                    ' SFC58
                    ' SFC59
                    ' SFC82
                    ' SFC83
                    ' SFC103
                    ' unknown blocks
                    Return False

            End Select
        End With
    End Function

    ''' <summary>
    ''' Maps an OB's absolute name to a problem and level in the same way. There is no Nothing check
    ''' because it is only called with OBs collected by GetBlocks.
    ''' </summary>
    Private Function CheckOrganizationBlock(ByRef OrganizationBlock As BlockName, ByRef ProblemID As Integer, ByRef ProblemLevel As Integer) As Boolean
        With OrganizationBlock
            Select Case .Absolute
                Case "OB11"
                    ' OB11
                    ProblemID = CreateBlockInfo_Problem.ChangeOfPlus
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL1
                    Return True
                Case "OB41"
                    ' OB41
                    ProblemID = CreateBlockInfo_Problem.AccuShortOB41
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL1
                    Return True
                Case "OB81"
                    ' OB81
                    ProblemID = CreateBlockInfo_Problem.AccuShortOB81
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL1
                    Return True
                Case "OB90"
                    ' OB90
                    ProblemID = CreateBlockInfo_Problem.LegalButFall
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL1
                    Return True
                Case "OB102"
                    ' OB102
                    ProblemID = CreateBlockInfo_Problem.MoreWarmStarts
                    ProblemLevel = CreateBlockInfo_ProblemLevel.PL1
                    Return True
                Case Else
                    Return False
            End Select
        End With
    End Function

    ' ********************************************************************
    ' Function: CreateBlockInfo
    ' ********************************************************************
    Private Function CreateBlockInfo(ByRef Block As IS7Block, ByVal Line As Integer, ByVal CodeLine As String, ByVal ProblemID As Integer, ByVal ProblemLevel As Integer) As BlockInfo
        Dim result As New BlockInfo

        If Block.SymbolicName Is Nothing Then
            result.BlockName = Block.Name
        Else
            If Block.SymbolicName <> "" Then
                '#begin CR000345
                result.BlockName = Block.Name & " (""" & Block.SymbolicName & """)"
                '#end CR000345
            Else
                result.BlockName = Block.Name
            End If
        End If
        result.Line = Line
        result.CodeLine = CodeLine
        ' The block's own LogPath is stored, so each finding can be traced back to its block.
        result.Logpath = Block.LogPath
        result.ProblemID = ProblemID
        result.ProblemLevel = ProblemLevel

        Return result
    End Function

    Private Sub LoadStrings()
        '# begin CR000236
        strStartAnalysis = m_RM.GetString("strStartAnalysis")
        strAnalyzing = m_RM.GetString("strAnalyzing")
        strFinishedAnalysis = m_RM.GetString("strFinishedAnalysis")
        strReady = m_RM.GetString("strReady")
        strAnalyseFileError = m_RM.GetString("strAnalyseFileError")
        strStartImport = m_RM.GetString("strStartImport")
        strImportFromProgram = m_RM.GetString("strImportFromProgram")
        strImportFinished = m_RM.GetString("strImportFinished")
        strExporting = m_RM.GetString("strExporting")
        '# end CR000236
    End Sub
#End Region
    ''' <summary>
    ''' Receives m_Result after a completed scan, or Nothing after an error or cancel.
    ''' </summary>
    Public Delegate Sub GetSysFunctionsCallback(ByVal Results As ArrayList)

End Class
