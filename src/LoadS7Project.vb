Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Fills a project tree and a program list from one STEP 7 project. LoadProject stores the views,
''' root node and status bar in fields, so the private helpers work only after it has set them.
''' </summary>
Public Class LoadS7Project

  'PUBLIC METHODS

  Private m_RM As System.Resources.ResourceManager
  'TextMgr and Strings to be translated
  Private strNoExist As String
  Private strNoProjectSelected As String
  Private strLoadProject As String
  Private strLoadDevice As String
  Private strReady As String
  Private strMsgError As String

  ''' <summary>
  ''' Loads all S7 programs contained within a STEP 7 project and places them within the
  ''' specified TreeView control. It also inserts all programs into the specified
  ''' ListView control using the project's full path as the Subitem text.
  ''' </summary>
  ''' <param name="STEP7Project">Current project to add to the list.</param>
  ''' <param name="ProjectTree">TreeView HMI control to be modified.</param>
  ''' <param name="ProgramList">ListView HMI control to be modified.</param>
  ''' <param name="StatusBar">A ProgressStatus usercontrol to use as a progress meter.</param>
  ''' <remarks></remarks>
  Public Sub LoadProject(ByRef STEP7Project As SimaticLib.IS7Project, ByRef ProjectTree As TreeView, ByRef ProgramList As ListView, ByRef StatusBar As ProgressStatus)

    Dim stationCount As Integer

    Try
      ' The resource manager is recreated on every call, so the texts are reloaded each time a
      ' project is loaded.
      m_RM = New System.Resources.ResourceManager("Siemens.Automation.ServiceSupport.Tools.CPU318MigrationCheck.WinFormStrings", GetType(LoadS7Project).Assembly)
      LoadStrings()
      If (STEP7Project Is Nothing) Then
        Throw New Exception(strNoProjectSelected)
      End If
      ' The progress maximum is the station count because GetDevices advances the bar once per
      ' non-null station.
      If (Not StatusBar Is Nothing) Then
        m_StatusBar = StatusBar
        stationCount = 0
        If (STEP7Project.Stations.Count > 0) Then
          stationCount = CInt(STEP7Project.Stations.Count)
        End If
        m_StatusBar.Parent.Cursor = Cursors.WaitCursor
        m_StatusBar.SetValues(strLoadProject & " """ & STEP7Project.Name & """", stationCount, 0)
        m_StatusBar.ShowProgress(False)
      End If
      m_ProjectTreeView = ProjectTree
      m_ProgramListView = ProgramList
      ' Both views are emptied first, so loading another project replaces the previous one instead
      ' of appending to it.
      m_ProjectTreeView.Nodes.Clear()
      m_ProgramListView.Items.Clear()
      m_ProjectTreeView.BeginUpdate()
      m_ProgramListView.BeginUpdate()
      m_RootNodeProject = New TreeNode()
      m_RootNodeProject.Text = STEP7Project.Name
      m_RootNodeProject.ImageIndex = 0
      m_RootNodeProject.Collapse()
      m_ProjectTreeView.Nodes.Add(m_RootNodeProject)
      ' Programs must be added before stations: GetCPUonRack moves program nodes from the root
      ' under their CPU node, so those nodes have to exist already.
      If (STEP7Project.Programs.Count > 0) Then
        GetPrograms(STEP7Project)
      End If
      If (STEP7Project.Stations.Count > 0) Then
        GetDevices(STEP7Project)
      End If
      m_RootNodeProject.Expand()
    Catch Ex As Exception
      Throw Ex
    Finally
      ' EndUpdate also runs when loading fails, so the controls resume painting after an
      ' exception.
      If (Not m_ProjectTreeView Is Nothing) AndAlso (Not m_ProgramListView Is Nothing) Then
        m_ProjectTreeView.EndUpdate()
        m_ProgramListView.EndUpdate()
      End If
      If (Not StatusBar Is Nothing) Then
        StatusBar.HideProgress()
        StatusBar.Parent.Cursor = Cursors.Default
        StatusBar.StatusText = strReady
      End If
    End Try

  End Sub

#Region "PRIVATE"

  Private m_ProjectTreeView As TreeView
  Private m_ProgramListView As ListView

  Private m_RootNodeProject As TreeNode

  Private m_StatusBar As ProgressStatus

  ''' <summary>
  ''' Matches MLFB values that start with "6ES7 " followed by one character of the bracketed class,
  ''' "1", a digit and "-", or that contain "_S7H_HSP_6ES7_151_7". Matching modules are shown as CPU
  ''' nodes.
  ''' </summary>
  Private regExCPU As New Regex("(^6ES7 [2|3|4|6]1[0-9]-|_S7H_HSP_6ES7_151_7)", _
   RegexOptions.Compiled)
  ''' <summary>
  ''' Only programs whose module MLFB starts with "6ES7 318-" go into the list view; the tree gets
  ''' every program of the selected type.
  ''' </summary>
  Private regExCPU318 As New Regex("(^6ES7 318-)", _
   RegexOptions.Compiled)

  Private m_NameComparer As New NameComparer()

  ''' <summary>
  ''' This method enters all S7 programs within the project into
  ''' the TreeView and ListView controls originally passed to
  ''' the LoadProject method.
  ''' </summary>
  ''' <param name="STEP7Project"></param>
  ''' <remarks></remarks>
  Private Sub GetPrograms(ByRef STEP7Project As SimaticLib.IS7Project)

    'Maximum number of programs to check
    Const MAX_PROGS As Short = 1024
    Dim numPrograms As Integer = STEP7Project.Programs.Count
    Dim counted As Integer = 0

    Dim item As ListViewItem
    Dim node As TreeNode
    Dim programList As New ArrayList
    Dim program As SimaticLib.IS7Program
    ' Probes indexes 0 to MAX_PROGS and stops once as many non-null programs have been seen as
    ' Programs.Count reports. Indexes that throw are skipped, and programs beyond index 1024 are
    ' never read.
    For iProg As Integer = 0 To MAX_PROGS
      If (numPrograms = counted) Then
        Exit For
      End If
      Try
        program = STEP7Project.Programs(iProg)
        If (Not program Is Nothing) Then
          ' counted rises for every non-null program, not only those of this type, so the stop
          ' condition stays in step with Programs.Count.
          If (program.Type = CType(1327361, SimaticLib.S7ProgType)) Then
            programList.Add(program)
          End If
          counted += 1
        End If
      Catch Ex As Exception
      End Try
    Next

    ' Sorting with NameComparer sets the order of both the tree nodes and the list items.
    programList.Sort(m_NameComparer)
    For Each program In programList
      'create a theview's node and add it to the root node of the project
      node = New TreeNode()
      node.Text = program.Name
      node.Tag = program
      AddTreeViewNode(CType(node.Clone, TreeNode), m_RootNodeProject, 18)
      'create a listview's item and add it to the program list
      If ((Not program.Module Is Nothing) AndAlso _
        (regExCPU318.IsMatch(program.Module.MLFB))) Then
        item = New ListViewItem
        item.Text = program.Name
        item.ImageIndex = 18
        item.Tag = program
        ' Removes the project name and its backslash from the logical path, e.g.
        ' "Plant\Station1\CPU" in project "Plant" becomes "Station1\CPU". Only the leading
        ' occurrence is removed.
        item.SubItems.Add(Replace(program.Module.LogPath, STEP7Project.Name & "\", "", 1, 1))
        m_ProgramListView.Items.Add(item)
      End If
    Next
  End Sub

  ''' <summary>
  ''' This method enters all S7 CPUs within the project into
  ''' the TreeView control originally passed to
  ''' the LoadProject method.
  ''' </summary>
  ''' <param name="STEP7Project"></param>
  ''' <remarks></remarks>
  Private Sub GetDevices(ByRef STEP7Project As SimaticLib.IS7Project)

    'Max. allowed devices for an S7 project
    Const MAX_DEVICES As Short = 1024

    Dim numDevices As Integer = STEP7Project.Stations.Count
    Dim counted As Integer = 0

    Dim S7Station As S7HCOM_XLib.IS7Station

    Dim nodeS7 As TreeNode
    Dim cntPN As Integer
    Dim cntPC As Integer
    Dim cntDP As Integer
    Dim cntHMI As Integer
    Dim cntO As Integer
    Dim cntS7 As Integer

    cntPN = 0
    cntPC = 0
    cntDP = 0
    cntHMI = 0
    cntO = 0
    cntS7 = 0

    'Loop through all PLCs at the subnet level
    For iDevice As Integer = 0 To MAX_DEVICES
      If (numDevices = counted) Then
        Exit For
      End If
      S7Station = STEP7Project.Stations(iDevice + 1)
      If (Not S7Station Is Nothing) Then
        If (Not m_StatusBar Is Nothing) Then
          m_StatusBar.StatusText = strLoadDevice & " """ & S7Station.Name & """"
          m_StatusBar.Increment()
          m_StatusBar.Parent.Refresh()
        End If
        nodeS7 = New TreeNode
        nodeS7.Text = S7Station.Name
        ' Each branch inserts at the end of its own group, so the root children are grouped by
        ' type in the order 40, 30, 41, 50, 51, other, ahead of the program nodes added earlier.
        ' For example, with two type-40 stations and one type-30 station already in place, a
        ' type-41 station goes to index 3. The ByRef counter is raised after the insert.
        Select Case S7Station.Type
          Case CType(40, S7HCOM_XLib.STATIONTYPE)
            InsertTreeViewNode(nodeS7, m_RootNodeProject, cntPC, cntPC, 1)
          Case CType(30, S7HCOM_XLib.STATIONTYPE)
            InsertTreeViewNode(nodeS7, m_RootNodeProject, cntDP, (cntPC + cntDP), 1)
          Case CType(41, S7HCOM_XLib.STATIONTYPE)
            InsertTreeViewNode(nodeS7, m_RootNodeProject, cntPN, (cntPC + cntDP + cntPN), 3)
          Case CType(50, S7HCOM_XLib.STATIONTYPE)
            InsertTreeViewNode(nodeS7, m_RootNodeProject, cntHMI, (cntPC + cntDP + cntPN + cntHMI), 2)
          Case CType(51, S7HCOM_XLib.STATIONTYPE)
            InsertTreeViewNode(nodeS7, m_RootNodeProject, cntO, (cntPC + cntDP + cntPN + cntHMI + cntO), 4)
          Case Else
            InsertTreeViewNode(nodeS7, m_RootNodeProject, cntS7, (cntPC + cntDP + cntPN + cntHMI + cntO + cntS7), 1)
        End Select
        AddCPU(S7Station, nodeS7)
        counted += 1
      End If
    Next
  End Sub

  ''' <summary>
  ''' This method enters all S7 CPUs on the racks of the PLC station into
  ''' the TreeView control originally passed to
  ''' the LoadProject method.
  ''' </summary>
  ''' <param name="Station">Current station to add to the tree.</param>
  ''' <param name="ParentDeviceNode">A TreeView node referencing the parent device node.</param>
  ''' <remarks></remarks>
  Private Sub AddCPU(ByRef Station As S7HCOM_XLib.IS7Station, ByRef ParentDeviceNode As TreeNode)
    Const _MaxRacksNumber As Integer = 256
    Dim racksCount As Integer = CInt(Station.Racks.Count)
    Dim racksLoop As Integer = 0
    Dim foundRack As S7HCOM_XLib.IS7Rack
    ' Racks are probed from index 0 up to 256. An index that throws is skipped, and the loop stops
    ' when racksLoop reaches Racks.Count.
    For racks As Integer = 0 To _MaxRacksNumber
      If (racksCount = racksLoop) Then
        Exit For
      End If
      Try
        foundRack = Station.Racks(racks)
        If (Not foundRack Is Nothing) Then
          GetCPUonRack(foundRack, ParentDeviceNode)
          racksLoop += 1
        End If
      Catch Ex As Exception
      End Try
    Next
  End Sub

  ''' <summary>
  ''' This method restricts the modules inside the current rack
  ''' to CPUs only. The programs belonging to these CPUs are then
  ''' moved below the CPU nodes within the TreeView control
  ''' originally passed to the LoadProject method.
  ''' </summary>
  ''' <param name="Rack">Current rack to add to the tree.</param>
  ''' <param name="ParentDeviceNode">A TreeView node referencing the parent device node.</param>
  ''' <remarks></remarks>
  Private Sub GetCPUonRack(ByRef Rack As S7HCOM_XLib.IS7Rack, ByRef ParentDeviceNode As TreeNode)

    'Max modules per rack
    Const MAX_MODULES As Integer = 256

    'Objects used in loop
    Dim nodePrograms As TreeNode
    Dim nodeProgram As TreeNode

    Dim numModules As Integer = CInt(Rack.Modules.Count)
    Dim counted As Integer = 0

    Dim [Module] As S7HCOM_XLib.IS7Module

    'Loop through all the modules checking for those
    ' that are CPUs
    For iModule As Integer = 1 To MAX_MODULES
      If (numModules = counted) Then
        Exit For
      End If
      Try
        [Module] = Rack.Modules.Item(iModule)
        If (Not [Module] Is Nothing) Then
          If (regExCPU.IsMatch([Module].MLFB)) Then
            nodePrograms = New TreeNode
            nodePrograms.Text = [Module].Name
            AddTreeViewNode(nodePrograms, ParentDeviceNode, 6)
            ' A program node belongs to this CPU when its module has the same LogPath. Nodes
            ' without a Tag, such as station nodes, are skipped. Tag is accessed late-bound. The
            ' nodes are looped over as a copy, as matching ones are removed from the root.
            For Each nodeProgram In New ArrayList(m_RootNodeProject.Nodes)
              If (Not nodeProgram.Tag Is Nothing) Then
                If (Not nodeProgram.Tag.Module Is Nothing) Then
                  If (nodeProgram.Tag.Module.LogPath = [Module].LogPath) Then
                    'Remove the program node from the project list
                    m_RootNodeProject.Nodes.Item(nodeProgram.Index).Remove()
                    'Add the program as a child of the CPU
                    AddTreeViewNode(nodeProgram, nodePrograms, 18)
                  End If
                End If
              End If
            Next
          End If
          ' If the CPU handling throws, this is skipped and the module is not counted, so probing
          ' continues at later indexes.
          counted += 1
        End If
      Catch Ex As Exception
      End Try
    Next
  End Sub

  ''' <summary>
  ''' This method increments a counter, sets an image index,
  ''' and places an object into a TreeView node located at
  ''' an offset from a given node.
  ''' </summary>
  ''' <param name="Node">Node to add.</param>
  ''' <param name="RootNode">Parent node.</param>
  ''' <param name="intIncr">Pointer to counter to increment.</param>
  ''' <param name="offset">The offset from the parent node.</param>
  ''' <param name="ImgIdx">Image index into the TreeView's imagelist.</param>
  ''' <remarks></remarks>
  Private Sub InsertTreeViewNode(ByRef Node As TreeNode, ByRef RootNode As TreeNode, ByRef intIncr As Integer, ByVal Offset As Integer, ByVal ImgIdx As Integer)
    ' Setting SelectedImageIndex to the same value keeps the icon unchanged when the node is
    ' selected.
    Node.ImageIndex = ImgIdx
    Node.SelectedImageIndex = ImgIdx
    RootNode.Nodes.Insert(Offset, Node)
    intIncr += 1
  End Sub

  ''' <summary>
  ''' This method sets an image index and places an object into 
  ''' a TreeView node located under a given node.
  ''' </summary>
  ''' <param name="Node">Node to add.</param>
  ''' <param name="RootNode">Parent node.</param>
  ''' <param name="ImgIdx">Image index into the TreeView's imagelist.</param>
  ''' <remarks></remarks>
  Private Sub AddTreeViewNode(ByRef Node As TreeNode, ByRef RootNode As TreeNode, ByVal ImgIdx As Integer)
    Node.ImageIndex = ImgIdx
    Node.SelectedImageIndex = ImgIdx
    RootNode.Nodes.Add(Node)
  End Sub

  ''' <summary>
  ''' This method Loads the Strings from the resx files
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub LoadStrings()
    ' GetString returns Nothing for a missing key.
    strNoExist = m_RM.GetString("strNoExist")
    strNoProjectSelected = m_RM.GetString("strNoProjectSelected")
    strLoadProject = m_RM.GetString("strLoadProject")
    strLoadDevice = m_RM.GetString("strLoadDevice")
    strReady = m_RM.GetString("strReady")
    strMsgError = m_RM.GetString("strMsgError")
  End Sub

#End Region

End Class
