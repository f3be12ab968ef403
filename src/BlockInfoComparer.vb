Imports System
Imports System.Collections
Imports SimaticLib
Imports S7HCOM_XLib

''' <summary>
''' Compares two <see cref="CodeAnalyzer.BlockInfo"/> Instance and makes 
''' Sure that the problem with higher <see cref="CodeAnalyzer.BlockInfo.ProblemLevel"/>
''' setting will be listed later.
''' </summary>
Public Class BlockInfoComparer
    Implements IComparer

    Private m_Comparer As CaseInsensitiveComparer = New CaseInsensitiveComparer
    ''' <summary>
    ''' These fields hold the current pair between calls, so one instance must not serve two
    ''' sorts at once.
    ''' </summary>
    Private blockInfoX, blockInfoY As CodeAnalyzer.BlockInfo

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' Every sorted element must be a BlockInfo, or the cast fails.
        blockInfoX = CType(x, CodeAnalyzer.BlockInfo) 'set blockInfoX equal to x 
        blockInfoY = CType(y, CodeAnalyzer.BlockInfo) 'set blockInfoy equal to y 

        ' Problem level is compared first and ascending, so higher levels sort later; ties
        ' fall through to block name, then line.
        If blockInfoX.ProblemLevel <> blockInfoY.ProblemLevel Then
            Return m_Comparer.Compare(blockInfoX.ProblemLevel, blockInfoY.ProblemLevel)
        End If

        If blockInfoX.BlockName <> blockInfoY.BlockName Then
            ' Block names are compared case-insensitively here.
            Return m_Comparer.Compare(blockInfoX.BlockName, blockInfoY.BlockName)
        End If

        Return m_Comparer.Compare(blockInfoX.Line, blockInfoY.Line)
    End Function
End Class
