' Stand-in for the maker's update DLL (kdmupdate.GetUpdate): reads the newest version number that
' the site publishes and, when it is higher than the program's, announces it and offers to open the
' site with the desktop's opener (xdg-open).
Imports System.Drawing

Namespace kdmupdate

    Public Class GetUpdate

        Public Sub GetUpdate(ByVal Owner As Form, ByVal NamePrograma As String, ByVal Site As String, ByVal MsgCheck As String,
                             ByVal MsgNewVersion As String, ByVal MsgOpenSite As String, ByVal SmallIcon As Icon, ByVal BigIcon As Icon,
                             ByVal VersionFileAddress As String, ByVal VersionNumber As String, ByVal Trin As String, ByVal ProvDati As Integer)
            Dim Published As String = ReadSiteText(VersionFileAddress)
            If Published Is Nothing Then Exit Sub
            Published = Published.Trim()
            If CompareVersions(Published, VersionNumber) <= 0 Then Exit Sub
            If MessageBox.Show(MsgNewVersion & " " & Published & vbCrLf & MsgOpenSite, NamePrograma, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                Process.Start(New ProcessStartInfo("xdg-open", """" & Site & """") With {.UseShellExecute = False})
            End If
        End Sub

        ''' <summary>
        ''' Compares dotted version numbers part by part ("1.10" is higher than "1.9"); text that is
        ''' no number counts as lower.
        ''' </summary>
        Private Shared Function CompareVersions(ByVal A As String, ByVal B As String) As Integer
            Dim PartsA As String() = A.Split("."c), PartsB As String() = B.Split("."c)
            For I As Integer = 0 To Math.Max(PartsA.Length, PartsB.Length) - 1
                Dim X As Long = -1, Y As Long = -1
                If I < PartsA.Length AndAlso Not Long.TryParse(PartsA(I), X) Then X = -1
                If I < PartsB.Length AndAlso Not Long.TryParse(PartsB(I), Y) Then Y = -1
                If I >= PartsA.Length Then X = 0
                If I >= PartsB.Length Then Y = 0
                If X <> Y Then Return X.CompareTo(Y)
            Next
            Return 0
        End Function

    End Class

End Namespace
