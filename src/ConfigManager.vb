' Loads and saves settings by XML-serializing the whole manager, so the public LastStarted and
' LastSaved fields are written alongside Data. Load must run before Save, because only Load sets
' the shared path that Save writes to. Load keeps only the Data of the deserialized copy, and uses
' fresh defaults when the file is absent.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Public Class ConfigManager
    Public LastStarted As DateTime = DateTime.Now
    Public LastSaved As DateTime = DateTime.Now

    Private DataLoaded As Boolean = False
    Private m_Data As ConfigData
    ''' <summary>
    ''' Captured at construction; Save copies it into LastStarted so the file records when this run
    ''' began.
    ''' </summary>
    Private thisTimeStarted As DateTime = DateTime.Now
    ''' <summary>
    ''' Shared, so the path set by any instance's Load is the one every Save uses.
    ''' </summary>
    Private Shared configPath As String

    Public ReadOnly Property DataLoadedFromFile() As Boolean
        Get
            Return DataLoaded
        End Get
    End Property

    Public Property Data() As ConfigData
        Get
            Return m_Data
        End Get
        Set(ByVal Value As ConfigData)
            m_Data = Value
        End Set
    End Property

    Public ReadOnly Property Path() As String
        Get
            Return configPath
        End Get
    End Property

    Public Function Load()
        Dim fileStream As StreamReader

        Try
            configPath = System.IO.Path.GetTempPath + "Siemens\CPU318MigrationCheck\Options.xml"

            If File.Exists(configPath) Then
                Dim xs As New XmlSerializer(GetType(ConfigManager))
                fileStream = New StreamReader(configPath)

                Dim readerSettings As New XmlReaderSettings()
                ' Prohibiting DTDs and clearing the resolver keeps the reader from processing
                ' document type definitions or fetching external resources.
                readerSettings.DtdProcessing = DtdProcessing.Prohibit
                readerSettings.XmlResolver = Nothing

                Dim loadedData As ConfigManager = CType(xs.Deserialize(XmlReader.Create(fileStream, readerSettings)), ConfigManager)
                DataLoaded = True
                ' The loaded copy's timestamps are dropped; only its Data is kept.
                m_Data = loadedData.Data
            Else
                m_Data = New ConfigData
            End If
        Catch e As Exception
            Console.WriteLine(e.Message)
            ' Any failure, including malformed XML, is rethrown wrapped, keeping the original as
            ' the inner exception.
            Throw New Exception("Could not load the configuration data.", e)
        Finally
            If fileStream IsNot Nothing Then fileStream.Close()
        End Try
    End Function

    Public Sub Save()
        Dim fStream As StreamWriter

        Try
            Dim si As System.IO.DirectoryInfo = System.IO.Directory.GetParent(configPath)

            ' Creating the missing folder lets the StreamWriter create the file.
            If Not si.Exists Then
                si.Create()
            End If

            LastSaved = DateTime.Now
            LastStarted = thisTimeStarted

            Dim xs As New XmlSerializer(GetType(ConfigManager))
            fStream = New StreamWriter(configPath)

            ' XmlSerializer writes the public fields and the read-write Data property, but skips
            ' the read-only properties.
            xs.Serialize(fStream, Me)
        Catch e As Exception
            Throw New Exception("Could not save the configuration data.", e)
        Finally
            If fStream IsNot Nothing Then fStream.Close()
        End Try
    End Sub
End Class
