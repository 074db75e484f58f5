' Starts the news and update helpers only after ZapuskProgrammi allows it. Each call gets a
' numeric token built from today's date and a random multiplier.
Imports System.Globalization
Imports AutoBookmarksPDF.DebenuPDFLibraryDLL1212

Module ModulDLL

    Private Function GetTrin() As String
        On Error Resume Next
        Randomize()
        ' Rnd lies in [0,1), so -6*Rnd lies in (-6,0]. Int rounds down to a value from -6 to 0,
        ' and adding 9 gives the range 3 to 9.
        Dim csn As Integer = Int(-6 * Rnd()) + 9 ' от 9 до 3
        Dim cultnew As New CultureInfo("en-US")
        Dim parsedDate As String = Date.Today.ToString("dd.MM.yyyy", cultnew)
        Dim chisla() As String = parsedDate.Split(".")
        Dim pr1 As Integer = chisla(0)
        Dim pr2 As Integer = chisla(1)
        Dim pr3 As Integer = chisla(2)
        Dim ch As Integer = pr1 * pr2 * pr3 * csn
        ' The product's digits with csn appended as one final digit, so the last character of the
        ' token is always csn.
        Dim rez As String = ch & csn
        Return rez
    End Function

    Public Sub StartNews()
        On Error Resume Next
        If ZapuskProgrammi = False Then Exit Sub
        Dim Trin As String = GetTrin()
        Dim provdati As Integer = 0
        DLLNews.ReaderGetNewsAll(PutPapkaSaveOpenINI, FOknoAutoBook, NamePrograma & " - NEWS", SaitPrograma, Trin, provdati, FOknoAutoBook.MSGprochitano.Text)
    End Sub

    Public Sub StartUpdate()
        On Error Resume Next
        If ZapuskProgrammi = False Then Exit Sub
        Dim Trin As String = GetTrin()
        Dim provdati As Integer = 0
        DLLUpdate.GetUpdate(FOknoAutoBook, NamePrograma, SaitPrograma, FOknoAutoBook.MSGChekNewVersion.Text, FOknoAutoBook.MSGEstNewVersion.Text,
                            FOknoAutoBook.MSGOpenSite.Text, FOknoAutoBook.Icon, FOknoAutoBook.Icon, PutFileVersionSite, NomerVersionPrograma, Trin, provdati)
    End Sub

End Module
