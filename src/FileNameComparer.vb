''' <summary>
''' Sorts paths the way Explorer does (file2 before file10) through StrCmpLogicalW.
''' </summary>
Public Class FileNameComparer
    Implements IComparer(Of String)

    Public Function Compare(ByVal x As String, ByVal y As String) As Integer Implements IComparer(Of String).Compare
        Return StrCmpLogicalW(x, y)
    End Function

End Class
