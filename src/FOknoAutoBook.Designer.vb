<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FOknoAutoBook
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FOknoAutoBook))
        Me.Menu_Verh = New System.Windows.Forms.MenuStrip()
        Me.MnuAddFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuAddFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuLang = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuLangCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.BitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuProfilCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.MnuProfil = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuProfilAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuProfilDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuSaveOknoPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.Frame_Save = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.MSGSozdatProfil = New System.Windows.Forms.Label()
        Me.MSGInterNameProfil = New System.Windows.Forms.Label()
        Me.MSGNoDeleteProfil = New System.Windows.Forms.Label()
        Me.MSGDeleteProfil = New System.Windows.Forms.Label()
        Me.MSGZamenitProfil = New System.Windows.Forms.Label()
        Me.MSGChekNewVersion = New System.Windows.Forms.Label()
        Me.MSGEstNewVersion = New System.Windows.Forms.Label()
        Me.MSGprochitano = New System.Windows.Forms.Label()
        Me.MSGOpenSite = New System.Windows.Forms.Label()
        Me.MSGProcessCompleted = New System.Windows.Forms.Label()
        Me.MSGProcessSaveFile = New System.Windows.Forms.Label()
        Me.MSGNotFileProcess = New System.Windows.Forms.Label()
        Me.MSGProcessPrervan = New System.Windows.Forms.Label()
        Me.MSGNotPosibleOpenFile = New System.Windows.Forms.Label()
        Me.MSGOpenListFile = New System.Windows.Forms.Label()
        Me.MSGSaveListFile = New System.Windows.Forms.Label()
        Me.MSG0021 = New System.Windows.Forms.Label()
        Me.MSG0022 = New System.Windows.Forms.Label()
        Me.Check_OpenFolderPosle = New System.Windows.Forms.CheckBox()
        Me.Text_SaveSubFolder = New System.Windows.Forms.TextBox()
        Me.Option_SaveVozle = New System.Windows.Forms.RadioButton()
        Me.Option_SaveSubFolder = New System.Windows.Forms.RadioButton()
        Me.Text_SaveFolder = New System.Windows.Forms.TextBox()
        Me.Option_SaveFolder = New System.Windows.Forms.RadioButton()
        Me.Button_ViborSaveFolder = New System.Windows.Forms.Button()
        Me.Frame_Zakladki = New System.Windows.Forms.GroupBox()
        Me.Option_NeIzmenitZakladki = New System.Windows.Forms.RadioButton()
        Me.Option_UdalitZakladki = New System.Windows.Forms.RadioButton()
        Me.Option_SozdatZakladki = New System.Windows.Forms.RadioButton()
        Me.Check_UchitivatSusestvuysieZakladki = New System.Windows.Forms.CheckBox()
        Me.GroupBox_ReplaceZakladki = New System.Windows.Forms.GroupBox()
        Me.TXT_ZamenitChem3 = New System.Windows.Forms.Label()
        Me.Text_ZamenitChem3 = New System.Windows.Forms.TextBox()
        Me.Text_ZamenitChto3 = New System.Windows.Forms.TextBox()
        Me.TXT_ZamenitChto3 = New System.Windows.Forms.Label()
        Me.TXT_ZamenitChem2 = New System.Windows.Forms.Label()
        Me.Text_ZamenitChem2 = New System.Windows.Forms.TextBox()
        Me.Text_ZamenitChto2 = New System.Windows.Forms.TextBox()
        Me.TXT_ZamenitChto2 = New System.Windows.Forms.Label()
        Me.TXT_ZamenitChem1 = New System.Windows.Forms.Label()
        Me.Text_ZamenitChem1 = New System.Windows.Forms.TextBox()
        Me.Text_ZamenitChto1 = New System.Windows.Forms.TextBox()
        Me.TXT_ZamenitChto1 = New System.Windows.Forms.Label()
        Me.GroupBox_NameZakladki = New System.Windows.Forms.GroupBox()
        Me.TXT_Susestvuysie = New System.Windows.Forms.Label()
        Me.TXT_NameFolderAndNameFile = New System.Windows.Forms.Label()
        Me.TXT_NameFile = New System.Windows.Forms.Label()
        Me.Option_NameFile = New System.Windows.Forms.RadioButton()
        Me.Option_NameFolderAndNameFile = New System.Windows.Forms.RadioButton()
        Me.Button_StartSaveAs = New System.Windows.Forms.Button()
        Me.Button_Stop = New System.Windows.Forms.Button()
        Me.Button_Start = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.UserNewProgressBar = New AutoBookmarksPDF.UserNewProgressBar()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.DerevoUserTreeView = New AutoBookmarksPDF.UserTreeView()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Menu_Verh.SuspendLayout()
        Me.Frame_Save.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Frame_Zakladki.SuspendLayout()
        Me.GroupBox_ReplaceZakladki.SuspendLayout()
        Me.GroupBox_NameZakladki.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Menu_Verh
        '
        Me.Menu_Verh.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Menu_Verh.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuAddFile, Me.MnuAddFolder, Me.ToolStripMenuItem1, Me.MnuOptions, Me.ToolStripMenuItem3, Me.MnuAbout, Me.MnuLang, Me.MnuLangCombo, Me.BitToolStripMenuItem, Me.MnuProfilCombo, Me.MnuProfil})
        Me.Menu_Verh.Location = New System.Drawing.Point(0, 0)
        Me.Menu_Verh.Name = "Menu_Verh"
        Me.Menu_Verh.Size = New System.Drawing.Size(984, 26)
        Me.Menu_Verh.TabIndex = 8
        Me.Menu_Verh.TabStop = True
        '
        'MnuAddFile
        '
        Me.MnuAddFile.Image = CType(resources.GetObject("MnuAddFile.Image"), System.Drawing.Image)
        Me.MnuAddFile.Name = "MnuAddFile"
        Me.MnuAddFile.Size = New System.Drawing.Size(65, 22)
        Me.MnuAddFile.Text = "Файл"
        '
        'MnuAddFolder
        '
        Me.MnuAddFolder.Image = CType(resources.GetObject("MnuAddFolder.Image"), System.Drawing.Image)
        Me.MnuAddFolder.Name = "MnuAddFolder"
        Me.MnuAddFolder.Size = New System.Drawing.Size(68, 22)
        Me.MnuAddFolder.Text = "Папка"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(24, 22)
        Me.ToolStripMenuItem1.Text = "|"
        '
        'MnuOptions
        '
        Me.MnuOptions.Image = CType(resources.GetObject("MnuOptions.Image"), System.Drawing.Image)
        Me.MnuOptions.Name = "MnuOptions"
        Me.MnuOptions.Size = New System.Drawing.Size(95, 22)
        Me.MnuOptions.Text = "Настройки"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(24, 22)
        Me.ToolStripMenuItem3.Text = "|"
        '
        'MnuAbout
        '
        Me.MnuAbout.Name = "MnuAbout"
        Me.MnuAbout.Size = New System.Drawing.Size(95, 22)
        Me.MnuAbout.Text = "О Программе"
        '
        'MnuLang
        '
        Me.MnuLang.Name = "MnuLang"
        Me.MnuLang.Size = New System.Drawing.Size(80, 22)
        Me.MnuLang.Text = "Language :"
        '
        'MnuLangCombo
        '
        Me.MnuLangCombo.AutoCompleteCustomSource.AddRange(New String() {"English", "Russian", "Serbian-Cyrillic", "Ukrainian"})
        Me.MnuLangCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MnuLangCombo.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.MnuLangCombo.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.MnuLangCombo.Items.AddRange(New Object() {"Russian", "English"})
        Me.MnuLangCombo.Name = "MnuLangCombo"
        Me.MnuLangCombo.Size = New System.Drawing.Size(121, 22)
        '
        'BitToolStripMenuItem
        '
        Me.BitToolStripMenuItem.Name = "BitToolStripMenuItem"
        Me.BitToolStripMenuItem.Size = New System.Drawing.Size(33, 22)
        Me.BitToolStripMenuItem.Text = "Bit"
        '
        'MnuProfilCombo
        '
        Me.MnuProfilCombo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.MnuProfilCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MnuProfilCombo.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.MnuProfilCombo.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.MnuProfilCombo.Items.AddRange(New Object() {"Start"})
        Me.MnuProfilCombo.Name = "MnuProfilCombo"
        Me.MnuProfilCombo.Size = New System.Drawing.Size(121, 22)
        Me.MnuProfilCombo.Sorted = True
        '
        'MnuProfil
        '
        Me.MnuProfil.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.MnuProfil.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuProfilAdd, Me.MnuProfilDelete, Me.ToolStripSeparator1, Me.MnuSaveOknoPrint})
        Me.MnuProfil.Image = CType(resources.GetObject("MnuProfil.Image"), System.Drawing.Image)
        Me.MnuProfil.Name = "MnuProfil"
        Me.MnuProfil.Size = New System.Drawing.Size(95, 22)
        Me.MnuProfil.Text = "Профиль :"
        '
        'MnuProfilAdd
        '
        Me.MnuProfilAdd.Image = CType(resources.GetObject("MnuProfilAdd.Image"), System.Drawing.Image)
        Me.MnuProfilAdd.Name = "MnuProfilAdd"
        Me.MnuProfilAdd.Size = New System.Drawing.Size(226, 22)
        Me.MnuProfilAdd.Text = "Сохранить как"
        '
        'MnuProfilDelete
        '
        Me.MnuProfilDelete.Image = CType(resources.GetObject("MnuProfilDelete.Image"), System.Drawing.Image)
        Me.MnuProfilDelete.Name = "MnuProfilDelete"
        Me.MnuProfilDelete.Size = New System.Drawing.Size(226, 22)
        Me.MnuProfilDelete.Text = "Удалить Профиль"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(223, 6)
        '
        'MnuSaveOknoPrint
        '
        Me.MnuSaveOknoPrint.AutoSize = False
        Me.MnuSaveOknoPrint.CheckOnClick = True
        Me.MnuSaveOknoPrint.Name = "MnuSaveOknoPrint"
        Me.MnuSaveOknoPrint.Size = New System.Drawing.Size(405, 22)
        Me.MnuSaveOknoPrint.Text = "Сохранять настройки окна"
        Me.MnuSaveOknoPrint.ToolTipText = "Сохранить настройки этого окна при выходе. В активном профиле"
        '
        'Frame_Save
        '
        Me.Frame_Save.Controls.Add(Me.FlowLayoutPanel1)
        Me.Frame_Save.Controls.Add(Me.Check_OpenFolderPosle)
        Me.Frame_Save.Controls.Add(Me.Text_SaveSubFolder)
        Me.Frame_Save.Controls.Add(Me.Option_SaveVozle)
        Me.Frame_Save.Controls.Add(Me.Option_SaveSubFolder)
        Me.Frame_Save.Controls.Add(Me.Text_SaveFolder)
        Me.Frame_Save.Controls.Add(Me.Option_SaveFolder)
        Me.Frame_Save.Controls.Add(Me.Button_ViborSaveFolder)
        Me.Frame_Save.Location = New System.Drawing.Point(4, 362)
        Me.Frame_Save.Name = "Frame_Save"
        Me.Frame_Save.Size = New System.Drawing.Size(435, 88)
        Me.Frame_Save.TabIndex = 41
        Me.Frame_Save.TabStop = False
        Me.Frame_Save.Text = "Параметры сохранения"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGSozdatProfil)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGInterNameProfil)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGNoDeleteProfil)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGDeleteProfil)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGZamenitProfil)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGChekNewVersion)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGEstNewVersion)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGprochitano)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGOpenSite)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGProcessCompleted)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGProcessSaveFile)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGNotFileProcess)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGProcessPrervan)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGNotPosibleOpenFile)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGOpenListFile)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSGSaveListFile)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSG0021)
        Me.FlowLayoutPanel1.Controls.Add(Me.MSG0022)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(183, 18)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(201, 51)
        Me.FlowLayoutPanel1.TabIndex = 51
        Me.FlowLayoutPanel1.Visible = False
        '
        'MSGSozdatProfil
        '
        Me.MSGSozdatProfil.AutoSize = True
        Me.MSGSozdatProfil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGSozdatProfil.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGSozdatProfil.Location = New System.Drawing.Point(3, 0)
        Me.MSGSozdatProfil.Name = "MSGSozdatProfil"
        Me.MSGSozdatProfil.Size = New System.Drawing.Size(99, 15)
        Me.MSGSozdatProfil.TabIndex = 111
        Me.MSGSozdatProfil.Text = "Создать профиль"
        '
        'MSGInterNameProfil
        '
        Me.MSGInterNameProfil.AutoSize = True
        Me.MSGInterNameProfil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGInterNameProfil.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGInterNameProfil.Location = New System.Drawing.Point(3, 15)
        Me.MSGInterNameProfil.Name = "MSGInterNameProfil"
        Me.MSGInterNameProfil.Size = New System.Drawing.Size(158, 15)
        Me.MSGInterNameProfil.TabIndex = 110
        Me.MSGInterNameProfil.Text = "Введите имя нового профиля"
        '
        'MSGNoDeleteProfil
        '
        Me.MSGNoDeleteProfil.AutoSize = True
        Me.MSGNoDeleteProfil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGNoDeleteProfil.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGNoDeleteProfil.Location = New System.Drawing.Point(3, 30)
        Me.MSGNoDeleteProfil.Name = "MSGNoDeleteProfil"
        Me.MSGNoDeleteProfil.Size = New System.Drawing.Size(205, 15)
        Me.MSGNoDeleteProfil.TabIndex = 114
        Me.MSGNoDeleteProfil.Text = "Данный профиль удалять запрещено!"
        '
        'MSGDeleteProfil
        '
        Me.MSGDeleteProfil.AutoSize = True
        Me.MSGDeleteProfil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGDeleteProfil.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGDeleteProfil.Location = New System.Drawing.Point(3, 45)
        Me.MSGDeleteProfil.Name = "MSGDeleteProfil"
        Me.MSGDeleteProfil.Size = New System.Drawing.Size(339, 15)
        Me.MSGDeleteProfil.TabIndex = 113
        Me.MSGDeleteProfil.Text = "Удалить профиль ?  Восстановить после удаления не возможно."
        '
        'MSGZamenitProfil
        '
        Me.MSGZamenitProfil.AutoSize = True
        Me.MSGZamenitProfil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGZamenitProfil.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGZamenitProfil.Location = New System.Drawing.Point(3, 60)
        Me.MSGZamenitProfil.Name = "MSGZamenitProfil"
        Me.MSGZamenitProfil.Size = New System.Drawing.Size(261, 15)
        Me.MSGZamenitProfil.TabIndex = 112
        Me.MSGZamenitProfil.Text = "Профиль с таким именем существует. Заменить ?"
        '
        'MSGChekNewVersion
        '
        Me.MSGChekNewVersion.AutoSize = True
        Me.MSGChekNewVersion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGChekNewVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGChekNewVersion.Location = New System.Drawing.Point(3, 75)
        Me.MSGChekNewVersion.Name = "MSGChekNewVersion"
        Me.MSGChekNewVersion.Size = New System.Drawing.Size(166, 15)
        Me.MSGChekNewVersion.TabIndex = 56
        Me.MSGChekNewVersion.Text = "Проверка наличия обновлений"
        '
        'MSGEstNewVersion
        '
        Me.MSGEstNewVersion.AutoSize = True
        Me.MSGEstNewVersion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGEstNewVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGEstNewVersion.Location = New System.Drawing.Point(3, 90)
        Me.MSGEstNewVersion.Name = "MSGEstNewVersion"
        Me.MSGEstNewVersion.Size = New System.Drawing.Size(249, 15)
        Me.MSGEstNewVersion.TabIndex = 57
        Me.MSGEstNewVersion.Text = "Внимание ! Доступна новая версия программы."
        '
        'MSGprochitano
        '
        Me.MSGprochitano.AutoSize = True
        Me.MSGprochitano.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGprochitano.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGprochitano.Location = New System.Drawing.Point(3, 105)
        Me.MSGprochitano.Name = "MSGprochitano"
        Me.MSGprochitano.Size = New System.Drawing.Size(151, 15)
        Me.MSGprochitano.TabIndex = 121
        Me.MSGprochitano.Text = "Прочитано, не показывать."
        Me.MSGprochitano.Visible = False
        '
        'MSGOpenSite
        '
        Me.MSGOpenSite.AutoSize = True
        Me.MSGOpenSite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGOpenSite.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGOpenSite.Location = New System.Drawing.Point(3, 120)
        Me.MSGOpenSite.Name = "MSGOpenSite"
        Me.MSGOpenSite.Size = New System.Drawing.Size(147, 15)
        Me.MSGOpenSite.TabIndex = 58
        Me.MSGOpenSite.Text = "Открыть сайт программы ?"
        '
        'MSGProcessCompleted
        '
        Me.MSGProcessCompleted.AutoSize = True
        Me.MSGProcessCompleted.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGProcessCompleted.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGProcessCompleted.Location = New System.Drawing.Point(348, 0)
        Me.MSGProcessCompleted.Name = "MSGProcessCompleted"
        Me.MSGProcessCompleted.Size = New System.Drawing.Size(123, 15)
        Me.MSGProcessCompleted.TabIndex = 64
        Me.MSGProcessCompleted.Text = "Обработка завершена"
        '
        'MSGProcessSaveFile
        '
        Me.MSGProcessSaveFile.AutoSize = True
        Me.MSGProcessSaveFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGProcessSaveFile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGProcessSaveFile.Location = New System.Drawing.Point(348, 15)
        Me.MSGProcessSaveFile.Name = "MSGProcessSaveFile"
        Me.MSGProcessSaveFile.Size = New System.Drawing.Size(117, 15)
        Me.MSGProcessSaveFile.TabIndex = 96
        Me.MSGProcessSaveFile.Text = "Сохранение файла..."
        '
        'MSGNotFileProcess
        '
        Me.MSGNotFileProcess.AutoSize = True
        Me.MSGNotFileProcess.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGNotFileProcess.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGNotFileProcess.Location = New System.Drawing.Point(348, 30)
        Me.MSGNotFileProcess.Name = "MSGNotFileProcess"
        Me.MSGNotFileProcess.Size = New System.Drawing.Size(148, 15)
        Me.MSGNotFileProcess.TabIndex = 65
        Me.MSGNotFileProcess.Text = "Нет файлов для обработки"
        '
        'MSGProcessPrervan
        '
        Me.MSGProcessPrervan.AutoSize = True
        Me.MSGProcessPrervan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGProcessPrervan.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGProcessPrervan.Location = New System.Drawing.Point(348, 45)
        Me.MSGProcessPrervan.Name = "MSGProcessPrervan"
        Me.MSGProcessPrervan.Size = New System.Drawing.Size(200, 15)
        Me.MSGProcessPrervan.TabIndex = 66
        Me.MSGProcessPrervan.Text = "Обработка прервана пользователем."
        '
        'MSGNotPosibleOpenFile
        '
        Me.MSGNotPosibleOpenFile.AutoSize = True
        Me.MSGNotPosibleOpenFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGNotPosibleOpenFile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGNotPosibleOpenFile.Location = New System.Drawing.Point(348, 60)
        Me.MSGNotPosibleOpenFile.Name = "MSGNotPosibleOpenFile"
        Me.MSGNotPosibleOpenFile.Size = New System.Drawing.Size(247, 15)
        Me.MSGNotPosibleOpenFile.TabIndex = 70
        Me.MSGNotPosibleOpenFile.Text = "Файл не может быть прочитан или обработан."
        '
        'MSGOpenListFile
        '
        Me.MSGOpenListFile.AutoSize = True
        Me.MSGOpenListFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGOpenListFile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGOpenListFile.Location = New System.Drawing.Point(348, 75)
        Me.MSGOpenListFile.Name = "MSGOpenListFile"
        Me.MSGOpenListFile.Size = New System.Drawing.Size(127, 15)
        Me.MSGOpenListFile.TabIndex = 135
        Me.MSGOpenListFile.Text = "Список файлов открыт"
        '
        'MSGSaveListFile
        '
        Me.MSGSaveListFile.AutoSize = True
        Me.MSGSaveListFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGSaveListFile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGSaveListFile.Location = New System.Drawing.Point(348, 90)
        Me.MSGSaveListFile.Name = "MSGSaveListFile"
        Me.MSGSaveListFile.Size = New System.Drawing.Size(136, 15)
        Me.MSGSaveListFile.TabIndex = 134
        Me.MSGSaveListFile.Text = "Список файлов сохранён"
        '
        'MSG0021
        '
        Me.MSG0021.AutoSize = True
        Me.MSG0021.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSG0021.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSG0021.Location = New System.Drawing.Point(348, 105)
        Me.MSG0021.Name = "MSG0021"
        Me.MSG0021.Size = New System.Drawing.Size(141, 15)
        Me.MSG0021.TabIndex = 74
        Me.MSG0021.Text = "Объединение завершено."
        '
        'MSG0022
        '
        Me.MSG0022.AutoSize = True
        Me.MSG0022.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSG0022.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSG0022.Location = New System.Drawing.Point(348, 120)
        Me.MSG0022.Name = "MSG0022"
        Me.MSG0022.Size = New System.Drawing.Size(304, 15)
        Me.MSG0022.TabIndex = 79
        Me.MSG0022.Text = "Объединение завершено. Открыть папку нового файла ?"
        '
        'Check_OpenFolderPosle
        '
        Me.Check_OpenFolderPosle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Check_OpenFolderPosle.AutoSize = True
        Me.Check_OpenFolderPosle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Check_OpenFolderPosle.Location = New System.Drawing.Point(324, 19)
        Me.Check_OpenFolderPosle.Name = "Check_OpenFolderPosle"
        Me.Check_OpenFolderPosle.Size = New System.Drawing.Size(105, 17)
        Me.Check_OpenFolderPosle.TabIndex = 61
        Me.Check_OpenFolderPosle.Text = "Открыть папку"
        Me.Check_OpenFolderPosle.UseVisualStyleBackColor = True
        '
        'Text_SaveSubFolder
        '
        Me.Text_SaveSubFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Text_SaveSubFolder.Location = New System.Drawing.Point(276, 62)
        Me.Text_SaveSubFolder.Name = "Text_SaveSubFolder"
        Me.Text_SaveSubFolder.Size = New System.Drawing.Size(153, 21)
        Me.Text_SaveSubFolder.TabIndex = 8
        Me.Text_SaveSubFolder.Text = "New PDF"
        '
        'Option_SaveVozle
        '
        Me.Option_SaveVozle.AutoSize = True
        Me.Option_SaveVozle.BackColor = System.Drawing.SystemColors.Control
        Me.Option_SaveVozle.Checked = True
        Me.Option_SaveVozle.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_SaveVozle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_SaveVozle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Option_SaveVozle.Location = New System.Drawing.Point(6, 18)
        Me.Option_SaveVozle.Name = "Option_SaveVozle"
        Me.Option_SaveVozle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_SaveVozle.Size = New System.Drawing.Size(146, 17)
        Me.Option_SaveVozle.TabIndex = 1
        Me.Option_SaveVozle.TabStop = True
        Me.Option_SaveVozle.Text = "Рядом с первым файлом"
        Me.Option_SaveVozle.UseVisualStyleBackColor = True
        '
        'Option_SaveSubFolder
        '
        Me.Option_SaveSubFolder.AutoSize = True
        Me.Option_SaveSubFolder.BackColor = System.Drawing.SystemColors.Control
        Me.Option_SaveSubFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_SaveSubFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_SaveSubFolder.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Option_SaveSubFolder.Location = New System.Drawing.Point(6, 63)
        Me.Option_SaveSubFolder.Name = "Option_SaveSubFolder"
        Me.Option_SaveSubFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_SaveSubFolder.Size = New System.Drawing.Size(253, 17)
        Me.Option_SaveSubFolder.TabIndex = 3
        Me.Option_SaveSubFolder.Text = "В новую папку, рядом с файлом. Имя папки :"
        Me.Option_SaveSubFolder.UseVisualStyleBackColor = True
        '
        'Text_SaveFolder
        '
        Me.Text_SaveFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Text_SaveFolder.Location = New System.Drawing.Point(98, 40)
        Me.Text_SaveFolder.Name = "Text_SaveFolder"
        Me.Text_SaveFolder.Size = New System.Drawing.Size(279, 21)
        Me.Text_SaveFolder.TabIndex = 6
        Me.Text_SaveFolder.Text = "C:\Test"
        '
        'Option_SaveFolder
        '
        Me.Option_SaveFolder.AutoSize = True
        Me.Option_SaveFolder.BackColor = System.Drawing.SystemColors.Control
        Me.Option_SaveFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_SaveFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_SaveFolder.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Option_SaveFolder.Location = New System.Drawing.Point(6, 41)
        Me.Option_SaveFolder.Name = "Option_SaveFolder"
        Me.Option_SaveFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_SaveFolder.Size = New System.Drawing.Size(79, 17)
        Me.Option_SaveFolder.TabIndex = 2
        Me.Option_SaveFolder.Text = "В папку ..."
        Me.Option_SaveFolder.UseVisualStyleBackColor = True
        '
        'Button_ViborSaveFolder
        '
        Me.Button_ViborSaveFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_ViborSaveFolder.BackColor = System.Drawing.SystemColors.Control
        Me.Button_ViborSaveFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_ViborSaveFolder.Enabled = False
        Me.Button_ViborSaveFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_ViborSaveFolder.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_ViborSaveFolder.Location = New System.Drawing.Point(383, 39)
        Me.Button_ViborSaveFolder.Name = "Button_ViborSaveFolder"
        Me.Button_ViborSaveFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_ViborSaveFolder.Size = New System.Drawing.Size(46, 21)
        Me.Button_ViborSaveFolder.TabIndex = 7
        Me.Button_ViborSaveFolder.Text = "..."
        Me.Button_ViborSaveFolder.UseVisualStyleBackColor = True
        '
        'Frame_Zakladki
        '
        Me.Frame_Zakladki.BackColor = System.Drawing.SystemColors.Control
        Me.Frame_Zakladki.Controls.Add(Me.Option_NeIzmenitZakladki)
        Me.Frame_Zakladki.Controls.Add(Me.Option_UdalitZakladki)
        Me.Frame_Zakladki.Controls.Add(Me.Option_SozdatZakladki)
        Me.Frame_Zakladki.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame_Zakladki.Location = New System.Drawing.Point(3, 3)
        Me.Frame_Zakladki.Name = "Frame_Zakladki"
        Me.Frame_Zakladki.Size = New System.Drawing.Size(426, 92)
        Me.Frame_Zakladki.TabIndex = 47
        Me.Frame_Zakladki.TabStop = False
        Me.Frame_Zakladki.Text = "Закладки"
        '
        'Option_NeIzmenitZakladki
        '
        Me.Option_NeIzmenitZakladki.AutoSize = True
        Me.Option_NeIzmenitZakladki.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Option_NeIzmenitZakladki.Location = New System.Drawing.Point(16, 43)
        Me.Option_NeIzmenitZakladki.Name = "Option_NeIzmenitZakladki"
        Me.Option_NeIzmenitZakladki.Size = New System.Drawing.Size(88, 17)
        Me.Option_NeIzmenitZakladki.TabIndex = 7
        Me.Option_NeIzmenitZakladki.Text = "Не изменять"
        Me.Option_NeIzmenitZakladki.UseVisualStyleBackColor = True
        '
        'Option_UdalitZakladki
        '
        Me.Option_UdalitZakladki.AutoSize = True
        Me.Option_UdalitZakladki.Checked = True
        Me.Option_UdalitZakladki.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Option_UdalitZakladki.Location = New System.Drawing.Point(16, 20)
        Me.Option_UdalitZakladki.Name = "Option_UdalitZakladki"
        Me.Option_UdalitZakladki.Size = New System.Drawing.Size(93, 17)
        Me.Option_UdalitZakladki.TabIndex = 5
        Me.Option_UdalitZakladki.TabStop = True
        Me.Option_UdalitZakladki.Text = "Без закладок"
        Me.Option_UdalitZakladki.UseVisualStyleBackColor = True
        '
        'Option_SozdatZakladki
        '
        Me.Option_SozdatZakladki.AutoSize = True
        Me.Option_SozdatZakladki.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Option_SozdatZakladki.Location = New System.Drawing.Point(16, 66)
        Me.Option_SozdatZakladki.Name = "Option_SozdatZakladki"
        Me.Option_SozdatZakladki.Size = New System.Drawing.Size(119, 17)
        Me.Option_SozdatZakladki.TabIndex = 4
        Me.Option_SozdatZakladki.Text = "Создать закладки"
        Me.Option_SozdatZakladki.UseVisualStyleBackColor = True
        '
        'Check_UchitivatSusestvuysieZakladki
        '
        Me.Check_UchitivatSusestvuysieZakladki.AutoSize = True
        Me.Check_UchitivatSusestvuysieZakladki.Checked = True
        Me.Check_UchitivatSusestvuysieZakladki.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check_UchitivatSusestvuysieZakladki.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Check_UchitivatSusestvuysieZakladki.Location = New System.Drawing.Point(233, 20)
        Me.Check_UchitivatSusestvuysieZakladki.Name = "Check_UchitivatSusestvuysieZakladki"
        Me.Check_UchitivatSusestvuysieZakladki.Size = New System.Drawing.Size(165, 17)
        Me.Check_UchitivatSusestvuysieZakladki.TabIndex = 8
        Me.Check_UchitivatSusestvuysieZakladki.Text = "Учитывать существующие"
        Me.Check_UchitivatSusestvuysieZakladki.UseVisualStyleBackColor = True
        '
        'GroupBox_ReplaceZakladki
        '
        Me.GroupBox_ReplaceZakladki.Controls.Add(Me.TXT_ZamenitChem3)
        Me.GroupBox_ReplaceZakladki.Controls.Add(Me.Text_ZamenitChem3)
        Me.GroupBox_ReplaceZakladki.Controls.Add(Me.Text_ZamenitChto3)
        Me.GroupBox_ReplaceZakladki.Controls.Add(Me.TXT_ZamenitChto3)
        Me.GroupBox_ReplaceZakladki.Controls.Add(Me.TXT_ZamenitChem2)
        Me.GroupBox_ReplaceZakladki.Controls.Add(Me.Text_ZamenitChem2)
        Me.GroupBox_ReplaceZakladki.Controls.Add(Me.Text_ZamenitChto2)
        Me.GroupBox_ReplaceZakladki.Controls.Add(Me.TXT_ZamenitChto2)
        Me.GroupBox_ReplaceZakladki.Controls.Add(Me.TXT_ZamenitChem1)
        Me.GroupBox_ReplaceZakladki.Controls.Add(Me.Text_ZamenitChem1)
        Me.GroupBox_ReplaceZakladki.Controls.Add(Me.Text_ZamenitChto1)
        Me.GroupBox_ReplaceZakladki.Controls.Add(Me.TXT_ZamenitChto1)
        Me.GroupBox_ReplaceZakladki.Enabled = False
        Me.GroupBox_ReplaceZakladki.Location = New System.Drawing.Point(3, 213)
        Me.GroupBox_ReplaceZakladki.Name = "GroupBox_ReplaceZakladki"
        Me.GroupBox_ReplaceZakladki.Size = New System.Drawing.Size(426, 110)
        Me.GroupBox_ReplaceZakladki.TabIndex = 6
        Me.GroupBox_ReplaceZakladki.TabStop = False
        Me.GroupBox_ReplaceZakladki.Text = "Заменить в Имени"
        '
        'TXT_ZamenitChem3
        '
        Me.TXT_ZamenitChem3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TXT_ZamenitChem3.Location = New System.Drawing.Point(131, 77)
        Me.TXT_ZamenitChem3.Name = "TXT_ZamenitChem3"
        Me.TXT_ZamenitChem3.Size = New System.Drawing.Size(46, 20)
        Me.TXT_ZamenitChem3.TabIndex = 12
        Me.TXT_ZamenitChem3.Text = "Чем"
        Me.TXT_ZamenitChem3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Text_ZamenitChem3
        '
        Me.Text_ZamenitChem3.Location = New System.Drawing.Point(180, 76)
        Me.Text_ZamenitChem3.Name = "Text_ZamenitChem3"
        Me.Text_ZamenitChem3.Size = New System.Drawing.Size(72, 21)
        Me.Text_ZamenitChem3.TabIndex = 11
        '
        'Text_ZamenitChto3
        '
        Me.Text_ZamenitChto3.Location = New System.Drawing.Point(53, 77)
        Me.Text_ZamenitChto3.Name = "Text_ZamenitChto3"
        Me.Text_ZamenitChto3.Size = New System.Drawing.Size(72, 21)
        Me.Text_ZamenitChto3.TabIndex = 10
        '
        'TXT_ZamenitChto3
        '
        Me.TXT_ZamenitChto3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TXT_ZamenitChto3.Location = New System.Drawing.Point(6, 77)
        Me.TXT_ZamenitChto3.Name = "TXT_ZamenitChto3"
        Me.TXT_ZamenitChto3.Size = New System.Drawing.Size(46, 20)
        Me.TXT_ZamenitChto3.TabIndex = 9
        Me.TXT_ZamenitChto3.Text = "Что"
        Me.TXT_ZamenitChto3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TXT_ZamenitChem2
        '
        Me.TXT_ZamenitChem2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TXT_ZamenitChem2.Location = New System.Drawing.Point(131, 50)
        Me.TXT_ZamenitChem2.Name = "TXT_ZamenitChem2"
        Me.TXT_ZamenitChem2.Size = New System.Drawing.Size(46, 20)
        Me.TXT_ZamenitChem2.TabIndex = 8
        Me.TXT_ZamenitChem2.Text = "Чем"
        Me.TXT_ZamenitChem2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Text_ZamenitChem2
        '
        Me.Text_ZamenitChem2.Location = New System.Drawing.Point(180, 49)
        Me.Text_ZamenitChem2.Name = "Text_ZamenitChem2"
        Me.Text_ZamenitChem2.Size = New System.Drawing.Size(72, 21)
        Me.Text_ZamenitChem2.TabIndex = 7
        '
        'Text_ZamenitChto2
        '
        Me.Text_ZamenitChto2.Location = New System.Drawing.Point(53, 50)
        Me.Text_ZamenitChto2.Name = "Text_ZamenitChto2"
        Me.Text_ZamenitChto2.Size = New System.Drawing.Size(72, 21)
        Me.Text_ZamenitChto2.TabIndex = 6
        '
        'TXT_ZamenitChto2
        '
        Me.TXT_ZamenitChto2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TXT_ZamenitChto2.Location = New System.Drawing.Point(6, 50)
        Me.TXT_ZamenitChto2.Name = "TXT_ZamenitChto2"
        Me.TXT_ZamenitChto2.Size = New System.Drawing.Size(46, 20)
        Me.TXT_ZamenitChto2.TabIndex = 5
        Me.TXT_ZamenitChto2.Text = "Что"
        Me.TXT_ZamenitChto2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TXT_ZamenitChem1
        '
        Me.TXT_ZamenitChem1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TXT_ZamenitChem1.Location = New System.Drawing.Point(131, 23)
        Me.TXT_ZamenitChem1.Name = "TXT_ZamenitChem1"
        Me.TXT_ZamenitChem1.Size = New System.Drawing.Size(46, 20)
        Me.TXT_ZamenitChem1.TabIndex = 4
        Me.TXT_ZamenitChem1.Text = "Чем"
        Me.TXT_ZamenitChem1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Text_ZamenitChem1
        '
        Me.Text_ZamenitChem1.Location = New System.Drawing.Point(180, 22)
        Me.Text_ZamenitChem1.Name = "Text_ZamenitChem1"
        Me.Text_ZamenitChem1.Size = New System.Drawing.Size(72, 21)
        Me.Text_ZamenitChem1.TabIndex = 3
        '
        'Text_ZamenitChto1
        '
        Me.Text_ZamenitChto1.Location = New System.Drawing.Point(53, 23)
        Me.Text_ZamenitChto1.Name = "Text_ZamenitChto1"
        Me.Text_ZamenitChto1.Size = New System.Drawing.Size(72, 21)
        Me.Text_ZamenitChto1.TabIndex = 2
        '
        'TXT_ZamenitChto1
        '
        Me.TXT_ZamenitChto1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TXT_ZamenitChto1.Location = New System.Drawing.Point(6, 23)
        Me.TXT_ZamenitChto1.Name = "TXT_ZamenitChto1"
        Me.TXT_ZamenitChto1.Size = New System.Drawing.Size(46, 20)
        Me.TXT_ZamenitChto1.TabIndex = 0
        Me.TXT_ZamenitChto1.Text = "Что"
        Me.TXT_ZamenitChto1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox_NameZakladki
        '
        Me.GroupBox_NameZakladki.Controls.Add(Me.TXT_Susestvuysie)
        Me.GroupBox_NameZakladki.Controls.Add(Me.TXT_NameFolderAndNameFile)
        Me.GroupBox_NameZakladki.Controls.Add(Me.TXT_NameFile)
        Me.GroupBox_NameZakladki.Controls.Add(Me.Check_UchitivatSusestvuysieZakladki)
        Me.GroupBox_NameZakladki.Controls.Add(Me.Option_NameFile)
        Me.GroupBox_NameZakladki.Controls.Add(Me.Option_NameFolderAndNameFile)
        Me.GroupBox_NameZakladki.Enabled = False
        Me.GroupBox_NameZakladki.Location = New System.Drawing.Point(3, 101)
        Me.GroupBox_NameZakladki.Name = "GroupBox_NameZakladki"
        Me.GroupBox_NameZakladki.Size = New System.Drawing.Size(426, 106)
        Me.GroupBox_NameZakladki.TabIndex = 2
        Me.GroupBox_NameZakladki.TabStop = False
        Me.GroupBox_NameZakladki.Text = "Новые имена закладок"
        '
        'TXT_Susestvuysie
        '
        Me.TXT_Susestvuysie.AutoSize = True
        Me.TXT_Susestvuysie.Location = New System.Drawing.Point(230, 76)
        Me.TXT_Susestvuysie.Name = "TXT_Susestvuysie"
        Me.TXT_Susestvuysie.Size = New System.Drawing.Size(100, 13)
        Me.TXT_Susestvuysie.TabIndex = 11
        Me.TXT_Susestvuysie.Text = " + существующие"
        Me.TXT_Susestvuysie.Visible = False
        '
        'TXT_NameFolderAndNameFile
        '
        Me.TXT_NameFolderAndNameFile.AutoSize = True
        Me.TXT_NameFolderAndNameFile.Location = New System.Drawing.Point(230, 57)
        Me.TXT_NameFolderAndNameFile.Name = "TXT_NameFolderAndNameFile"
        Me.TXT_NameFolderAndNameFile.Size = New System.Drawing.Size(162, 13)
        Me.TXT_NameFolderAndNameFile.TabIndex = 10
        Me.TXT_NameFolderAndNameFile.Text = "Имя папки файла + Имя файла"
        Me.TXT_NameFolderAndNameFile.Visible = False
        '
        'TXT_NameFile
        '
        Me.TXT_NameFile.AutoSize = True
        Me.TXT_NameFile.Location = New System.Drawing.Point(230, 40)
        Me.TXT_NameFile.Name = "TXT_NameFile"
        Me.TXT_NameFile.Size = New System.Drawing.Size(61, 13)
        Me.TXT_NameFile.TabIndex = 9
        Me.TXT_NameFile.Text = "Имя файла"
        Me.TXT_NameFile.Visible = False
        '
        'Option_NameFile
        '
        Me.Option_NameFile.AutoSize = True
        Me.Option_NameFile.Checked = True
        Me.Option_NameFile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Option_NameFile.Location = New System.Drawing.Point(16, 32)
        Me.Option_NameFile.Name = "Option_NameFile"
        Me.Option_NameFile.Size = New System.Drawing.Size(79, 17)
        Me.Option_NameFile.TabIndex = 4
        Me.Option_NameFile.TabStop = True
        Me.Option_NameFile.Text = "Имя файла"
        Me.Option_NameFile.UseVisualStyleBackColor = True
        '
        'Option_NameFolderAndNameFile
        '
        Me.Option_NameFolderAndNameFile.AutoSize = True
        Me.Option_NameFolderAndNameFile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Option_NameFolderAndNameFile.Location = New System.Drawing.Point(16, 55)
        Me.Option_NameFolderAndNameFile.Name = "Option_NameFolderAndNameFile"
        Me.Option_NameFolderAndNameFile.Size = New System.Drawing.Size(180, 17)
        Me.Option_NameFolderAndNameFile.TabIndex = 0
        Me.Option_NameFolderAndNameFile.Text = "Имя папки файла + Имя файла"
        Me.Option_NameFolderAndNameFile.UseVisualStyleBackColor = True
        '
        'Button_StartSaveAs
        '
        Me.Button_StartSaveAs.BackColor = System.Drawing.SystemColors.Control
        Me.Button_StartSaveAs.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_StartSaveAs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button_StartSaveAs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_StartSaveAs.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button_StartSaveAs.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_StartSaveAs.Location = New System.Drawing.Point(398, 3)
        Me.Button_StartSaveAs.Name = "Button_StartSaveAs"
        Me.Button_StartSaveAs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_StartSaveAs.Size = New System.Drawing.Size(180, 30)
        Me.Button_StartSaveAs.TabIndex = 49
        Me.Button_StartSaveAs.Text = "Старт и сохранить как ..."
        Me.Button_StartSaveAs.UseVisualStyleBackColor = True
        '
        'Button_Stop
        '
        Me.Button_Stop.BackColor = System.Drawing.SystemColors.Control
        Me.Button_Stop.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_Stop.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Button_Stop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Stop.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button_Stop.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_Stop.Location = New System.Drawing.Point(614, 3)
        Me.Button_Stop.Name = "Button_Stop"
        Me.Button_Stop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_Stop.Size = New System.Drawing.Size(150, 29)
        Me.Button_Stop.TabIndex = 49
        Me.Button_Stop.Text = "Отмена"
        Me.Button_Stop.UseVisualStyleBackColor = True
        '
        'Button_Start
        '
        Me.Button_Start.BackColor = System.Drawing.SystemColors.Control
        Me.Button_Start.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_Start.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Button_Start.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Start.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button_Start.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_Start.Location = New System.Drawing.Point(212, 3)
        Me.Button_Start.Name = "Button_Start"
        Me.Button_Start.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_Start.Size = New System.Drawing.Size(150, 30)
        Me.Button_Start.TabIndex = 48
        Me.Button_Start.Text = "СТАРТ"
        Me.Button_Start.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.UserNewProgressBar, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 26)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(984, 536)
        Me.TableLayoutPanel1.TabIndex = 10
        '
        'UserNewProgressBar
        '
        Me.UserNewProgressBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UserNewProgressBar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.UserNewProgressBar.Location = New System.Drawing.Point(4, 471)
        Me.UserNewProgressBar.Maximum = 100
        Me.UserNewProgressBar.Name = "UserNewProgressBar"
        Me.UserNewProgressBar.Size = New System.Drawing.Size(976, 18)
        Me.UserNewProgressBar.TabIndex = 48
        Me.UserNewProgressBar.TextString = ""
        Me.UserNewProgressBar.Value = 0
        Me.UserNewProgressBar.Visible = False
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 7
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Button_StartSaveAs, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Button_Start, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Button_Stop, 5, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(4, 496)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(976, 36)
        Me.TableLayoutPanel3.TabIndex = 42
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 450.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.DerevoUserTreeView, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel5, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(976, 460)
        Me.TableLayoutPanel4.TabIndex = 49
        '
        'DerevoUserTreeView
        '
        Me.DerevoUserTreeView.AllowDrop = True
        Me.DerevoUserTreeView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DerevoUserTreeView.CountNode = 0
        Me.DerevoUserTreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DerevoUserTreeView.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.DerevoUserTreeView.Location = New System.Drawing.Point(0, 0)
        Me.DerevoUserTreeView.Margin = New System.Windows.Forms.Padding(0)
        Me.DerevoUserTreeView.MinimumSize = New System.Drawing.Size(250, 2)
        Me.DerevoUserTreeView.Name = "DerevoUserTreeView"
        Me.DerevoUserTreeView.Size = New System.Drawing.Size(526, 460)
        Me.DerevoUserTreeView.SubFolders = False
        Me.DerevoUserTreeView.TabIndex = 1
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.Frame_Save, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(529, 3)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 3
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(444, 454)
        Me.TableLayoutPanel5.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Frame_Zakladki)
        Me.Panel2.Controls.Add(Me.GroupBox_ReplaceZakladki)
        Me.Panel2.Controls.Add(Me.GroupBox_NameZakladki)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(4, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(436, 330)
        Me.Panel2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(95, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(253, 16)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Объеденить файлы с параметрами :"
        '
        'FOknoAutoBook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 562)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Menu_Verh)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1000, 500)
        Me.Name = "FOknoAutoBook"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AutoBookmarksPDF"
        Me.Menu_Verh.ResumeLayout(False)
        Me.Menu_Verh.PerformLayout()
        Me.Frame_Save.ResumeLayout(False)
        Me.Frame_Save.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.Frame_Zakladki.ResumeLayout(False)
        Me.Frame_Zakladki.PerformLayout()
        Me.GroupBox_ReplaceZakladki.ResumeLayout(False)
        Me.GroupBox_ReplaceZakladki.PerformLayout()
        Me.GroupBox_NameZakladki.ResumeLayout(False)
        Me.GroupBox_NameZakladki.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents Menu_Verh As System.Windows.Forms.MenuStrip
    Public WithEvents MnuAddFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuAddFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuAbout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuLang As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuLangCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents BitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuProfilCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents MnuProfil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuProfilAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuProfilDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuSaveOknoPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DerevoUserTreeView As AutoBookmarksPDF.UserTreeView
    Public WithEvents Frame_Zakladki As System.Windows.Forms.GroupBox
    Friend WithEvents Check_UchitivatSusestvuysieZakladki As System.Windows.Forms.CheckBox
    Friend WithEvents Option_NeIzmenitZakladki As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox_ReplaceZakladki As System.Windows.Forms.GroupBox
    Friend WithEvents TXT_ZamenitChem3 As System.Windows.Forms.Label
    Friend WithEvents Text_ZamenitChem3 As System.Windows.Forms.TextBox
    Friend WithEvents Text_ZamenitChto3 As System.Windows.Forms.TextBox
    Friend WithEvents TXT_ZamenitChto3 As System.Windows.Forms.Label
    Friend WithEvents TXT_ZamenitChem2 As System.Windows.Forms.Label
    Friend WithEvents Text_ZamenitChem2 As System.Windows.Forms.TextBox
    Friend WithEvents Text_ZamenitChto2 As System.Windows.Forms.TextBox
    Friend WithEvents TXT_ZamenitChto2 As System.Windows.Forms.Label
    Friend WithEvents TXT_ZamenitChem1 As System.Windows.Forms.Label
    Friend WithEvents Text_ZamenitChem1 As System.Windows.Forms.TextBox
    Friend WithEvents Text_ZamenitChto1 As System.Windows.Forms.TextBox
    Friend WithEvents TXT_ZamenitChto1 As System.Windows.Forms.Label
    Friend WithEvents Option_UdalitZakladki As System.Windows.Forms.RadioButton
    Friend WithEvents Option_SozdatZakladki As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox_NameZakladki As System.Windows.Forms.GroupBox
    Friend WithEvents Option_NameFile As System.Windows.Forms.RadioButton
    Friend WithEvents Option_NameFolderAndNameFile As System.Windows.Forms.RadioButton
    Public WithEvents Button_Stop As System.Windows.Forms.Button
    Public WithEvents Button_Start As System.Windows.Forms.Button
    Friend WithEvents UserNewProgressBar As AutoBookmarksPDF.UserNewProgressBar
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Frame_Save As System.Windows.Forms.GroupBox
    Friend WithEvents Check_OpenFolderPosle As System.Windows.Forms.CheckBox
    Friend WithEvents Text_SaveSubFolder As System.Windows.Forms.TextBox
    Friend WithEvents Option_SaveVozle As System.Windows.Forms.RadioButton
    Public WithEvents Option_SaveSubFolder As System.Windows.Forms.RadioButton
    Friend WithEvents Text_SaveFolder As System.Windows.Forms.TextBox
    Public WithEvents Option_SaveFolder As System.Windows.Forms.RadioButton
    Public WithEvents Button_ViborSaveFolder As System.Windows.Forms.Button
    Friend WithEvents MSGprochitano As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents MSGSozdatProfil As System.Windows.Forms.Label
    Friend WithEvents MSGInterNameProfil As System.Windows.Forms.Label
    Friend WithEvents MSGNoDeleteProfil As System.Windows.Forms.Label
    Friend WithEvents MSGDeleteProfil As System.Windows.Forms.Label
    Friend WithEvents MSGZamenitProfil As System.Windows.Forms.Label
    Friend WithEvents MSGChekNewVersion As System.Windows.Forms.Label
    Friend WithEvents MSGEstNewVersion As System.Windows.Forms.Label
    Friend WithEvents MSGOpenSite As System.Windows.Forms.Label
    Friend WithEvents MSGProcessCompleted As System.Windows.Forms.Label
    Friend WithEvents MSGProcessSaveFile As System.Windows.Forms.Label
    Friend WithEvents MSGNotFileProcess As System.Windows.Forms.Label
    Friend WithEvents MSGProcessPrervan As System.Windows.Forms.Label
    Friend WithEvents MSGNotPosibleOpenFile As System.Windows.Forms.Label
    Friend WithEvents MSGSaveListFile As System.Windows.Forms.Label
    Public WithEvents Button_StartSaveAs As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MSG0021 As System.Windows.Forms.Label
    Friend WithEvents MSG0022 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MSGOpenListFile As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TXT_Susestvuysie As System.Windows.Forms.Label
    Friend WithEvents TXT_NameFolderAndNameFile As System.Windows.Forms.Label
    Friend WithEvents TXT_NameFile As System.Windows.Forms.Label
End Class
