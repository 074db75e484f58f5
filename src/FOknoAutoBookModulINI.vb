''' <summary>
''' Saves and restores the FOknoAutoBook form's settings in FormOknoAutoBook.ini, section
''' FormOknoAutoBook, inside the folder held by PutPapkaProfil. The settings are the tree's
''' subfolder setting, the bookmark options, the naming options, three find/replace text pairs, the
''' save destination and the open-folder checkbox. Save and load use the same key names, so a key
''' renamed in one routine must be renamed in the other. PutPapkaProfil must point at the right
''' profile folder before either call, which is why SubSaveProfil and SubGetProfil set it first. A
''' separate routine writes the active language to the file named by FilePolniiPutLang.
''' </summary>
Module FOknoAutoBookModulINI


    ''' <summary>
    ''' Full path of the INI that holds the interface language; SubIzmenitLang uses it, so it must
    ''' be set before that call.
    ''' </summary>
    Public FilePolniiPutLang As String

    Public Sub SubSohranitNastroikiOknoAutoBook()
        ' With Resume Next, a write that fails is skipped and the next key is still written, so
        ' the caller gets no error and no sign that saving was only partial.
        On Error Resume Next

        Dim FilePolniiPut As String = PutPapkaProfil & "\" & "FormOknoAutoBook.ini"
        Dim Razdel As String = "FormOknoAutoBook"


        ' The file is created when missing, so a freshly made profile folder gets its own
        ' FormOknoAutoBook.ini before the first key is written.
        If UnicodeNaitiFail(FilePolniiPut) = False Then
            UnicodeSozdatFile(FilePolniiPut)
        End If


        With FOknoAutoBook
            UniWriteINI(FilePolniiPut, Razdel, "DerevoUserTreeViewSubFolders", .DerevoUserTreeView.SubFolders)

            UniWriteINI(FilePolniiPut, Razdel, "OptionUdalitZakladki", .Option_UdalitZakladki.Checked)
            UniWriteINI(FilePolniiPut, Razdel, "OptionNeIzmenitZakladki", .Option_NeIzmenitZakladki.Checked)
            UniWriteINI(FilePolniiPut, Razdel, "OptionSozdatZakladki", .Option_SozdatZakladki.Checked)
            UniWriteINI(FilePolniiPut, Razdel, "CheckUchitivatSusestvuysieZakladki", .Check_UchitivatSusestvuysieZakladki.Checked)
            UniWriteINI(FilePolniiPut, Razdel, "OptionNameFolderAndNameFile", .Option_NameFolderAndNameFile.Checked)
            UniWriteINI(FilePolniiPut, Razdel, "OptionNameFile", .Option_NameFile.Checked)

            UniWriteINI(FilePolniiPut, Razdel, "TextZamenitChto1", .Text_ZamenitChto1.Text)
            UniWriteINI(FilePolniiPut, Razdel, "TextZamenitChto2", .Text_ZamenitChto2.Text)
            UniWriteINI(FilePolniiPut, Razdel, "TextZamenitChto3", .Text_ZamenitChto3.Text)
            UniWriteINI(FilePolniiPut, Razdel, "TextZamenitChem1", .Text_ZamenitChem1.Text)
            UniWriteINI(FilePolniiPut, Razdel, "TextZamenitChem2", .Text_ZamenitChem2.Text)
            UniWriteINI(FilePolniiPut, Razdel, "TextZamenitChem3", .Text_ZamenitChem3.Text)

            ' These three options feed SubGetParamSaveAs, which turns them into SaveKuda 1, 2 or
            ' 3; each Checked value is stored under its own key.
            UniWriteINI(FilePolniiPut, Razdel, "OptionSaveVozle", .Option_SaveVozle.Checked)
            UniWriteINI(FilePolniiPut, Razdel, "OptionSaveFolder", .Option_SaveFolder.Checked)
            UniWriteINI(FilePolniiPut, Razdel, "TextSaveFolder", .Text_SaveFolder.Text)
            UniWriteINI(FilePolniiPut, Razdel, "OptionSaveSubFolder", .Option_SaveSubFolder.Checked)
            UniWriteINI(FilePolniiPut, Razdel, "TextSaveSubFolder", .Text_SaveSubFolder.Text)

            UniWriteINI(FilePolniiPut, Razdel, "CheckOpenFolderPosle", .Check_OpenFolderPosle.Checked)

        End With

    End Sub

    Public Sub SubPoluchitNastroikiOknoAutoBook()
        On Error Resume Next

        ' Reads the same file and section the save routine writes, but does not create the file.
        ' Each read passes the control's current value as UniGetINI's default, and a read that
        ' fails leaves that control as it was.
        Dim FilePolniiPut As String = PutPapkaProfil & "\" & "FormOknoAutoBook.ini"

        With FOknoAutoBook
            Dim Razdel As String = "FormOknoAutoBook"

            .DerevoUserTreeView.SubFolders = UniGetINI(FilePolniiPut, Razdel, "DerevoUserTreeViewSubFolders", .DerevoUserTreeView.SubFolders)
            .Option_UdalitZakladki.Checked = UniGetINI(FilePolniiPut, Razdel, "OptionUdalitZakladki", .Option_UdalitZakladki.Checked)
            .Option_NeIzmenitZakladki.Checked = UniGetINI(FilePolniiPut, Razdel, "OptionNeIzmenitZakladki", .Option_NeIzmenitZakladki.Checked)
            .Option_SozdatZakladki.Checked = UniGetINI(FilePolniiPut, Razdel, "OptionSozdatZakladki", .Option_SozdatZakladki.Checked)
            .Check_UchitivatSusestvuysieZakladki.Checked = UniGetINI(FilePolniiPut, Razdel, "CheckUchitivatSusestvuysieZakladki", .Check_UchitivatSusestvuysieZakladki.Checked)

            .Option_NameFolderAndNameFile.Checked = UniGetINI(FilePolniiPut, Razdel, "OptionNameFolderAndNameFile", .Option_NameFolderAndNameFile.Checked)
            .Option_NameFile.Checked = UniGetINI(FilePolniiPut, Razdel, "OptionNameFile", .Option_NameFile.Checked)

            .Text_ZamenitChto1.Text = UniGetINI(FilePolniiPut, Razdel, "TextZamenitChto1", .Text_ZamenitChto1.Text)
            .Text_ZamenitChto2.Text = UniGetINI(FilePolniiPut, Razdel, "TextZamenitChto2", .Text_ZamenitChto2.Text)
            .Text_ZamenitChto3.Text = UniGetINI(FilePolniiPut, Razdel, "TextZamenitChto3", .Text_ZamenitChto3.Text)
            .Text_ZamenitChem1.Text = UniGetINI(FilePolniiPut, Razdel, "TextZamenitChem1", .Text_ZamenitChem1.Text)
            .Text_ZamenitChem2.Text = UniGetINI(FilePolniiPut, Razdel, "TextZamenitChem2", .Text_ZamenitChem2.Text)
            .Text_ZamenitChem3.Text = UniGetINI(FilePolniiPut, Razdel, "TextZamenitChem3", .Text_ZamenitChem3.Text)

            .Option_SaveVozle.Checked = UniGetINI(FilePolniiPut, Razdel, "OptionSaveVozle", .Option_SaveVozle.Checked)
            .Option_SaveFolder.Checked = UniGetINI(FilePolniiPut, Razdel, "OptionSaveFolder", .Option_SaveFolder.Checked)
            .Text_SaveFolder.Text = UniGetINI(FilePolniiPut, Razdel, "TextSaveFolder", .Text_SaveFolder.Text)
            .Option_SaveSubFolder.Checked = UniGetINI(FilePolniiPut, Razdel, "OptionSaveSubFolder", .Option_SaveSubFolder.Checked)
            .Text_SaveSubFolder.Text = UniGetINI(FilePolniiPut, Razdel, "TextSaveSubFolder", .Text_SaveSubFolder.Text)

            .Check_OpenFolderPosle.Checked = UniGetINI(FilePolniiPut, Razdel, "CheckOpenFolderPosle", .Check_OpenFolderPosle.Checked)
        End With

    End Sub

    ''' <summary>
    ''' Writes ActivLang under section Lang, key Lang, creating the file first if it is missing; the
    ''' path comes from FilePolniiPutLang, not from the profile folder.
    ''' </summary>
    Public Sub SubIzmenitLang(ActivLang As String)
        On Error Resume Next

        If UnicodeNaitiFail(FilePolniiPutLang) = False Then UnicodeSozdatFile(FilePolniiPutLang)
        UniWriteINI(FilePolniiPutLang, "Lang", "Lang", ActivLang)

    End Sub


End Module
