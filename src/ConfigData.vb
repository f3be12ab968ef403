''' <summary>
''' Holds the persisted settings, with defaults used when no file exists.
''' </summary>
Public Class ConfigData
    Public Language As String = "Deutsch"
    Public strEntryLink As String = "http://support.example/WW/view/de/"
End Class
