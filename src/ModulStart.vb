Imports System.Configuration
Imports AutoBookmarksPDF.DebenuPDFLibraryDLL1212

Module ModulStart

    '-------------------------------------- Старт программы -----------------------------------
    Public Sub Main()
        On Error Resume Next
        Application.EnableVisualStyles()
        SubStartPeremennie()

        GetLib()
        ' Без активированной библиотеки PDF программа не работает.
        If ProvStartPDF = False Then
            MessageBox.Show("The PDF library is not activated.", NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        SubStartOknoAutoBook(PDFLib)
    End Sub

    ''' <summary>
    ''' Names, folders and the stored language; run before GetLib.
    ''' </summary>
    Public Sub SubStartPeremennie()
        On Error Resume Next
        NamePrograma = "AutoBookmarksPDF"
        VersionPrograma = "1.0.0"
        NomerVersionPrograma = "1.0.0"
        EmailPrograma = "support@example.com"
        NamePapkaINISaveOpen = "AutoBookmarksPDF"
        SaitPrograma = ConfigurationManager.AppSettings("SaitPrograma")
        PutFileVersionSite = ConfigurationManager.AppSettings("PutFileVersionSite")

        PutiFailovSohranenia()

        FilePolniiPutLang = PutPapkaSaveOpenINI & "\Lang.ini"
        ActivLang = UniGetINI(FilePolniiPutLang, "Lang", "Lang", "en")
        LangPrograma = "Eng"
        If ActivLang = "ru" Then LangPrograma = "Rus"
    End Sub

    ''' <summary>
    ''' Everything behind the activation check: the profiles, the main window's state, the update
    ''' check and the news, then the main window runs until it is closed.
    ''' </summary>
    Public Sub SubStartOknoAutoBook(ByVal Biblioteka As PDFLibrary)
        On Error Resume Next
        PDFLib = Biblioteka

        PoluchitSpisokProfilIni()
        SubPoluchitINIProfilName()
        SubGetProfil(FOknoAutoBook.MnuProfilCombo.Text, True)

        FOknoAutoBook.SubStartFormOknoAutoBook()
        FOknoAutoBook.SubSaveKuda()

        ZapuskProgrammi = True
        If FOknoNastroika.Check_ProverkaObnovlenia.Checked = True Then StartUpdate()
        StartNews()

        Application.Run(FOknoAutoBook)
    End Sub

End Module
