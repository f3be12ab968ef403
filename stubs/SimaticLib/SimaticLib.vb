' Stand-in for STEP 7's automation library SimaticLib, which no registry serves. Instead of a
' STEP 7 installation it reads each project from a plain XML file in the folder that the
' environment variable S7PROJECTS names (see README.md).
Namespace SimaticLib

    Public Enum S7SWObjType
        S7Folder = 1
        S7Block = 2
        MProgram = 3
        S7Program = 1327361
    End Enum

    Public Enum S7BlockType
        S7_OB
        S7_DB
        S7_FC
        S7_FB
        S7_SFC
        S7_SFB
    End Enum

    Public Enum S7ProgType
        S7 = 1327361
    End Enum

    Public Interface IS7Project
        ReadOnly Property Name As String
        ReadOnly Property Programs As S7Collection(Of IS7Program)
        ReadOnly Property Stations As S7Collection(Of S7HCOM_XLib.IS7Station)
    End Interface

    Public Interface IS7Program
        ReadOnly Property Name As String
        ReadOnly Property LogPath As String
        ReadOnly Property Type As S7SWObjType
        ReadOnly Property [Module] As S7HCOM_XLib.IS7Module
        ReadOnly Property [Next] As S7Collection(Of IS7SWItem)
    End Interface

    Public Interface IS7SWItem
        ReadOnly Property Type As S7SWObjType
        ReadOnly Property [Next] As S7Collection(Of IS7SWItem)
    End Interface

    Public Interface IS7Block
        ReadOnly Property Name As String
        ReadOnly Property SymbolicName As String
        ReadOnly Property LogPath As String
        ReadOnly Property ConcreteType As S7BlockType
    End Interface

    Public Interface IS7Block3
        ReadOnly Property KnowHowProtection As Boolean
        ReadOnly Property Language As String
        Sub GenerateSource(FileName As String, Flags As Integer)
    End Interface

    ''' <summary>
    ''' A collection as the automation libraries hand them out: 1-based, and an index out of range
    ''' throws.
    ''' </summary>
    Public Class S7Collection(Of T)
        Implements IEnumerable(Of T)

        Friend ReadOnly Items As New List(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>
        ''' Only a 1-based number is accepted as the index here, unlike SimaticLib's collections,
        ''' which also take an object's name, as in Projects("name").
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Integer) As T
            Get
                Return Items(Index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return Items.GetEnumerator()
        End Function

        Private Function GetItemEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    Public Class Simatic
        ''' <summary>
        ''' One project per *.xml file in the folder that S7PROJECTS names; none when it is unset.
        ''' </summary>
        Public ReadOnly Property Projects As S7Collection(Of IS7Project)
            Get
                Dim result As New S7Collection(Of IS7Project)
                Dim folder As String = Environment.GetEnvironmentVariable("S7PROJECTS")
                If Not String.IsNullOrEmpty(folder) Then
                    Dim files As String() = System.IO.Directory.GetFiles(folder, "*.xml")
                    Array.Sort(files)
                    For Each file In files
                        result.Items.Add(New Project(XElement.Load(file)))
                    Next
                End If
                Return result
            End Get
        End Property
    End Class

    Public Class Project
        Implements IS7Project

        Public ReadOnly Property Name As String Implements IS7Project.Name
        Public ReadOnly Property Programs As New S7Collection(Of IS7Program) Implements IS7Project.Programs
        Public ReadOnly Property Stations As New S7Collection(Of S7HCOM_XLib.IS7Station) Implements IS7Project.Stations

        Friend Sub New(Element As XElement)
            Name = Element.@Name
            For Each stationElement In Element.<Station>
                Stations.Items.Add(New S7HCOM_XLib.Station(stationElement, Name, Programs))
            Next
        End Sub
    End Class

    Public Class Program
        Implements IS7Program

        Public ReadOnly Property Name As String Implements IS7Program.Name
        Public ReadOnly Property LogPath As String Implements IS7Program.LogPath
        Public ReadOnly Property Type As S7SWObjType Implements IS7Program.Type
        ''' <summary>
        ''' Public on the class, as LoadS7Project reads it late-bound from a tree node's Tag.
        ''' </summary>
        Public ReadOnly Property [Module] As S7HCOM_XLib.IS7Module Implements IS7Program.Module
        Public ReadOnly Property [Next] As New S7Collection(Of IS7SWItem) Implements IS7Program.Next

        Friend Sub New(Element As XElement, ParentModule As S7HCOM_XLib.IS7Module)
            Name = Element.@Name
            [Module] = ParentModule
            LogPath = ParentModule.LogPath & "\" & Name
            Type = If(Element.@Type Is Nothing, S7SWObjType.S7Program, [Enum].Parse(GetType(S7SWObjType), Element.@Type))
            For Each folderElement In Element.<Folder>
                [Next].Items.Add(New Folder(folderElement, LogPath & "\" & folderElement.@Name))
            Next
        End Sub
    End Class

    Public Class Folder
        Implements IS7SWItem

        Public ReadOnly Property Type As S7SWObjType = S7SWObjType.S7Folder Implements IS7SWItem.Type
        Public ReadOnly Property [Next] As New S7Collection(Of IS7SWItem) Implements IS7SWItem.Next

        Friend Sub New(Element As XElement, LogPath As String)
            For Each blockElement In Element.<Block>
                [Next].Items.Add(New Block(blockElement, LogPath))
            Next
        End Sub
    End Class

    Public Class Block
        Implements IS7SWItem, IS7Block, IS7Block3

        Private ReadOnly m_Source As String

        Public ReadOnly Property Type As S7SWObjType = S7SWObjType.S7Block Implements IS7SWItem.Type
        Public ReadOnly Property [Next] As New S7Collection(Of IS7SWItem) Implements IS7SWItem.Next
        Public ReadOnly Property Name As String Implements IS7Block.Name
        Public ReadOnly Property SymbolicName As String Implements IS7Block.SymbolicName
        Public ReadOnly Property LogPath As String Implements IS7Block.LogPath
        Public ReadOnly Property ConcreteType As S7BlockType Implements IS7Block.ConcreteType
        Public ReadOnly Property KnowHowProtection As Boolean Implements IS7Block3.KnowHowProtection
        Public ReadOnly Property Language As String Implements IS7Block3.Language

        Friend Sub New(Element As XElement, FolderPath As String)
            Name = Element.@Name
            SymbolicName = Element.@SymbolicName
            LogPath = FolderPath & "\" & Name
            ConcreteType = [Enum].Parse(GetType(S7BlockType), Element.@Type)
            Language = Element.@Language
            KnowHowProtection = CBool(If(Element.@KnowHowProtection, "False"))
            m_Source = Element.Value.Trim(ControlChars.Cr, ControlChars.Lf)
        End Sub

        ''' <summary>
        ''' Writes the block's STL source in code page 1252; a block without source throws.
        ''' </summary>
        Public Sub GenerateSource(FileName As String, Flags As Integer) Implements IS7Block3.GenerateSource
            If m_Source = "" Then Throw New InvalidOperationException("Block " & Name & " has no source.")
            System.IO.File.WriteAllText(FileName, m_Source & ControlChars.CrLf, System.Text.Encoding.GetEncoding(1252))
        End Sub
    End Class

End Namespace
