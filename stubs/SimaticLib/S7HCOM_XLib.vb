' Stand-in for STEP 7's hardware automation library S7HCOM_XLib, which no registry serves. Its
' stations, racks and modules are read with the project by SimaticLib.Simatic (see README.md).
Namespace S7HCOM_XLib

    Public Enum STATIONTYPE
        S7Station = 1
        DPStation = 30
        PCStation = 40
        PNStation = 41
        HMIStation = 50
        OtherStation = 51
    End Enum

    Public Interface IS7Station
        ReadOnly Property Name As String
        ReadOnly Property Type As STATIONTYPE
        ReadOnly Property Racks As SimaticLib.S7Collection(Of IS7Rack)
    End Interface

    Public Interface IS7Rack
        ReadOnly Property Modules As SimaticLib.S7Collection(Of IS7Module)
    End Interface

    Public Interface IS7Module
        ReadOnly Property Name As String
        ReadOnly Property MLFB As String
        ReadOnly Property LogPath As String
    End Interface

    Public Class Station
        Implements IS7Station

        Public ReadOnly Property Name As String Implements IS7Station.Name
        Public ReadOnly Property Type As STATIONTYPE Implements IS7Station.Type
        Public ReadOnly Property Racks As New SimaticLib.S7Collection(Of IS7Rack) Implements IS7Station.Racks

        ''' <summary>
        ''' The programs of the station's modules are added to the project's Programs.
        ''' </summary>
        Friend Sub New(Element As XElement, ProjectName As String, Programs As SimaticLib.S7Collection(Of SimaticLib.IS7Program))
            Name = Element.@Name
            Type = [Enum].Parse(GetType(STATIONTYPE), Element.@Type)
            For Each rackElement In Element.<Rack>
                Racks.Items.Add(New Rack(rackElement, ProjectName & "\" & Name, Programs))
            Next
        End Sub
    End Class

    Public Class Rack
        Implements IS7Rack

        Public ReadOnly Property Modules As New SimaticLib.S7Collection(Of IS7Module) Implements IS7Rack.Modules

        Friend Sub New(Element As XElement, StationPath As String, Programs As SimaticLib.S7Collection(Of SimaticLib.IS7Program))
            For Each moduleElement In Element.<Module>
                Dim hwModule As New HWModule(moduleElement, StationPath)
                Modules.Items.Add(hwModule)
                For Each programElement In moduleElement.<Program>
                    Programs.Items.Add(New SimaticLib.Program(programElement, hwModule))
                Next
            Next
        End Sub
    End Class

    Public Class HWModule
        Implements IS7Module

        Public ReadOnly Property Name As String Implements IS7Module.Name
        Public ReadOnly Property MLFB As String Implements IS7Module.MLFB
        Public ReadOnly Property LogPath As String Implements IS7Module.LogPath

        Friend Sub New(Element As XElement, StationPath As String)
            Name = Element.@Name
            MLFB = Element.@MLFB
            LogPath = StationPath & "\" & Name
        End Sub
    End Class

End Namespace
