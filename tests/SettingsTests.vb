Imports System.Reflection

Public Class SettingsTests

    ''' <summary>
    ''' Reads one key of the options window's section from FormNastroika.ini in the settings folder;
    ''' the empty default makes a missing key come back as "".
    ''' </summary>
    Private Shared Function Ini(ByVal Kluch As String) As String
        Return UniGetINI(PutPapkaSaveOpenINI & "\FormNastroika.ini", "FormNastroika", Kluch, "")
    End Function

    ''' <summary>
    ''' Each Programma call is one run of the program, so values saved in the first run are read
    ''' back in the second, and both runs share one fresh APPDATA set up by Sbros.
    ''' </summary>
    <Fact>
    Public Sub TheSettingsWindowSavesItsOptionsAndDefaultsResetsThem()
        Ui.Run(Sub()
                   Sbros()
                   Programma(Sub(O)
                                 O.MnuOptions.PerformClick()
                                 ' The options window is the project's default instance; the menu
                                 ' click creates and shows it.
                                 Dim N As FOknoNastroika = Nastroiki()
                                 Assert.True(N.Visible)
                                 Assert.False(O.Enabled)
                                 N.Check_ShowMsgJob.Checked = False
                                 N.Check_ProverkaObnovlenia.Checked = False
                                 ' Queues the button that answers the confirmation box Save shows;
                                 ' the Ui timer presses it and records the box's text in
                                 ' Ui.Dialogs.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK))
                                 N.Button_Save.PerformClick()
                                 Assert.Equal({"Настройки сохранены."}, Ui.Dialogs)
                                 ' Only the two unchecked boxes read "False"; CheckSaveKoordinati
                                 ' and CheckShowMsgOpenFolder keep their default "True" and are
                                 ' written by the same save.
                                 Assert.Equal({"False", "True", "True", "False"}, {Ini("CheckProverkaObnovlenia"), Ini("CheckSaveKoordinati"), Ini("CheckShowMsgOpenFolder"), Ini("CheckShowMsgJob")})

                                 ' Defaults also asks for confirmation, so a second OK is queued.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK))
                                 N.Button_PoUmolsaniu.PerformClick()
                                 ' The test expects Defaults to change only the check boxes: the
                                 ' INI still holds the "False" saved above until Save is pressed
                                 ' again.
                                 Assert.True(N.Check_ShowMsgJob.Checked AndAlso N.Check_ProverkaObnovlenia.Checked)
                                 Assert.Equal("False", Ini("CheckShowMsgJob"))
                                 N.Close()
                                 Assert.False(N.Visible)
                                 Assert.True(O.Enabled)
                             End Sub)
                   ' Second run: the form is built from the INI, so ShowMsgJob is still unchecked
                   ' because the restored defaults were never saved.
                   Programma(Sub(O)
                                 Assert.False(Nastroiki().Check_ShowMsgJob.Checked)
                                 Assert.True(Nastroiki().Check_ShowMsgOpenFolder.Checked)
                             End Sub)
               End Sub)
    End Sub

    ''' <summary>
    ''' The width is written when the main window closes, which Programma does after its body, so
    ''' each run sees what the previous run's close stored.
    ''' </summary>
    <Fact>
    Public Sub TheWindowSizeIsSavedOnCloseAndRestoredOnlyWhenThatOptionIsOn()
        Ui.Run(Sub()
                   Sbros()
                   ' 1111 is an arbitrary width that the default layout is not expected to match,
                   ' so the later NotEqual check can tell restored from not restored.
                   Programma(Sub(O) O.Width = 1111)
                   Assert.Equal("1111", Ini("NumberXForm"))
                   ' Saving window coordinates is on by default, so this run opens at the stored
                   ' width before the option is switched off and saved.
                   Programma(Sub(O)
                                 Assert.Equal(1111, O.Width)
                                 O.MnuOptions.PerformClick()
                                 Nastroiki().Check_SaveKoordinati.Checked = False
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK))
                                 Nastroiki().Button_Save.PerformClick()
                                 Nastroiki().Close()
                             End Sub)
                   ' With the option off the stored width is ignored at start, whatever this run's
                   ' close writes.
                   Programma(Sub(O) Assert.NotEqual(1111, O.Width))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheAboutWindowShowsTheProgramAndItsSiteOpensOnAClick()
        Ui.Run(Sub()
                   Sbros()
                   ' Nothing needs to listen at this loopback address: the click only hands it to
                   ' xdg-open.
                   SaitPrograma = "http://127.0.0.1:8000/"
                   ' Puts a script called xdg-open at the front of PATH; it appends its arguments
                   ' to the returned log file instead of opening a browser.
                   Dim Zhurnal As String = ZapisatVyzovy("xdg-open")
                   Programma(Sub(O)
                                 O.MnuAbout.PerformClick()
                                 Dim A As FOknoOProgramme = Global.AutoBookmarksPDF.My.MyProject.Forms.FOknoOProgramme
                                 Assert.True(A.Visible)
                                 ' Name, version, e-mail and site are compared in one array so one
                                 ' assertion reports all four.
                                 Assert.Equal({"AutoBookmarksPDF", "1.0.0", "support@example.com", SaitPrograma}, {A.TXT_Name.Text, A.TXT_Versia.Text, A.Text_Email.Text, A.TXT_Site.Text})
                                 ' After Sbros the language is English, so the English text is
                                 ' visible and the Russian one hidden.
                                 Assert.True(A.TXT_AboutENG.Visible)
                                 Assert.False(A.TXT_AboutRUS.Visible)
                                 ' OnClick is protected, so it is called through reflection to
                                 ' raise the site label's Click as a mouse click would.
                                 GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(A.TXT_Site, {EventArgs.Empty})
                                 A.Close()
                                 Assert.True(O.Enabled)
                             End Sub)
                   ' xdg-open runs as a separate process, so ZhdatFail polls the log for up to 50
                   ' × 100 ms; the URL is its only argument.
                   Assert.Equal(SaitPrograma, ZhdatFail(Zhurnal).Trim())
               End Sub)
    End Sub

    <Fact>
    Public Sub AChosenLanguageIsStoredAndShownAfterTheRestartAndRussianNamesTheOutputInRussian()
        Ui.Run(Sub()
                   Sbros()
                   Dim Papka As String = NovayaPapka()
                   ' A one-page PDF, 101 points wide, to give the job something to merge.
                   SozdatPdf(Papka & "/a.pdf", {101})
                   Programma(Sub(O)
                                 Assert.Equal("English", O.MnuLangCombo.Text)
                                 ' No declines the restart the language change asks for, so this
                                 ' run goes on.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.No))
                                 O.MnuLangCombo.Text = "Russian"
                                 Assert.Equal({"Restart program !!!"}, Ui.Dialogs)
                             End Sub)
                   ' The language is stored as the code "ru" in Lang.ini, not as the combo's text.
                   Assert.Equal("ru", UniGetINI(FilePolniiPutLang, "Lang", "Lang", ""))

                   ' Rereads the start variables, including the language, as a new process would;
                   ' Sbros is not called, so the same APPDATA and Lang.ini are used.
                   SubStartPeremennie()
                   Programma(Sub(O)
                                 Assert.Equal("Russian", O.MnuLangCombo.Text)
                                 O.MnuAbout.PerformClick()
                                 Assert.True(Global.AutoBookmarksPDF.My.MyProject.Forms.FOknoOProgramme.TXT_AboutRUS.Visible)
                                 Global.AutoBookmarksPDF.My.MyProject.Forms.FOknoOProgramme.Close()
                                 Nastroiki().Check_ShowMsgOpenFolder.Checked = False
                                 ' Adds the file as if dropped on the tree.
                                 O.DerevoUserTreeView.SubTablDobavitFileDrop({Papka & "/a.pdf"}, Nothing)
                                 O.Button_Start.PerformClick()
                             End Sub)
                   ' The merged output gets a Russian name and lands beside the source file.
                   Assert.True(File.Exists(Papka & "/Объединение PDF.pdf"))
               End Sub)
    End Sub

End Class
