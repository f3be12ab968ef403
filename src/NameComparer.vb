''' <summary>
''' Compares two S7 programs by their Name, case-insensitively, so that LoadS7Project lists them in
''' name order.
''' </summary>
Public Class NameComparer
    Implements IComparer

    Private m_Comparer As CaseInsensitiveComparer = New CaseInsensitiveComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' Every sorted element must be an IS7Program, or the cast fails.
        Return m_Comparer.Compare(CType(x, SimaticLib.IS7Program).Name, CType(y, SimaticLib.IS7Program).Name)
    End Function
End Class
