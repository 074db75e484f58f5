''' <summary>
''' Covers the two ways the program starts: Main itself, run from a temporary working folder that
''' holds a file where the PDF library is looked for, which is expected to stop at the activation
''' message with no window left open; and the main window, which must show the profile, form
''' options, settings and language written to the INI files before the start. Both tests begin with
''' Sbros, so they work in a fresh APPDATA.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub TheStartFindsTheLibraryAndEndsWhenTheActivationIsRefused()
        Ui.Run(Sub()
                   Sbros()
                   Dim Rabochaya As String = NovayaPapka()
                   ' The library is looked for under "PDF Library" relative to the working folder,
                   ' which is why the current directory is switched below.
                   Directory.CreateDirectory(Path.Combine(Rabochaya, "PDF Library"))
                   ' An empty file is enough for it to be found; its content is never loaded as a
                   ' real library here.
                   File.WriteAllText(Path.Combine(Rabochaya, "PDF Library", "DebenuPDFLibrary64DLL1212.DLL"), "")
                   Dim Byla As String = Environment.CurrentDirectory
                   Environment.CurrentDirectory = Rabochaya
                   Try
                       ModulStart.Main()
                   Finally
                       ' Restored in Finally so a failing Main does not leave later tests running
                       ' in the temporary folder.
                       Environment.CurrentDirectory = Byla
                   End Try
                   ' ProvStartPDF stays False when activation is refused.
                   Assert.False(ProvStartPDF)
                   Assert.Equal({"The PDF library is not activated."}, Ui.Dialogs)
                   ' Main returns without any form left open.
                   Assert.Empty(Application.OpenForms)
               End Sub)
    End Sub

    <Fact>
    Public Sub BehindTheCheckTheWindowShowsTheStoredProfileSettingsAndLanguage()
        Ui.Run(Sub()
                   Sbros()
                   ' ProfilList.ini holds the profile names under indexes 0, 1, … and the chosen
                   ' one under ProfilName.
                   Dim Spisok As String = PutPapkaSaveOpenINI & "\ProfilList.ini"
                   UniWriteINI(Spisok, "ListNameProfil", "0", "Start")
                   UniWriteINI(Spisok, "ListNameProfil", "1", "Work")
                   UniWriteINI(Spisok, "ProfilName", "MnuProfilCombo", "Work")
                   ' Each profile keeps its main-window options in its own folder under Profil.
                   Dim Profil As String = PutPapkaSaveOpenINI & "\Profil\Work"
                   Directory.CreateDirectory(Profil)
                   UniWriteINI(Profil & "\FormOknoAutoBook.ini", "FormOknoAutoBook", "OptionSozdatZakladki", "True")
                   UniWriteINI(Profil & "\FormOknoAutoBook.ini", "FormOknoAutoBook", "TextZamenitChto1", "черновик")
                   UniWriteINI(Profil & "\FormOknoAutoBook.ini", "FormOknoAutoBook", "CheckOpenFolderPosle", "True")
                   UniWriteINI(PutPapkaSaveOpenINI & "\FormNastroika.ini", "FormNastroika", "CheckProverkaObnovlenia", "False")
                   UniWriteINI(PutPapkaSaveOpenINI & "\FormNastroika.ini", "FormNastroika", "CheckShowMsgJob", "False")
                   ' "ru" here has to become the Russian menu entry and LangPrograma "Rus".
                   UniWriteINI(PutPapkaSaveOpenINI & "\Lang.ini", "Lang", "Lang", "ru")
                   ' Sbros already read the defaults; the start variables are read again so the
                   ' files written above take effect.
                   SubStartPeremennie()

                   Programma(Sub(O)
                                 Assert.Equal("Work", O.MnuProfilCombo.Text)
                                 ' The combo lists the names in index order, 0 then 1.
                                 Assert.Equal({"Start", "Work"}, O.MnuProfilCombo.Items.Cast(Of String)())
                                 Assert.True(O.Option_SozdatZakladki.Checked)
                                 ' The bookmark-name group is enabled because the stored option is
                                 ' on.
                                 Assert.True(O.GroupBox_NameZakladki.Enabled)
                                 Assert.Equal("черновик", O.Text_ZamenitChto1.Text)
                                 Assert.True(O.Check_OpenFolderPosle.Checked)
                                 Assert.False(Nastroiki().Check_ShowMsgJob.Checked)
                                 Assert.True(Nastroiki().Check_ShowMsgOpenFolder.Checked)
                                 Assert.Equal("Russian", O.MnuLangCombo.Text)
                                 Assert.Equal("Rus", LangPrograma)
                                 Assert.Equal("AutoBookmarksPDF", O.Text)
                             End Sub)
                   ' The update check is off, so the start shows no dialog.
                   Assert.Empty(Ui.Dialogs)
               End Sub)
    End Sub

End Class
