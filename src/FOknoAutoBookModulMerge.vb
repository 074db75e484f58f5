''' <summary>
''' Merges the PDF files listed in the form's tree into one document and saves it. SubStartMergeFull
''' drives the run: it loads the first file node as the base document and prepares its layers and
''' bookmarks. It then loads each later file node, appends all its pages to the base and, depending
''' on the bookmark options, calls GetFileZakladki to add an entry for that file and copy its own
''' bookmarks with page numbers shifted past the pages already present. Every call goes through the
''' shared PDFLib object, whose selected document and page decide what each call acts on, so the
''' code reselects documents before it reads or writes them. The save helpers report success through
''' a ByRef flag.
''' </summary>
Module FOknoAutoBookModulMerge

    ''' <summary>
    ''' MergeSaveAs picks the save path: False writes to the folder from the save parameters under a
    ''' fixed merge name, and True asks the user through a save dialog.
    ''' </summary>
    Public Sub SubStartMergeFull(ByVal MergeSaveAs As Boolean)
        ' Any runtime error skips the failing statement and continues with the next one, so a
        ' failing library call is noticed only where its return value is checked.
        On Error Resume Next

        Dim H As Integer
        ' Index of the first tree node after the first file node; it stays 1 when no node is a
        ' file.
        Dim NumberStartProccessFile As Integer = 1

        Dim FileKoren As Boolean = False
        Dim FileNameRoditelFolder As String = ""
        Dim FileName As String = ""
        Dim FileFullPut As String = ""
        Dim PervFileName As String = ""
        Dim PervFileFullPut As String = ""

        Dim DocumentID As Integer
        Dim DocumentID1 As Integer

        Dim ProverkaNapolnenie As Integer

        With FOknoAutoBook

            ' CountNode is both the empty-tree check and the upper bound for the scans of
            ' DerevoListNode, which is read from index 1.
            ProverkaNapolnenie = .DerevoUserTreeView.CountNode
            If ProverkaNapolnenie = 0 Then
                MessageBox.Show(.MSGNotFileProcess.Text, NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            'Вносим/обновляем структуру новыми данными в .DerevoUserTreeView
            .DerevoUserTreeView.GetStructureDerevo()
            'Параметры записи файла
            SubGetParamSaveAs()

            'Выводим Индикатор
            FOknoAutoBook.UserNewProgressBar.Maximum = ProverkaNapolnenie
            FOknoAutoBook.UserNewProgressBar.Visible = True

            'Ищем Первый файл из дерева
            For H = 1 To ProverkaNapolnenie
                ' Only nodes with IsFile = 1 are merged. With nodes folder, file, file, the first
                ' file is node 2, its name and path are kept as PervFileName and PervFileFullPut
                ' for naming the output, and the main loop starts at node 3.
                If DerevoListNode(H).IsFile = 1 Then
                    FileKoren = DerevoListNode(H).IsKoren
                    FileNameRoditelFolder = DerevoListNode(H).NameRoditelFolder
                    FileName = DerevoListNode(H).Name
                    FileFullPut = DerevoListNode(H).FullPut
                    PervFileName = FileName
                    PervFileFullPut = FileFullPut
                    NumberStartProccessFile = H + 1
                    Exit For
                End If
            Next

            FOknoAutoBook.UserNewProgressBar.Value += 1
            FOknoAutoBook.UserNewProgressBar.TextString = FileName

            ' Load document.
            DocumentID = PDFLib.LoadFromFile(FileFullPut, "")
            ' Check for errors.

            If DocumentID = 0 Then
                ' A zero ID means the base file failed to load; nothing is open yet, so the run
                ' jumps straight to restoring the interface.
                MessageBox.Show("ERROR - " & PDFLib.LastErrorCode() & " " & FOknoAutoBook.MSGNotPosibleOpenFile.Text,
                                NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo KoniecProgramma
            End If
            ' DocumentID = the ID of the Document that was loaded in.
            DocumentID1 = PDFLib.SelectedDocument()

            'Удаление Слоёв
            DeleteLayerPerviiFile()

            'Удаление заполнителем - Закладки в Первом файле
            If .Option_UdalitZakladki.Checked = True Then
                DeleteZakladkiPerviiFile()
            End If

            'Не изменять заполнителем - Закладки в Первом файле
            If .Option_NeIzmenitZakladki.Checked = True Then
            End If

            'Создавать заполнителем файлом - Закладки в Первом файле
            If .Option_SozdatZakladki.Checked = True Then
                ' When file bookmarks are created without keeping the existing ones, the base
                ' file's bookmarks are removed first so that only the generated entries remain.
                If .Check_UchitivatSusestvuysieZakladki.Checked = False Then
                    DeleteZakladkiPerviiFile()
                End If
                ' Runs after the deletion above, so the base file's new entry is not removed along
                ' with the old bookmarks.
                SozdatZakladkiPerviiFile(FileKoren, FileNameRoditelFolder, FileName)
            End If

            ' For loop bounds are evaluated once, so reusing ProverkaNapolnenie for the load
            ' result inside the loop does not change the number of iterations.
            For H = NumberStartProccessFile To ProverkaNapolnenie

                FOknoAutoBook.UserNewProgressBar.Value += 1

                ' When PrervatProverka reports true, the loop stops before the next file is
                ' loaded.
                If PrervatProverka() Then
                    Exit For
                End If

                If DerevoListNode(H).IsFile = 1 Then
                    ' Load document.
                    FileKoren = DerevoListNode(H).IsKoren
                    FileNameRoditelFolder = DerevoListNode(H).NameRoditelFolder
                    FileName = DerevoListNode(H).Name
                    FileFullPut = DerevoListNode(H).FullPut
                    FOknoAutoBook.UserNewProgressBar.TextString = FileName

                    ' A zero result means this file failed to load; the base document is dropped
                    ' and nothing is saved.
                    ProverkaNapolnenie = PDFLib.LoadFromFile(FileFullPut, "")
                    ' Check for errors.
                    If ProverkaNapolnenie = 0 Then
                        MessageBox.Show("ERROR - " & PDFLib.LastErrorCode() & " " & FOknoAutoBook.MSGNotPosibleOpenFile.Text,
                                NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        PDFLib.RemoveDocument(DocumentID)
                        GoTo KoniecProgramma
                    End If

                    ' The freshly loaded file is the selected document, so its ID and page count
                    ' are read before switching back to the base.
                    Dim SecondDocumentID As Integer = PDFLib.SelectedDocument()

                    Dim SecondPageCount As Integer = PDFLib.PageCount()

                    ' The base's page and bookmark counts are taken before the pages are copied,
                    ' because GetFileZakladki needs the values from before the append. Example: a
                    ' 10-page base gets a 4-page file, so the file's pages become 11 to 14 and its
                    ' bookmarks are shifted by 10.
                    PDFLib.SelectDocument(DocumentID)
                    Dim FirstPageCount As Integer = PDFLib.PageCount()
                    Dim FirstOutlineCount As Integer = PDFLib.OutlineCount()

                    ' Appends every page of the second document to the selected base, for example
                    ' the range "1-4" for a 4-page file.
                    PDFLib.CopyPageRanges(SecondDocumentID, "1-" & SecondPageCount)

                    ' With the delete-bookmarks option neither check is true, so appended files
                    ' add no bookmarks either.
                    If .Option_NeIzmenitZakladki.Checked = True Or .Option_SozdatZakladki.Checked = True Then
                        GetFileZakladki(FileKoren, FileNameRoditelFolder, FileName, SecondDocumentID, DocumentID, _
                                    FirstPageCount, FirstOutlineCount)
                    End If

                    'Удаление Второго документа
                    PDFLib.RemoveDocument(SecondDocumentID)
                End If
            Next

            'Сжимаем закладки
            PDFLib.SelectDocument(DocumentID)
            ' Every bookmark of the merged document is closed by its index before saving.
            Dim CountAllOutline As Integer = PDFLib.OutlineCount()
            Dim NomerOutline As Integer
            For H = 1 To CountAllOutline
                NomerOutline = PDFLib.GetOutlineID(H)
                PDFLib.CloseOutline(NomerOutline)
            Next

            'Переходим на кнопку прервать
            If PrervatProverka() Then
                ' After Stop, the merged document is discarded without saving.
                PDFLib.RemoveDocument(DocumentID)
                PDFLib.RemoveDocument(PDFLib.SelectedDocument)
                GoTo KoniecProgramma
            End If

            ' Lets pending window messages run so that the progress bar repaints before the save.
            Application.DoEvents()
            Application.DoEvents()

            FOknoAutoBook.UserNewProgressBar.Value += 1
            FOknoAutoBook.UserNewProgressBar.TextString = FOknoAutoBook.MSGProcessSaveFile.Text

            'Сохраняем файл
            Dim NameFileSaveAs As String = ""
            Dim Prov As Boolean = False
            ' The output folder and the suggested name come from the first file.
            If MergeSaveAs = False Then
                ' Both helpers return the path they wrote to, and that path is later used to open
                ' its folder.
                NameFileSaveAs = SubSaveMergeDocPDF(PervFileName, PervFileFullPut, Prov)
            Else
                NameFileSaveAs = SubSaveAsMergeDocPDF(PervFileName, PervFileFullPut, Prov)
            End If
            ' Prov is true only after the file was saved; a cancelled dialog or a failed save leaves
            ' it false and skips every message.
            If Prov Then
                ' When the open-folder question is enabled, it replaces the plain completion
                ' message, and answering Yes opens the saved file's folder.
                If FOknoNastroika.Check_ShowMsgOpenFolder.Checked Then
                    If MessageBox.Show(.MSG0022.Text,
                                    NamePrograma, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        UnicodeOpenFileFolder(NameFileSaveAs)
                    End If
                Else
                    If FOknoNastroika.Check_ShowMsgJob.Checked Then
                        MessageBox.Show(.MSG0021.Text, NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
                ' The automatic folder opening runs only when the question above is off, so the
                ' folder is never opened twice.
                If .Check_OpenFolderPosle.Checked Then
                    If FOknoNastroika.Check_ShowMsgOpenFolder.Checked = False Then
                        UnicodeOpenFileFolder(NameFileSaveAs)
                    End If
                End If
            End If
            PDFLib.RemoveDocument(DocumentID1)
            PDFLib.RemoveDocument(PDFLib.SelectedDocument)
' Reached after saving, after a file fails to load and after Stop, so the interface is restored
' on every path.
KoniecProgramma:
            'Осстанавливаем интерфейс
            FOknoAutoBook.UserNewProgressBar.Value = 0
            ' Resets the progress bar and returns focus to the tree on every exit path.
            FOknoAutoBook.UserNewProgressBar.Visible = False
            FOknoAutoBook.DerevoUserTreeView.Focus()

        End With
    End Sub

    'Удаление Слоёв из Первого файла
    Private Sub DeleteLayerPerviiFile()
        On Error Resume Next
        ' Works on the selected document, which the caller leaves on the base file.
        Dim MCountPage As Integer = PDFLib.PageCount()

        For H = 1 To MCountPage
            'Выбираем страницу
            PDFLib.SelectPage(H)

            'Удаляем слои, в обратном порядке
            Dim MCountLayer As Integer
            MCountLayer = PDFLib.OptionalContentGroupCount()
            ' Deleting from the highest index down keeps the lower indexes valid while groups are
            ' removed.
            For I = MCountLayer To 1 Step -1
                Dim MLayerID As Integer = PDFLib.GetOptionalContentGroupID(I)
                'Удаляем слой
                PDFLib.DeleteOptionalContentGroup(MLayerID)
            Next
        Next
    End Sub

    'Удаление Закладок из Первого файла
    Private Sub DeleteZakladkiPerviiFile()
        On Error Resume Next
        ' Each pass takes the current first top-level bookmark, removes every sibling that follows
        ' its first child, then removes that child and the top-level bookmark itself. The number
        ' of passes is fixed at the starting OutlineCount.
        Dim MCountOutline As Integer = PDFLib.OutlineCount()
        Dim MCountZakladki As Integer

        For H = 1 To MCountOutline
            Dim FirstOutline As Integer
            FirstOutline = PDFLib.GetFirstOutline()
            MCountZakladki = PDFLib.GetFirstChildOutline(FirstOutline)
            ' The first child stays in place as the anchor, and its next sibling is removed
            ' repeatedly until GetNextOutline returns 0.
            While PDFLib.GetNextOutline(MCountZakladki) <> 0
                Dim MNextZakladka As Integer
                MNextZakladka = PDFLib.GetNextOutline(MCountZakladki)
                PDFLib.RemoveOutline(MNextZakladka)
            End While
            'Последний удаляем
            PDFLib.RemoveOutline(MCountZakladki)
            PDFLib.RemoveOutline(FirstOutline)
        Next
    End Sub

    'Добавляем недодобавленное древо к файлу
    Private Sub AddNewDerevoPerviiFile()

    End Sub

    'Создаём закладки к первому файлу
    Private Sub SozdatZakladkiPerviiFile(ByVal IsKorenUzel As Boolean, _
                                         ByVal NameRoditelFolder As String, _
                                         ByVal NameFile As String)

        ' Adds bookmarks for the base file that point to its page 1. Depending on the options,
        ' this is a folder entry with a file entry under it, or a top-level file entry. Bookmarks
        ' already in the file are moved beneath the new file entry.
        On Error Resume Next

        Dim ZamenitChto As String
        Dim ZamenitChem As String

        Dim ZakreplenNumber As Integer
        Dim ZakreplenFolder As Integer

        'Заменяем одни части строки другими

        ZamenitChto = FOknoAutoBook.Text_ZamenitChto1.Text
        ' The three find-and-replace pairs are applied in order, each to the result of the
        ' previous one, on both the folder name and the file name.
        ZamenitChem = FOknoAutoBook.Text_ZamenitChem1.Text
        NameRoditelFolder = Replace(NameRoditelFolder, ZamenitChto, ZamenitChem)
        NameFile = Replace(NameFile, ZamenitChto, ZamenitChem)

        ZamenitChto = FOknoAutoBook.Text_ZamenitChto2.Text
        ZamenitChem = FOknoAutoBook.Text_ZamenitChem2.Text
        NameRoditelFolder = Replace(NameRoditelFolder, ZamenitChto, ZamenitChem)
        NameFile = Replace(NameFile, ZamenitChto, ZamenitChem)

        ZamenitChto = FOknoAutoBook.Text_ZamenitChto3.Text
        ZamenitChem = FOknoAutoBook.Text_ZamenitChem3.Text
        NameRoditelFolder = Replace(NameRoditelFolder, ZamenitChto, ZamenitChem)
        NameFile = Replace(NameFile, ZamenitChto, ZamenitChem)

        '------------------------------------------------
        PDFLib.SelectPage(1)
        ' The height of page 1, read after normalizing the page, is passed to every NewOutline
        ' call here as the destination position.
        PDFLib.NormalizePage(0)
        Dim MPageHeigh As Double = PDFLib.PageHeight()
        Dim MCountOutline As Integer = PDFLib.OutlineCount()

        ' With existing bookmarks, the new entry has to end up above them, so the old top-level
        ' bookmarks are moved under it. Without any, only the entries themselves are created.
        If MCountOutline <> 0 Then
            ' The folder-plus-file layout applies only to files that are not at the tree root;
            ' root files always get the file-only entry below.
            If FOknoAutoBook.Option_NameFolderAndNameFile.Checked = True And IsKorenUzel = False Then
                'Закрепление Документа
                ZakreplenFolder = SravnitOutline(NameRoditelFolder)
                ' A zero result means no top-level bookmark has the folder's name yet, so a folder
                ' entry is created; otherwise the file entry goes under the one that was found.
                If ZakreplenFolder = 0 Then
                    ZakreplenNumber = PDFLib.NewOutline(0, NameRoditelFolder, 1, MPageHeigh)
                    Dim ZakreplenNumber2 As Integer = PDFLib.NewOutline(ZakreplenNumber, NameFile, 1, MPageHeigh)
                    ' A temporary child of the file entry serves as an anchor so the old bookmarks
                    ' can be placed after it at the child level; it is removed once they have
                    ' moved.
                    Dim ZakreplenNumber3 As Integer = PDFLib.NewOutline(ZakreplenNumber2, NameFile & "1", 1, MPageHeigh)
                    Dim CountOutlineDok As Integer = PDFLib.OutlineCount()
                    'Вывод на первый уровень
                    For H = CountOutlineDok - 3 To 1 Step -1
                        ' The loop starts 3 below the count to skip the three entries just
                        ' created, which take the last indexes. It walks backwards so that each
                        ' move after the anchor keeps the original order: for A, B, C the moves
                        ' give anchor, C, then anchor, B, C, then anchor, A, B, C. Only top-level
                        ' bookmarks are moved.
                        Dim Outl As Integer = PDFLib.GetOutlineID(H)
                        Dim OutlsParent As Integer = PDFLib.GetParentOutline(Outl)
                        If OutlsParent = 0 Then
                            PDFLib.MoveOutlineAfter(Outl, ZakreplenNumber3)
                        End If
                    Next
                    'Удаляем последную закладку на конце, чтобы удалить лишний уровень
                    PDFLib.RemoveOutline(ZakreplenNumber3)
                Else
                    ' Here the folder entry already exists, so only two entries are created, and
                    ' the loop below starts 2 below the count.
                    Dim ZakreplenNumber3 As Integer = PDFLib.NewOutline(ZakreplenFolder, NameFile, 1, MPageHeigh)
                    Dim ZakreplenNumber4 As Integer = PDFLib.NewOutline(ZakreplenNumber3, NameFile & "1", 1, MPageHeigh)
                    Dim CountOutlineDok As Integer = PDFLib.OutlineCount()
                    'Вывод на первый уровень
                    For H = CountOutlineDok - 2 To 1 Step -1
                        Dim Outl As Integer = PDFLib.GetOutlineID(H)
                        Dim OutlsParent As Integer = PDFLib.GetParentOutline(Outl)
                        ' The folder bookmark found above stays on top; only the others go beneath.
                        If OutlsParent = 0 And Outl <> ZakreplenFolder Then
                            PDFLib.MoveOutlineAfter(Outl, ZakreplenNumber4)
                        End If
                    Next
                    'Удаляем последную закладку на конце, чтобы удалить лишний уровень
                    PDFLib.RemoveOutline(ZakreplenNumber4)
                End If
            End If
            ' Root files, and every file when the file-only option is set, get a top-level entry,
            ' followed by the same anchor-and-move step.
            If FOknoAutoBook.Option_NameFile.Checked = True Or IsKorenUzel = True Then
                Dim ZakreplenNumber2 As Integer = PDFLib.NewOutline(0, NameFile, 1, MPageHeigh)
                Dim ZakreplenNumber3 As Integer = PDFLib.NewOutline(ZakreplenNumber2, NameFile & "1", 1, MPageHeigh)
                Dim CountOutlineDok As Integer = PDFLib.OutlineCount()
                'Вывод на первый уровень
                For H = CountOutlineDok - 2 To 1 Step -1
                    Dim Outl As Integer = PDFLib.GetOutlineID(H)
                    Dim OutlsParent As Integer = PDFLib.GetParentOutline(Outl)
                    If OutlsParent = 0 Then
                        PDFLib.MoveOutlineAfter(Outl, ZakreplenNumber3)
                    End If
                Next
                'Удаляем последную закладку на конце, чтобы удалить лишний уровень
                PDFLib.RemoveOutline(ZakreplenNumber3)
            End If
        Else
            ' With no existing bookmarks nothing has to be moved, so only the entries themselves
            ' are created.
            If FOknoAutoBook.Option_NameFolderAndNameFile.Checked = True And IsKorenUzel = False Then
                'Закрепление Документа
                ZakreplenFolder = SravnitOutline(NameRoditelFolder)
                If ZakreplenFolder = 0 Then
                    ZakreplenNumber = PDFLib.NewOutline(0, NameRoditelFolder, 1, MPageHeigh)
                    Dim ZakreplenNumber2 As Integer = PDFLib.NewOutline(ZakreplenNumber, NameFile, 1, MPageHeigh)
                Else
                    Dim ZakreplenNumber2 As Integer = PDFLib.NewOutline(ZakreplenFolder, NameFile, 1, MPageHeigh)
                End If
            End If
            If FOknoAutoBook.Option_NameFile.Checked = True Or IsKorenUzel = True Then
                Dim ZakreplenNumber2 As Integer = PDFLib.NewOutline(0, NameFile, 1, MPageHeigh)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds bookmarks for a file whose pages were just appended to the base. NewPageCount is the
    ''' base's page count before the append, so the file starts at page NewPageCount + 1.
    ''' NewOutlineCount is the base's bookmark count before this call and rises with each entry
    ''' created here. Returns the number of bookmarks in the source file, or 0 when none are copied.
    ''' </summary>
    Public Function GetFileZakladki(ByVal IsKorenUzel As Boolean, _
                                    ByVal NameRoditelFolder As String,
                                    ByVal NameFile As String,
                                    ByVal OldDocumentID As Integer,
                                    ByVal NewDocumentID As Integer,
                                    ByVal NewPageCount As Integer,
                                    ByVal NewOutlineCount As Integer) As Integer

        On Error Resume Next
        Dim FirstOutlineCount As Integer = 0

        Dim ZamenitChto As String
        Dim ZamenitChem As String

        Dim ZakreplenNumber As Integer
        Dim ZakreplenFolder As Integer

        ' Decompose outline into Outlines array.
        Dim I As Integer
        Dim FirstI As Integer
        Dim ID As Integer

        'Заменяем одни части строки другими

        ZamenitChto = FOknoAutoBook.Text_ZamenitChto1.Text
        ZamenitChem = FOknoAutoBook.Text_ZamenitChem1.Text
        NameRoditelFolder = Replace(NameRoditelFolder, ZamenitChto, ZamenitChem)
        NameFile = Replace(NameFile, ZamenitChto, ZamenitChem)

        ZamenitChto = FOknoAutoBook.Text_ZamenitChto2.Text
        ZamenitChem = FOknoAutoBook.Text_ZamenitChem2.Text
        NameRoditelFolder = Replace(NameRoditelFolder, ZamenitChto, ZamenitChem)
        NameFile = Replace(NameFile, ZamenitChto, ZamenitChem)

        ZamenitChto = FOknoAutoBook.Text_ZamenitChto3.Text
        ZamenitChem = FOknoAutoBook.Text_ZamenitChem3.Text
        NameRoditelFolder = Replace(NameRoditelFolder, ZamenitChto, ZamenitChem)
        NameFile = Replace(NameFile, ZamenitChto, ZamenitChem)

        With PDFLib

            PDFLib.SelectDocument(NewDocumentID)
            ' Holds the file entry created below; it stays 0 when no entry is created, and it is
            ' the parent given to the file's top-level bookmarks.
            Dim ZakreplZakladki As Integer = 0

            'Создавать заполнителем файлом - Закладки в Первом файле
            If FOknoAutoBook.Option_SozdatZakladki.Checked = True Then
                ' Selects the first appended page, for example page 11 after a 10-page base; its
                ' height becomes the destination position of the new entries.
                PDFLib.SelectPage(NewPageCount + 1)
                PDFLib.NormalizePage(0)

                Dim MPageHeigh As Double = PDFLib.PageHeight()
                If FOknoAutoBook.Option_NameFolderAndNameFile.Checked = True And IsKorenUzel = False Then
                    'Закрепление Документа

                    ZakreplenFolder = SravnitOutline(NameRoditelFolder)
                    ' Each entry created here is counted into NewOutlineCount so that parent
                    ' indexes computed later point past it.
                    If ZakreplenFolder = 0 Then
                        ZakreplenNumber = PDFLib.NewOutline(0, NameRoditelFolder, NewPageCount + 1, MPageHeigh)
                        NewOutlineCount += 1
                        ZakreplZakladki = PDFLib.NewOutline(ZakreplenNumber, NameFile, NewPageCount + 1, MPageHeigh)
                        NewOutlineCount += 1
                    Else
                        ZakreplZakladki = PDFLib.NewOutline(ZakreplenFolder, NameFile, NewPageCount + 1, MPageHeigh)
                        NewOutlineCount += 1
                    End If
                End If
                If FOknoAutoBook.Option_NameFile.Checked = True Or IsKorenUzel = True Then
                    ZakreplZakladki = PDFLib.NewOutline(0, NameFile, NewPageCount + 1, MPageHeigh)
                    NewOutlineCount += 1
                End If
            End If

            'Сохранять заполнителем текущие Закладки Файла
            If FOknoAutoBook.Check_UchitivatSusestvuysieZakladki.Checked = True Or FOknoAutoBook.Option_NeIzmenitZakladki.Checked = True Then

                ' The source file is still open, so its bookmarks are read from it directly before
                ' it is removed.
                PDFLib.SelectDocument(OldDocumentID)
                'Ищем общее количество закладок в исходном файле
                FirstOutlineCount = PDFLib.OutlineCount()


                If FirstOutlineCount > 0 Then
                    ' Stage numbers 1, 2 and 3, followed by the current bookmark index, are shown
                    ' on the progress bar while bookmarks are read and rebuilt.
                    FOknoAutoBook.UserNewProgressBar.TextString = 1
                    ' MassivOutlineID holds the source bookmark IDs by index from 1 to
                    ' FirstOutlineCount, so a parent ID can be turned back into its index.
                    Dim MassivOutlineID(FirstOutlineCount) As Integer
                    ' The first pass records every source bookmark ID by index so that
                    ' GetMassivOutlineIndex can map a parent ID back to its index.
                    For I = 1 To FirstOutlineCount
                        FirstI = PDFLib.GetOutlineID(I)
                        MassivOutlineID(I) = FirstI
                    Next I

                    FOknoAutoBook.UserNewProgressBar.TextString = 2

                    ' Resets Outlines to hold one record per source bookmark at indexes 1 to
                    ' FirstOutlineCount; ReDim without Preserve zeroes every field, so values not
                    ' set below stay 0 or empty.
                    ReDim Outlines(FirstOutlineCount + 1)
                    For I = 1 To FirstOutlineCount

                        FirstI = PDFLib.GetOutlineID(I)

                        Outlines(I).Title = PDFLib.OutlineTitle(FirstI)
                        ' Example: with a 10-page base, a source bookmark on page 3 points to page
                        ' 13.
                        Outlines(I).Page = PDFLib.GetOutlinePage(FirstI) + NewPageCount
                        Outlines(I).Dest = PDFLib.GetOutlineDest(FirstI)

                        'Проверяем зкакладка указывает на страницу или на объект страницы?
                        If Outlines(I).Dest = 0 Then
                            ' For a bookmark without a destination object, the height of its page
                            ' in the source file is kept as the position.
                            PDFLib.SelectPage(PDFLib.GetOutlinePage(FirstI))
                            Outlines(I).PageHeight = PDFLib.PageHeight()
                        Else
                            ' The destination page is shifted in the same way, while the
                            ' destination type, its four position values and the rounded zoom are
                            ' copied unchanged.
                            Outlines(I).DestPage = PDFLib.GetDestPage(PDFLib.GetOutlineDest(FirstI)) + NewPageCount
                            Outlines(I).DestType = PDFLib.GetDestType(PDFLib.GetOutlineDest(FirstI))
                            Outlines(I).Left = PDFLib.GetDestValue(PDFLib.GetOutlineDest(FirstI), 1)
                            Outlines(I).Top = PDFLib.GetDestValue(PDFLib.GetOutlineDest(FirstI), 2)
                            Outlines(I).Right = PDFLib.GetDestValue(PDFLib.GetOutlineDest(FirstI), 3)
                            Outlines(I).Bottom = PDFLib.GetDestValue(PDFLib.GetOutlineDest(FirstI), 4)
                            Outlines(I).Zoom = Math.Round(PDFLib.GetDestValue(PDFLib.GetOutlineDest(FirstI), 5))
                        End If

                        Outlines(I).ColorRed = PDFLib.GetOutlineColor(FirstI, 0)
                        Outlines(I).ColorGreen = PDFLib.GetOutlineColor(FirstI, 1)
                        Outlines(I).ColorBlue = PDFLib.GetOutlineColor(FirstI, 2)

                        ' Style codes 0 to 3 are split into separate italic and bold flags for
                        ' SetOutlineStyle; any other code leaves both flags at 0.
                        Select Case PDFLib.GetOutlineStyle(FirstI)
                            Case 0 ' Нормальная
                                Outlines(I).StyleItalic = 0
                                Outlines(I).StyleBold = 0
                            Case 1 ' Курсив
                                Outlines(I).StyleItalic = 1
                                Outlines(I).StyleBold = 0
                            Case 2 ' Bold
                                Outlines(I).StyleItalic = 0
                                Outlines(I).StyleBold = 1
                            Case 3 ' Bold Italic
                                Outlines(I).StyleItalic = 1
                                Outlines(I).StyleBold = 1
                        End Select

                        Outlines(I).JavaScript = PDFLib.GetOutlineJavaScript(FirstI)
                        Outlines(I).OpenFile = PDFLib.GetOutlineOpenFile(FirstI)
                        Outlines(I).WebLink = PDFLib.GetOutlineWebLink(FirstI)

                        Dim ZakladkaParent As Integer = 0
                        ZakladkaParent = PDFLib.GetParentOutline(FirstI)
                        ' The parent's source index is shifted by NewOutlineCount so that it names
                        ' the copy of that parent among the target's bookmarks, provided the
                        ' copies are appended in source order. Example: 5 bookmarks in the target
                        ' and a parent at source index 2 give index 7. When no parent index is
                        ' found, Parent stays 0.
                        ID = GetMassivOutlineIndex(MassivOutlineID, ZakladkaParent)
                        If ID > 0 Then
                            Outlines(I).Parent = ID + NewOutlineCount
                        End If
                    Next I

                    FOknoAutoBook.UserNewProgressBar.TextString = 3

                    PDFLib.SelectDocument(NewDocumentID)
                    ' Now create the outlines using the information in Outlines array.
                    For I = 1 To FirstOutlineCount
                        Dim ParentOutlineID As Integer = _
                            PDFLib.GetOutlineID(Outlines(I).Parent)
                        ' A source bookmark with no copied parent is placed under the file entry
                        ' created above, which keeps the file's bookmarks grouped beneath it.
                        If ParentOutlineID = 0 Then
                            ParentOutlineID = ZakreplZakladki
                        End If

                        Dim NewOutlineID As Integer
                        NewOutlineID = PDFLib.NewOutline(ParentOutlineID, Outlines(I).Title, Outlines(I).Page, Outlines(I).PageHeight)

                        ' Bookmarks with an explicit destination have it rebuilt in full; the
                        ' others keep the page and position passed to NewOutline.
                        If Outlines(I).Dest <> 0 Then
                            PDFLib.SetOutlineDestinationFull(NewOutlineID, Outlines(I).DestPage, _
                            Outlines(I).Zoom, Outlines(I).DestType, _
                            Outlines(I).Left, Outlines(I).Top, _
                            Outlines(I).Right, Outlines(I).Bottom)
                        End If

                        'Закладка не указывает на страницу Документа
                        PDFLib.SetOutlineColor(NewOutlineID, Outlines(I).ColorRed, _
                            Outlines(I).ColorGreen, Outlines(I).ColorBlue)
                        PDFLib.SetOutlineStyle(NewOutlineID, Outlines(I).StyleItalic, _
                        Outlines(I).StyleBold)
                        ' An action is set only when the source bookmark had one, so empty strings
                        ' add nothing.
                        If Outlines(I).JavaScript <> "" Then
                            PDFLib.SetOutlineJavaScript(NewOutlineID, Outlines(I).JavaScript)
                        End If
                        If Outlines(I).OpenFile <> "" Then
                            PDFLib.SetOutlineOpenFile(NewOutlineID, Outlines(I).OpenFile)
                        End If
                        If Outlines(I).WebLink <> "" Then
                            PDFLib.SetOutlineWebLink(NewOutlineID, Outlines(I).WebLink)
                        End If


                        FOknoAutoBook.UserNewProgressBar.TextString = I
                    Next I

                End If

            End If


        End With

        ' Stays 0 when existing bookmarks are not kept or the source has none.
        Return FirstOutlineCount

    End Function

    ''' <summary>
    ''' Searches the ID table from index 1, since index 0 is never filled, and treats a
    ''' CompareOutlines result of 1 as a match. Returns the first matching index, or 0 when no entry
    ''' matches.
    ''' </summary>
    Private Function GetMassivOutlineIndex(ByVal MassivOutline As Object, ByVal OutlineID As Object) As Integer
        GetMassivOutlineIndex = 0
        With PDFLib
            For H = 1 To UBound(MassivOutline)
                Dim OutlineMassiv As Integer = MassivOutline(H)
                If .CompareOutlines(OutlineMassiv, OutlineID) = 1 Then
                    GetMassivOutlineIndex = H
                    Exit Function
                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Returns the ID of the first top-level bookmark in the selected document whose title equals
    ''' NameOutline, or 0 when none does; nested bookmarks with that title are ignored.
    ''' </summary>
    Private Function SravnitOutline(ByVal NameOutline As String) As Integer
        'Пытаемся найти указанную закладку на первом уровне
        SravnitOutline = 0
        With PDFLib
            Dim CountOutline As Integer = .OutlineCount()
            For H = 1 To CountOutline
                Dim ZakreplZakladki As Integer = .GetOutlineID(H)
                Dim NameZakrepl As String = .OutlineTitle(ZakreplZakladki)
                Dim MParent As Integer
                MParent = PDFLib.GetParentOutline(ZakreplZakladki)
                If MParent = 0 Then
                    If NameZakrepl = NameOutline Then
                        Return ZakreplZakladki
                    End If
                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Builds the output path from the save parameters, writes the selected document there and
    ''' reports success through ProverkaSaveAsMerge.
    ''' </summary>
    Private Function SubSaveMergeDocPDF(ByVal PDFNameFile As String, ByVal PDFPolniiPutFail As String,
                                    ByRef ProverkaSaveAsMerge As Boolean) As String
        On Error Resume Next

        'Сохраняем папку куда сохраняется сохраняемый файл
        Dim MestoSaveasFolder As String = System.IO.Path.GetDirectoryName(PDFPolniiPutFail)
        Dim NoveiPutFile As String
        Dim NameFile As String = System.IO.Path.GetFileNameWithoutExtension(PDFNameFile)

        ' SaveKuda 1 keeps the first file's folder, 2 uses the chosen folder and 3 uses a
        ' subfolder of the first file's folder; for 2 and 3 the folder is created when it is
        ' missing.
        If FOknoAutoBookModul.ParamSaveAs.SaveKuda = 1 Then 'То же папка
        End If
        If FOknoAutoBookModul.ParamSaveAs.SaveKuda = 2 Then 'Выбор: папки
            MestoSaveasFolder = FOknoAutoBookModul.ParamSaveAs.FolderSaveKuda
            'проверка наличия папки
            If UnicodeNaitiPapku(MestoSaveasFolder) = False Then
                UnicodeSozdatFolder(MestoSaveasFolder)
            End If
        End If
        If FOknoAutoBookModul.ParamSaveAs.SaveKuda = 3 Then 'Своя подпапка
            NoveiPutFile = MestoSaveasFolder & "\" & FOknoAutoBookModul.ParamSaveAs.SubFolderSaveKuda
            If UnicodeNaitiPapku(NoveiPutFile) = False Then
                UnicodeSozdatFolder(NoveiPutFile)
            End If
            MestoSaveasFolder = NoveiPutFile
        End If

        ' For folder X the candidate is X\Merge PDF.pdf. ProverkaEstFileToNomer receives it
        ' together with the same name without the extension, and its result is the path that is
        ' written.
        Dim KonecName As String = "\Merge PDF"
        If LangPrograma = "Rus" Then KonecName = "\Объединение PDF"
        NoveiPutFile = MestoSaveasFolder
        MestoSaveasFolder = MestoSaveasFolder & KonecName & ".pdf"
        MestoSaveasFolder = ProverkaEstFileToNomer(MestoSaveasFolder, NoveiPutFile & KonecName)

        ' SaveToFile gives 1 only when the file was written.
        ProverkaSaveAsMerge = (PDFLib.SaveToFile(MestoSaveasFolder) = 1)
        ' The path is returned even when the save failed; the caller decides by the flag.
        Return MestoSaveasFolder

    End Function

    ''' <summary>
    ''' Lets the user pick the output file, starting in the first file's folder with its name
    ''' suggested and only PDF files listed.
    ''' </summary>
    Private Function SubSaveAsMergeDocPDF(ByVal PDFNameFile As String, ByVal PDFPolniiPutFail As String,
                                    ByRef ProverkaSaveAsMerge As Boolean) As String
        On Error Resume Next
        Dim MPapkaSohranit As String = ""
        Dim SaveFileDialog As New SaveFileDialog With {
              .FileName = PDFNameFile,
              .InitialDirectory = System.IO.Path.GetDirectoryName(PDFPolniiPutFail),
              .Filter = "PDF (*.pdf)|*.pdf"}
        If SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            MPapkaSohranit = SaveFileDialog.FileName
            ProverkaSaveAsMerge = (PDFLib.SaveToFile(MPapkaSohranit) = 1)
            Return MPapkaSohranit
        Else
            ' On cancel nothing is saved and the function returns Nothing, so the caller depends
            ' on the flag alone.
            ProverkaSaveAsMerge = False
        End If
    End Function

End Module
