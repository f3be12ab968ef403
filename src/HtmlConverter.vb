''' <summary>
''' Turns a list of per-program analysis results into one HTML report file per program, built as an
''' XmlDocument and saved under the user's Documents folder. The constructor reads every label once
''' from the given ResourceManager. ConvertToHtml drives the work: for each program it rebuilds
''' m_doc and writes the head, title and header paragraphs. It then calls AddResults or writes a
''' no-problems line, and ends with AddKnowHowProt and an FAQ link. CreateNode makes and appends
''' every element, so it always writes into whichever document m_doc currently holds.
''' m_KnowHowProtect is reset per program, may be set while results are written, and is read
''' afterwards to add one closing note.
''' </summary>
Public Class HtmlConverter

  ''' <summary>
  ''' One entry per saved report, pairing the full file path with the program name used as its
  ''' title.
  ''' </summary>
  Public Structure HtmlResult
    Dim FileTitle As String
    Dim FileName As String
  End Structure

  ''' <summary>
  ''' m_RM must be set before LoadStrings, which reads every label through it; labels are resolved
  ''' only here, in the UI culture current at construction.
  ''' </summary>
  Public Sub New(ByRef ResourceManager As Resources.ResourceManager)
    m_RM = ResourceManager
    LoadStrings()
  End Sub

  ''' <summary>
  ''' Writes one file per ProgInfo and hands back, through HtmlFiles, a new list of HtmlResult in
  ''' input order. An empty input yields an empty list. For project "Line1" and program "FC5" the
  ''' file is Documents\Migration Check\Analysis Data\Line1\FC5.html. Each element must be a
  ''' ProgInfo, or the For Each cast throws.
  ''' </summary>
  Public Function ConvertToHtml(ByRef ProgramAnalysisResult As ArrayList, ByRef HtmlFiles As ArrayList, ByVal ProjectName As String) As Boolean
    m_HtmlFiles = New ArrayList
    For Each item As CodeAnalyzer.ProgInfo In ProgramAnalysisResult
      Dim AddLink, BodyNode As Xml.XmlElement
      Dim FilePathName As String
      Dim HeadNode, FAQNode As Xml.XmlElement
      ' Reset per program so a protection note from one report does not appear in the next.
      m_KnowHowProtect = False
      m_HtmlResult = New HtmlResult
      ' Create the file name
      FilePathName = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Migration Check\Analysis Data\" & ProjectName & "\"
      ' CreateDirectory also creates missing parent folders; after the first item the check finds
      ' the folder and skips it.
      If Not System.IO.Directory.Exists(FilePathName) Then
        System.IO.Directory.CreateDirectory(FilePathName)
      End If
      ' Two programs with the same name map to the same path, so the later save replaces the
      ' earlier file while both entries are still listed.
      m_HtmlResult.FileName = FilePathName & item.ProgName & ".html"
      m_HtmlResult.FileTitle = item.ProgName
      'Create the XML document
      m_doc = New Xml.XmlDocument
      m_doc.Load(New System.IO.StringReader("<html></html>"))
      'Add the xml declaration
      Dim xmlnode As Xml.XmlDeclaration = m_doc.CreateXmlDeclaration("1.0", Nothing, Nothing)
      xmlnode.Encoding = "UTF-8"
      xmlnode.Standalone = "yes"
      Dim root As Xml.XmlElement = m_doc.DocumentElement
      m_doc.InsertBefore(xmlnode, root)
      'Create the html structure
      HeadNode = CreateNode("head", Nothing, m_doc.DocumentElement)
      BodyNode = CreateNode("body", Nothing, m_doc.DocumentElement)
      CreateNode("title", strTestReport & " - " & item.ProgName, HeadNode)
      'Create the title & info page
      CreateNode("h1", strTestReport & " - " & strResultsFor & " " & item.ProgName, BodyNode)
      ' The timestamp is formatted with the current culture.
      CreateNode("p", strTestFrom & ": " & DateTime.Now, BodyNode)
      CreateNode("p", strProject & ": " & ProjectName, BodyNode)
      ' With no entries AddResults is skipped, so the flag stays False and no protection note is
      ' added.
      If item.BlockInfos.Count > 0 Then
        'Add Results
        AddResults(BodyNode, item)
      Else
        CreateNode("p", strTestResult & ": " & strNoProblems, BodyNode)
      End If
      ' Must run after AddResults, which is where the flag can be set.
      AddKnowHowProt(BodyNode)
      ' The anchor is nested inside the FAQ paragraph, after its text, and uses strFAQLink as both
      ' its text and its href.
      FAQNode = CreateNode("p", strFAQ, BodyNode)
      AddLink = CreateNode("a", strFAQLink, FAQNode)
      AddLink.SetAttribute("href", strFAQLink)
      AddLink.SetAttribute("target", "_blank")

      ' Save to File
      m_doc.Save(m_HtmlResult.FileName)
      m_HtmlFiles.Add(m_HtmlResult)
    Next
    HtmlFiles = m_HtmlFiles
    Return True

  End Function

#Region "PRIVATE"

  'Private Decl.
  Private m_doc As Xml.XmlDocument
  Private m_HtmlResult As HtmlResult
  Private m_HtmlFiles As ArrayList
  ''' <summary>
  ''' True once the current program has a KnowHowProtection entry; consumed by AddKnowHowProt.
  ''' </summary>
  Private m_KnowHowProtect As Boolean

  Private m_RM As System.Resources.ResourceManager
  'TextMgr and Strings to be translated
  Private strTestReport As String
  Private strResultsFor As String
  Private strTestFrom As String
  Private strProject As String
  Private strTestResult As String
  Private strNoProblems As String
  Private strLevel As String
  Private strBlockName As String
  Private strLine As String
  Private strCode As String
  Private strProblem As String
  Private strLegend As String
  Private strDescription As String
  Private strProblemLevel1 As String
  Private strProblemLevel2 As String
  Private strFAQ As String
  Private strFAQLink As String
  ''' <summary>
  ''' Holds 25 entries, indices 0 to 24, filled from strProblemID001 to strProblemID025.
  ''' </summary>
  Private strProblems(24) As String

  ''' <summary>
  ''' Adds KnowHowProtect
  ''' </summary>
  ''' <param name="BodyTag">BodyTag</param>
  ''' <remarks>Adds Legend after table including descriptions</remarks>
  Private Sub AddKnowHowProt(ByRef BodyTag As Xml.XmlElement)
    ' The protection note is the last problem text, loaded from strProblemID025.
    If m_KnowHowProtect Then
      CreateNode("p", strProblems(24), BodyTag)
    End If
  End Sub

  ''' <summary>
  ''' Adds Legend after table including descriptions
  ''' </summary>
  ''' <param name="BodyTag">BodyTag</param>
  ''' <remarks></remarks>
  Private Sub AddLegend(ByRef BodyTag As Xml.XmlElement)
    ' The legend's red and yellow swatches match the level 1 and level 2 colors used in
    ' AddBlockInfo.
    Dim htmlColumn, htmlRow, htmlTable, htmlTBody, htmlTHead As Xml.XmlElement
    'Create the legend
    CreateNode("p", strLegend & ":", BodyTag)
    htmlTable = CreateNode("table", Nothing, BodyTag)
    htmlTable.SetAttribute("border", "1")
    htmlTable.SetAttribute("rules", "rows")
    htmlTable.SetAttribute("width", "100%")
    htmlTHead = CreateNode("thead", Nothing, htmlTable)
    htmlRow = CreateNode("tr", Nothing, htmlTHead)
    htmlColumn = CreateNode("th", strLevel, htmlRow)
    htmlColumn.SetAttribute("align", "left")
    htmlColumn.SetAttribute("style", "width:40px")
    htmlColumn = CreateNode("th", strDescription, htmlRow)
    htmlColumn.SetAttribute("align", "left")
    htmlTBody = CreateNode("tbody", Nothing, htmlTable)
    htmlRow = CreateNode("tr", Nothing, htmlTBody)
    htmlColumn = CreateNode("td", Nothing, htmlRow)
    htmlColumn.SetAttribute("style", "width:40px")
    htmlColumn.SetAttribute("bgcolor", "#FF0000")
    htmlColumn = CreateNode("td", strProblemLevel1, htmlRow)
    htmlRow = CreateNode("tr", Nothing, htmlTBody)
    htmlColumn = CreateNode("td", Nothing, htmlRow)
    htmlColumn.SetAttribute("style", "width:40px")
    htmlColumn.SetAttribute("bgcolor", "#FFFF00")
    htmlColumn = CreateNode("td", strProblemLevel2, htmlRow)
  End Sub

  ''' <summary>
  ''' Adds Results in a table
  ''' </summary>
  ''' <param name="BodyTag">BodyTag</param>
  ''' <param name="ProgResult">ProgInfo</param>
  ''' <remarks></remarks>
  Private Sub AddResults(ByRef BodyTag As Xml.XmlElement, ByRef ProgResult As CodeAnalyzer.ProgInfo)
    'Create the main table
    If ProgResult.BlockInfos.Count = 1 And CType(ProgResult.BlockInfos.Item(0), CodeAnalyzer.BlockInfo).ProblemID = CreateBlockInfo_Problem.KnowHowProtection Then
      ' AddResults is called only when Count > 0, so Item(0) exists even though And evaluates both
      ' sides. A sole KnowHowProtection entry counts as no problems: no table or legend, only the
      ' later note.
      CreateNode("p", strTestResult & ": " & strNoProblems, BodyTag)
      m_KnowHowProtect = True
    Else
      ' Example: two entries, one of them KnowHowProtection, give a table with one row plus the
      ' legend, and the flag is set.
      CreateNode("p", strTestResult & ": ", BodyTag)
      'Create Result table
      Dim htmlColumn, htmlRow, htmlTable, htmlTBody, htmlTHead As Xml.XmlElement
      'Create the table
      htmlTable = CreateNode("table", Nothing, BodyTag)
      htmlTable.SetAttribute("border", "1")
      htmlTable.SetAttribute("rules", "rows")
      htmlTable.SetAttribute("width", "100%")
      htmlTHead = CreateNode("thead", Nothing, htmlTable)
      htmlRow = CreateNode("tr", Nothing, htmlTHead)
      htmlColumn = CreateNode("th", strLevel, htmlRow)
      htmlColumn.SetAttribute("align", "left")
      htmlColumn.SetAttribute("style", "width:40px")
      htmlColumn = CreateNode("th", strBlockName, htmlRow)
      htmlColumn.SetAttribute("align", "left")
      htmlColumn = CreateNode("th", strLine, htmlRow)
      htmlColumn.SetAttribute("align", "left")
      htmlColumn = CreateNode("th", strCode, htmlRow)
      htmlColumn.SetAttribute("align", "left")
      htmlColumn = CreateNode("th", strProblem, htmlRow)
      htmlColumn.SetAttribute("align", "left")
      htmlTBody = CreateNode("tbody", Nothing, htmlTable)
      ' Create the report entries
      For Each BlockInfoEntry As CodeAnalyzer.BlockInfo In ProgResult.BlockInfos
        ' Protection entries never become rows; they only set the flag so the note follows the
        ' legend.
        If BlockInfoEntry.ProblemID <> CreateBlockInfo_Problem.KnowHowProtection Then
          AddBlockInfo(htmlTBody, BlockInfoEntry)
        Else
          m_KnowHowProtect = True
        End If
      Next
      'Create the legend
      AddLegend(BodyTag)
    End If
  End Sub

  ''' <summary>
  ''' This method adds the report for one Entry including a span row
  ''' </summary>
  ''' <param name="TableBody">TableBody where the report is added to</param>
  ''' <param name="BlockInfoEntry">BlockInfoEntry for the report</param>
  ''' <remarks></remarks>
  Private Sub AddBlockInfo(ByRef TableBody As Xml.XmlElement, ByRef BlockInfoEntry As CodeAnalyzer.BlockInfo)
    'Create the table row
    Dim htmlColumn, htmlRow As Xml.XmlElement
    ' Create the report entries
    htmlRow = CreateNode("tr", Nothing, TableBody)
    htmlColumn = CreateNode("td", Nothing, htmlRow)
    htmlColumn.SetAttribute("style", "width:40px")
    ' Level 1 is red and level 2 is yellow; level 3 is grey. Any other level leaves the cell with
    ' no color.
    Select Case BlockInfoEntry.ProblemLevel
      Case CreateBlockInfo_ProblemLevel.PL1
        htmlColumn.SetAttribute("bgcolor", "#FF0000")
      Case CreateBlockInfo_ProblemLevel.PL2
        htmlColumn.SetAttribute("bgcolor", "#FFFF00")
      Case 3
        htmlColumn.SetAttribute("bgcolor", "#808080")
    End Select
    htmlColumn = CreateNode("td", BlockInfoEntry.BlockName, htmlRow)
    ' A line number of 0 is shown as an empty cell rather than "0".
    If BlockInfoEntry.Line = 0 Then
      htmlColumn = CreateNode("td", "", htmlRow)
    Else
      htmlColumn = CreateNode("td", CStr(BlockInfoEntry.Line), htmlRow)
    End If
    htmlColumn = CreateNode("td", BlockInfoEntry.CodeLine, htmlRow)
    ' ProblemID is 1-based while the array is 0-based. ID 3 reads strProblems(2), loaded from
    ' strProblemID003. IDs outside 1 to 25 throw IndexOutOfRangeException.
    htmlColumn = CreateNode("td", strProblems(BlockInfoEntry.ProblemID - 1), htmlRow)
  End Sub

  ''' <summary>
  ''' This method creates a html XML node.
  ''' </summary>
  ''' <param name="TagName">specifies the type of tag, e.g., "head".
  ''' <param name="TagText">provides content for the tag.
  ''' <param name="TagParent">specifies the parent node.
  ''' <returns>the inserted XML node</returns>
  ''' <remarks></remarks>
  Private Function CreateNode(ByVal TagName As String, ByVal TagText As String, ByRef TagParent As Xml.XmlElement) As Xml.XmlElement
    ' The result is assigned to the function name and returned after it is appended, so callers
    ' can add attributes or children. A Nothing TagText leaves the element empty. InnerText
    ' escapes markup, so a code line such as "a < b" is saved as text.
    CreateNode = m_doc.CreateElement(TagName)
    If TagText IsNot Nothing Then
      CreateNode.InnerText = TagText
    End If
    TagParent.AppendChild(CreateNode)
  End Function

  ''' <summary>
  ''' This method loads strings from the resource file
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub LoadStrings()
    ' GetString returns Nothing for a missing key. That label then adds nothing when concatenated
    ' and yields an empty element when passed to CreateNode.
    strTestReport = m_RM.GetString("strTestReport")
    strResultsFor = m_RM.GetString("strResultsFor")
    strTestFrom = m_RM.GetString("strTestFrom")
    strProject = m_RM.GetString("strProject")
    strTestResult = m_RM.GetString("strTestResult")
    strNoProblems = m_RM.GetString("strNoProblems")
    strLevel = m_RM.GetString("strLevel")
    strBlockName = m_RM.GetString("strBlockName")
    strLine = m_RM.GetString("strLine")
    strCode = m_RM.GetString("strCode")
    strLegend = m_RM.GetString("strLegend")
    strProblem = m_RM.GetString("strProblem")
    strDescription = m_RM.GetString("strDescription")
    strProblemLevel1 = m_RM.GetString("strProblemLevel1")
    strProblemLevel2 = m_RM.GetString("strProblemLevel2")
    strFAQ = m_RM.GetString("strFAQ")
    strFAQLink = m_RM.GetString("strFAQLink")
    strProblems(0) = m_RM.GetString("strProblemID001")
    strProblems(1) = m_RM.GetString("strProblemID002")
    strProblems(2) = m_RM.GetString("strProblemID003")
    strProblems(3) = m_RM.GetString("strProblemID004")
    strProblems(4) = m_RM.GetString("strProblemID005")
    strProblems(5) = m_RM.GetString("strProblemID006")
    strProblems(6) = m_RM.GetString("strProblemID007")
    strProblems(7) = m_RM.GetString("strProblemID008")
    strProblems(8) = m_RM.GetString("strProblemID009")
    strProblems(9) = m_RM.GetString("strProblemID010")
    strProblems(10) = m_RM.GetString("strProblemID011")
    strProblems(11) = m_RM.GetString("strProblemID012")
    strProblems(12) = m_RM.GetString("strProblemID013")
    strProblems(13) = m_RM.GetString("strProblemID014")
    strProblems(14) = m_RM.GetString("strProblemID015")
    strProblems(15) = m_RM.GetString("strProblemID016")
    strProblems(16) = m_RM.GetString("strProblemID017")
    strProblems(17) = m_RM.GetString("strProblemID018")
    strProblems(18) = m_RM.GetString("strProblemID019")
    strProblems(19) = m_RM.GetString("strProblemID020")
    strProblems(20) = m_RM.GetString("strProblemID021")
    strProblems(21) = m_RM.GetString("strProblemID022")
    strProblems(22) = m_RM.GetString("strProblemID023")
    strProblems(23) = m_RM.GetString("strProblemID024")
    strProblems(24) = m_RM.GetString("strProblemID025")
  End Sub

#End Region


End Class
