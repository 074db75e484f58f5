' Main window of the program. It shows the active language in MnuLangCombo, turns language and
' profile choices into calls to the INI and profile modules, and enables or disables option groups
' to match the selected radio buttons. The start buttons clear the shared Prervat flag and pass
' control to FOknoAutoBookModulMerge.SubStartMergeFull, and the Stop button sets that flag.
' UserFormInitialize keeps the change handlers idle until the constructor has finished building
' the controls. On close, the profile name and window position are saved, and the window settings
' are saved only when MnuSaveOknoPrint is checked.
Option Strict Off
Option Explicit On

Imports AutoBookmarksPDF.ModulAPI

Public Class FOknoAutoBook
    ''' <summary>
    ''' False until InitializeComponent returns; the CheckedChanged and SelectedIndexChanged
    ''' handlers test it so that events raised while the designer sets initial values do nothing.
    ''' </summary>
    Private UserFormInitialize As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' Must stay after InitializeComponent, or the guarded handlers would react to the
        ' designer's own initial assignments.
        UserFormInitialize = True
    End Sub

    '-------------------------------------- Запускаем основные переменные программы !!! -----------------
    Public Sub SubStartFormOknoAutoBook()
        On Error Resume Next

        'Выводим язык
        MnuLangCombo.Text = "English"
        ' English is set just above as the fallback, so a code missing from this list leaves
        ' English shown. The display names must match the reverse table in
        ' MnuLangCombo_SelectedIndexChanged exactly: "de" shows "Deutsche", which maps back to
        ' "de".
        If ActivLang = "ru" Then MnuLangCombo.Text = "Russian"
        If ActivLang = "en" Then MnuLangCombo.Text = "English"
        If ActivLang = "zh-TW" Then MnuLangCombo.Text = "Chinese"
        If ActivLang = "cs" Then MnuLangCombo.Text = "Czech"
        If ActivLang = "de" Then MnuLangCombo.Text = "Deutsche"
        If ActivLang = "fr" Then MnuLangCombo.Text = "French"
        If ActivLang = "it" Then MnuLangCombo.Text = "Italian"
        If ActivLang = "hi" Then MnuLangCombo.Text = "Hindi"
        If ActivLang = "pl" Then MnuLangCombo.Text = "Polish"
        If ActivLang = "sr" Then MnuLangCombo.Text = "Serbian"
        If ActivLang = "es" Then MnuLangCombo.Text = "Spanish"
        If ActivLang = "uk" Then MnuLangCombo.Text = "Ukrainian"
        If ActivLang = "vi" Then MnuLangCombo.Text = "Vietnamese"

    End Sub

    Private Sub OknoAutoBook_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        On Error Resume Next

        ' These three style flags turn on double-buffered painting so the form draws without
        ' flicker.
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)

        '----------------------------------------------------
        Dim cargs() As String = Environment.GetCommandLineArgs
        'Показываем на экран
        ' Index 0 is the program's own path; the arguments follow it.
        If cargs.Length > 1 AndAlso cargs(1) = "Show" Then
            ' Only the first argument is checked, and it must equal "Show" exactly, since string
            ' comparison here is case-sensitive; the window is then shown and restored to normal
            ' size.
            Me.Show()
            Me.WindowState = FormWindowState.Normal
        End If
        '---------------------------------------------------

        Me.Text = ModulAPIPublic.NamePrograma

    End Sub

    Private Sub OknoAutoBook_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' Window settings are written only when the user ticked this menu item, and the two calls
        ' below run on every close.
        If MnuSaveOknoPrint.Checked = True Then
            FOknoAutoBookModulINI.SubSohranitNastroikiOknoAutoBook()
        End If

        '---------------------------------------------------------
        FOknoAutoBookModulProfil.SubSohranitINIProfilName()
        '-------------------------------------------------------
        FOknoNastroikaModulINI.GetNastroikiXY() 'Сохраняем настройки окна
    End Sub

    '-------------------------------------- Команда Добавить Файл -----------------------------------
    Private Sub MnuAddFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuAddFile.Click
        On Error Resume Next
        DerevoUserTreeView.DialogDobavitFaili()
    End Sub

    '----------------------------------------------- Вывод Файлов ------------------------------------------
    Private Sub MnuAddFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuAddFolder.Click
        On Error Resume Next
        DerevoUserTreeView.DialogDobavitFolder()
    End Sub

    '------------------------------------ Обрабатываем Окно Настроек -----------------------------------------
    Private Sub MnuOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuOptions.Click
        On Error Resume Next
        ' Show with an owner is non-modal and returns at once, so this window stays disabled until
        ' something enables it again.
        Me.Enabled = False
        My.Forms.FOknoNastroika.Show(Me)
    End Sub

    '-------------------------------------- Команда О Программе ---------------------------------------------
    Public Sub MnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuAbout.Click
        On Error Resume Next
        ' Same pattern as the options window: the main form stays disabled while the about window
        ' is open.
        Me.Enabled = False
        My.Forms.FOknoOProgramme.Show(Me)
    End Sub

    '------------------------------------------- Меняем язык --------------------------------------------------
    Private Sub MnuLangCombo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuLangCombo.SelectedIndexChanged
        On Error Resume Next
        ' Both guards must pass, the form must be fully built and ZapuskProgrammi must be True, or
        ' a Text change made in code would store a language and ask for a restart.
        If UserFormInitialize = False Then Exit Sub
        If ZapuskProgrammi = False Then Exit Sub
        '---------------------------------------------
        Dim NewLAng As String = "en"
        Dim IndexLanguage As String = MnuLangCombo.Text
        If IndexLanguage = "Russian" Then NewLAng = "ru"
        If IndexLanguage = "English" Then NewLAng = "en"
        If IndexLanguage = "Chinese" Then NewLAng = "zh-TW"
        If IndexLanguage = "Czech" Then NewLAng = "cs"
        If IndexLanguage = "Deutsche" Then NewLAng = "de"
        If IndexLanguage = "French" Then NewLAng = "fr"
        If IndexLanguage = "Italian" Then NewLAng = "it"
        If IndexLanguage = "Hindi" Then NewLAng = "hi"
        If IndexLanguage = "Polish" Then NewLAng = "pl"
        If IndexLanguage = "Serbian" Then NewLAng = "sr"
        If IndexLanguage = "Spanish" Then NewLAng = "es"
        If IndexLanguage = "Ukrainian" Then NewLAng = "uk"
        If IndexLanguage = "Vietnamese" Then NewLAng = "vi"

        ' The new code is stored before the question, so answering No keeps the stored choice
        ' while this window stays in the old language; Yes restarts the process through
        ' Application.Restart.
        FOknoAutoBookModulINI.SubIzmenitLang(NewLAng)

        If MessageBox.Show("Restart program !!!", ModulAPIPublic.NamePrograma, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then _
            Application.Restart()

    End Sub

    '------------------------------------- Добавляем Новый Профиль Окна --------------------------------------
    Private Sub MnuProfilAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuProfilAdd.Click
        On Error Resume Next
        FOknoAutoBookModulProfil.SubAddProfil()
    End Sub

    '----------------------------------------- Удаление Профиля ------------------------------------------
    Private Sub MnuProfilDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuProfilDelete.Click
        On Error Resume Next
        FOknoAutoBookModulProfil.SubDeleteProfil()
    End Sub

    '-------------------------------------- Меняем Профиль Окна ------------------------------------------
    Private Sub MnuProfilCombo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuProfilCombo.Click
        On Error Resume Next
    End Sub
    Private Sub MnuProfilCombo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuProfilCombo.SelectedIndexChanged
        On Error Resume Next
        ' Loading is skipped during construction or while
        ' FOknoAutoBookModulProfil.MoznoIzmenitProfil is False; the combo's Text is passed on as
        ' the profile name.
        If UserFormInitialize = False Then Exit Sub
        If FOknoAutoBookModulProfil.MoznoIzmenitProfil = False Then Exit Sub
        '-------------------------------------
        'Меняем сами Настройки Профиля
        FOknoAutoBookModulProfil.SubGetProfil(MnuProfilCombo.Text, True)
    End Sub

    '------------------------------------ Программные функции -------------------------------------------
    Private Sub ProverkaTolkoCifra_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        ' No Handles clause, so this applies only to controls that attach it with AddHandler. The
        ' key code goes through ModulAPI.ProverkaTolkoCifra: a result of 0 marks the key Handled
        ' so the control drops it, and any other result replaces the typed character.
        On Error Resume Next
        Dim Cancel As Short = Asc(eventArgs.KeyChar)
        Cancel = ModulAPI.ProverkaTolkoCifra(Cancel)
        eventArgs.KeyChar = Chr(Cancel)
        If Cancel = 0 Then eventArgs.Handled = True
    End Sub

    '--------------------------------- Выбираем, создаваем Закладки или нет -------------------------------
    Private Sub ViborSozdatZakladki(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_UdalitZakladki.CheckedChanged, Option_SozdatZakladki.CheckedChanged, Option_NeIzmenitZakladki.CheckedChanged
        On Error Resume Next
        ' Shared by all three bookmark radio buttons. Both groups are enabled only while
        ' Option_SozdatZakladki is checked, so choosing either other option disables them.
        If UserFormInitialize = False Then Exit Sub
        '-----------------------------------------------
        If Option_SozdatZakladki.Checked = True Then
            GroupBox_NameZakladki.Enabled = True
            GroupBox_ReplaceZakladki.Enabled = True
        Else
            GroupBox_NameZakladki.Enabled = False
            GroupBox_ReplaceZakladki.Enabled = False
        End If
    End Sub

    Private Sub Check_UchitivatSusestvuysieZakladki_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Check_UchitivatSusestvuysieZakladki.CheckedChanged
        ' Captions are rebuilt from the TXT_ base texts each time, so toggling never stacks the
        ' suffix: with base "A" and suffix "B", checking gives "AB" and unchecking gives "A"
        ' again.
        If Check_UchitivatSusestvuysieZakladki.Checked = True Then
            Option_NameFile.Text = TXT_NameFile.Text & TXT_Susestvuysie.Text
            Option_NameFolderAndNameFile.Text = TXT_NameFolderAndNameFile.Text & TXT_Susestvuysie.Text
        Else
            Option_NameFile.Text = TXT_NameFile.Text
            Option_NameFolderAndNameFile.Text = TXT_NameFolderAndNameFile.Text
        End If
    End Sub

#Region "Стартуем функцию сохранения"

    Private Sub Option_SaveVozle_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_SaveVozle.CheckedChanged, Option_SaveFolder.CheckedChanged, Option_SaveSubFolder.CheckedChanged
        ' All three save-location radio buttons share this handler; SubSaveKuda is Public and can
        ' be called directly to reapply the same enabled state.
        On Error Resume Next
        SubSaveKuda()
    End Sub
    Public Sub SubSaveKuda()
        On Error Resume Next
        ' Everything is disabled first and only the checked option's controls are re-enabled, so
        ' with Option_SaveVozle checked all three stay disabled.
        Text_SaveFolder.Enabled = False
        Button_ViborSaveFolder.Enabled = False
        Text_SaveSubFolder.Enabled = False

        If Option_SaveFolder.Checked = True Then
            Text_SaveFolder.Enabled = True
            Button_ViborSaveFolder.Enabled = True
        End If

        If Option_SaveSubFolder.Checked = True Then
            Text_SaveSubFolder.Enabled = True
        End If
    End Sub

    Private Sub Button_ViborSaveKuda_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button_ViborSaveFolder.Click
        On Error Resume Next
        Dim TextTXT As String = Text_SaveFolder.Text
        ' Only an existing folder is passed to the dialog as its starting path.
        If Not IO.Directory.Exists(TextTXT) Then TextTXT = ""

        TextTXT = ClassFolderSelectDialog.ShowOne(Me.Handle, TextTXT, "Select a folder").FileName

        ' An empty result leaves the text box unchanged.
        If TextTXT <> "" Then
            Text_SaveFolder.Text = TextTXT

        End If
    End Sub

    Private Sub Button_Save_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button_Start.Click
        On Error Resume Next
        ' Prervat is cleared before each run, so a Stop pressed during an earlier run cannot
        ' cancel this one. The argument False here and True in Button_StartSaveAs is the only
        ' difference between the two start buttons.
        Prervat = False
        FOknoAutoBookModulMerge.SubStartMergeFull(False)
    End Sub

    Private Sub Button_StartSaveAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button_StartSaveAs.Click
        On Error Resume Next
        Prervat = False
        FOknoAutoBookModulMerge.SubStartMergeFull(True)
    End Sub

    Private Sub Button_Stop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button_Stop.Click
        On Error Resume Next
        ' Only sets the shared flag, so the stop takes effect when the merge code next reads
        ' Prervat.
        Prervat = True
    End Sub
#End Region

End Class
