''' <summary>
''' Drives the profile menu of FOknoAutoBook inside Ui.Run, checking what Save as, switching,
''' deleting and restarting do to the combo box, the form's options and the INI files under
''' PutPapkaSaveOpenINI. Each test starts from Sbros and opens the form with Programma. Prompts are
''' answered in advance by queuing Answer values in Ui.Answers, taken in the order the program shows
''' them, while Ui.Dialogs records each prompt's text. Spisok points at the name list, whose
''' ListNameProfil keys are indexes, and Sohranit wraps a single Save as.
''' </summary>
Public Class ProfileTests

    Private Shared Function Spisok() As String
        Return PutPapkaSaveOpenINI & "\ProfilList.ini"
    End Function

    ''' <summary>
    ''' Profile > Save as, answered with the name and the "Ok" that follows.
    ''' </summary>
    Private Shared Sub Sohranit(ByVal O As FOknoAutoBook, ByVal Imya As String)
        Ui.Answers.Enqueue(New Answer(DialogResult.OK, Imya))
        Ui.Answers.Enqueue(New Answer(DialogResult.OK))
        O.MnuProfilAdd.PerformClick()
    End Sub

    <Fact>
    Public Sub SaveAsRefusesForbiddenNamesAsksBeforeOverwritingAndSwitchingLoadsTheProfile()
        Ui.Run(Sub()
                   Sbros()
                   Programma(Sub(O)
                                 O.Option_SozdatZakladki.Checked = True
                                 ' Two refused names: "Bad/Name" holds a forbidden "/", and ".."
                                 ' gets the same error; each error needs an OK before the name
                                 ' prompt returns.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK, "Bad/Name"))
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK))
                                 ' A name of dots alone would be the profiles' parent folder.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK, ".."))
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK))
                                 Sohranit(O, "Work")
                                 Assert.Equal({"Создать профиль", "Error = > < | ? * / \ : "" ", "Создать профиль", "Error = > < | ? * / \ : "" ", "Создать профиль", "Ok"}, Ui.Dialogs)
                                 Assert.Equal("Work", O.MnuProfilCombo.Text)
                                 ' The list keeps Start at index 0 and adds Work at 1.
                                 Assert.Equal("Start", UniGetINI(Spisok(), "ListNameProfil", "0", ""))
                                 Assert.Equal("Work", UniGetINI(Spisok(), "ListNameProfil", "1", ""))
                                 ' The profile's options are written to
                                 ' Profil\Work\FormOknoAutoBook.ini, here OptionSozdatZakladki =
                                 ' True.
                                 Assert.Equal("True", UniGetINI(PutPapkaSaveOpenINI & "\Profil\Work\FormOknoAutoBook.ini", "FormOknoAutoBook", "OptionSozdatZakladki", ""))

                                 O.Option_UdalitZakladki.Checked = True
                                 Sohranit(O, "Other")
                                 ' Setting the combo text loads Work's saved options, undoing the
                                 ' later switch to Option_UdalitZakladki.
                                 O.MnuProfilCombo.Text = "Work"
                                 Assert.True(O.Option_SozdatZakladki.Checked)

                                 ' An existing name asks; No goes back to the name, and Cancel ends.
                                 Ui.Dialogs.Clear()
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK, "Other"))
                                 Ui.Answers.Enqueue(New Answer(DialogResult.No))
                                 Ui.Answers.Enqueue(New Answer(DialogResult.Cancel))
                                 O.MnuProfilAdd.PerformClick()
                                 Assert.Equal({"Создать профиль", "Профиль с таким именем существует. Заменить ?", "Создать профиль"}, Ui.Dialogs)
                                 ' Items are kept sorted by name, not in the order they were made.
                                 Assert.Equal({"Other", "Start", "Work"}, O.MnuProfilCombo.Items.Cast(Of String)())
                                 O.MnuProfilCombo.Text = "Other"
                                 Assert.True(O.Option_UdalitZakladki.Checked)
                             End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub DeletingRemovesExactlyTheChosenProfileAndStartCannotBeDeleted()
        Ui.Run(Sub()
                   Sbros()
                   Programma(Sub(O)
                                 Sohranit(O, "A")
                                 Sohranit(O, "B")
                                 Sohranit(O, "C")
                                 O.MnuProfilCombo.Text = "B"
                                 Ui.Answers.Enqueue(New Answer(DialogResult.Yes))
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK))
                                 O.MnuProfilDelete.PerformClick()
                                 Assert.Equal({"A", "C", "Start"}, O.MnuProfilCombo.Items.Cast(Of String)())
                                 ' After B is deleted, the first item, A, is selected.
                                 Assert.Equal("A", O.MnuProfilCombo.Text)
                                 ' The list file is rewritten in sorted order, Start moving from 0
                                 ' to 2, and index 3 has no entry, so it reads back as the default
                                 ' "0".
                                 Assert.Equal({"A", "C", "Start", "0"}, {0, 1, 2, 3}.Select(Function(I) UniGetINI(Spisok(), "ListNameProfil", I, "0")))

                                 O.MnuProfilCombo.Text = "Start"
                                 Ui.Dialogs.Clear()
                                 Ui.Answers.Enqueue(New Answer(DialogResult.Yes))
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK))
                                 O.MnuProfilDelete.PerformClick()
                                 ' Start is refused with its own message and the combo keeps its
                                 ' three items.
                                 Assert.Equal("Данный профиль удалять запрещено!", Ui.Dialogs.Last())
                                 Assert.Equal(3, O.MnuProfilCombo.Items.Count)
                             End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheLastProfileComesBackAtTheNextStartWithTheWindowSettingsSavedOnClose()
        Ui.Run(Sub()
                   Sbros()
                   Programma(Sub(O)
                                 Sohranit(O, "Work")
                                 ' With MnuSaveOknoPrint checked, the form's state at close is
                                 ' what the next start shows.
                                 O.MnuSaveOknoPrint.Checked = True
                                 O.Text_ZamenitChto2.Text = "saved on close"
                                 O.Check_OpenFolderPosle.Checked = True
                             End Sub)
                   Programma(Sub(O)
                                 Assert.Equal("Work", O.MnuProfilCombo.Text)
                                 Assert.Equal("saved on close", O.Text_ZamenitChto2.Text)
                                 Assert.True(O.Check_OpenFolderPosle.Checked)
                                 ' The third start still shows the first run's text, so this
                                 ' change was not saved at the second close.
                                 O.Text_ZamenitChto2.Text = "not saved"
                             End Sub)
                   Programma(Sub(O)
                                 Assert.Equal("saved on close", O.Text_ZamenitChto2.Text)
                             End Sub)
               End Sub)
    End Sub

End Class
