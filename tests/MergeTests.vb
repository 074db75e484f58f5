Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

''' <summary>
''' Each test runs inside Ui.Run, starts from Sbros and a fresh folder from NovayaPapka, builds
''' inputs with SozdatPdf, drives FOknoAutoBook inside Programma, and checks Ui.Dialogs, Shiriny and
''' Zakladki. Shiriny returns the numbers given to SozdatPdf, read back in output page order, so
''' {101, 102} then {201} merged gives "101,102,201".
''' </summary>
Public Class MergeTests

    ''' <summary>
    ''' The message a finished merge shows when the open-folder question is off; it reads "Merging
    ''' finished.".
    ''' </summary>
    Private Const Gotovo As String = "Объединение завершено."

    ''' <summary>
    ''' Adds the paths to the tree as a drop does, with the done message and no open-folder question.
    ''' </summary>
    Private Shared Sub Derevo(ByVal O As FOknoAutoBook, ParamArray Puti As String())
        ' With the question off, a finished merge shows the plain Gotovo message instead of the
        ' Yes/No question that the last test answers.
        Nastroiki().Check_ShowMsgOpenFolder.Checked = False
        ' Goes through the entry a drop uses, so the tree orders and groups the paths as it would
        ' for dropped files.
        O.DerevoUserTreeView.SubTablDobavitFileDrop(Puti, Nothing)
    End Sub

    <Fact>
    Public Sub BookmarksFromFileNamesWithReplacementsMarkEachFilesFirstPageInTreeOrderCollapsed()
        Ui.Run(Sub()
                   Sbros()
                   Dim Papka As String = NovayaPapka()
                   ' After the page numbers come title/page pairs; "Own" on page 2 must not reach
                   ' the output, because existing bookmarks are not kept below.
                   SozdatPdf(Papka & "/ch_1 draft.pdf", {101, 102}, "Own", 2)
                   SozdatPdf(Papka & "/ch_2 draft.pdf", {201})
                   Programma(Sub(O)
                                 O.Option_SozdatZakladki.Checked = True
                                 O.Check_UchitivatSusestvuysieZakladki.Checked = False
                                 ' Replacements act on each file name: "_" becomes a space and
                                 ' "draft" becomes "final", so "ch_1 draft" turns into "ch 1
                                 ' final".
                                 O.Text_ZamenitChto1.Text = "_"
                                 O.Text_ZamenitChem1.Text = " "
                                 O.Text_ZamenitChto3.Text = "draft"
                                 O.Text_ZamenitChem3.Text = "final"
                                 ' Dropped as ch_2 then ch_1, yet the output starts with ch_1's
                                 ' pages, so the tree's order, not the drop order, sets the merge
                                 ' order.
                                 Derevo(O, Papka & "/ch_2 draft.pdf", Papka & "/ch_1 draft.pdf")
                                 O.Button_Start.PerformClick()
                                 ' The bar is already hidden when the click returns, so the merge
                                 ' has ended within PerformClick.
                                 Assert.False(O.UserNewProgressBar.Visible)
                             End Sub)
                   Assert.Equal({Gotovo}, Ui.Dialogs)
                   Assert.Equal("101,102,201", Shiriny(Papka & "/Merge PDF.pdf"))
                   ' ch_1 has two pages, so ch_2's first page and its bookmark land on page 3.
                   Assert.Equal("ch 1 final@1;ch 2 final@3", Zakladki(Papka & "/Merge PDF.pdf"))
               End Sub)
    End Sub

    <Fact>
    Public Sub BookmarksFromFolderAndFileNamesPutTheFolderOnceWithItsFilesBeneath()
        Ui.Run(Sub()
                   Sbros()
                   Dim Papka As String = NovayaPapka()
                   SozdatPdf(Papka & "/Vol/a.pdf", {101})
                   SozdatPdf(Papka & "/Vol/b.pdf", {102})
                   SozdatPdf(Papka & "/r.pdf", {103})
                   Programma(Sub(O)
                                 O.Option_SozdatZakladki.Checked = True
                                 O.Option_NameFolderAndNameFile.Checked = True
                                 ' Dropping the folder Vol adds a.pdf and b.pdf beneath it in the
                                 ' tree.
                                 Derevo(O, Papka & "/Vol", Papka & "/r.pdf")
                                 O.Button_Start.PerformClick()
                             End Sub)
                   ' r comes first and fills page 1; Vol gets a single bookmark at its first
                   ' file's page 2, with a@2 and b@3 nested under it.
                   Assert.Equal("r@1;Vol@2~{a@2;b@3}", Zakladki(Papka & "/Merge PDF.pdf"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ExistingBookmarksAreKeptWithTheirPagesShiftedOrBeneathTheFileBookmarks()
        Ui.Run(Sub()
                   Sbros()
                   Dim Papka As String = NovayaPapka()
                   ' A leading ">" nests Detail under the bookmark before it, which Zakladki
                   ' writes as Body@2~{Detail@2}.
                   SozdatPdf(Papka & "/s1.pdf", {101, 102}, "Intro", 1, "Body", 2, ">Detail", 2)
                   SozdatPdf(Papka & "/s2.pdf", {201, 202}, "Appendix", 2, "Site", 1)
                   ' Gives s2's first bookmark red colour and bold style and turns its second into
                   ' a URI link action, so the merge must carry colour, flags and actions, not
                   ' just titles and pages.
                   Using D As PdfDocument = PdfReader.Open(Papka & "/s2.pdf", PdfDocumentOpenMode.Modify)
                       D.Outlines(0).TextColor = PdfSharp.Drawing.XColors.Red
                       D.Outlines(0).Style = PdfOutlineStyle.Bold
                       Dim Ssylka As New PdfDictionary(D)
                       Ssylka.Elements.SetName("/S", "/URI")
                       Ssylka.Elements.SetString("/URI", "http://example.org/")
                       D.Outlines(1).Elements("/A") = Ssylka
                       D.Save(Papka & "/s2.pdf")
                   End Using
                   Programma(Sub(O)
                                 O.Option_NeIzmenitZakladki.Checked = True
                                 Derevo(O, Papka & "/s1.pdf", Papka & "/s2.pdf")
                                 O.Button_Start.PerformClick()
                                 ' Kept but shifted: s1 has two pages, so Appendix moves from page
                                 ' 2 to 4; [F2] is the bold flag and [C1 0 0] red in PDF outline
                                 ' terms, and Site, now a link without a page target, shows 0.
                                 Assert.Equal("Intro@1;Body@2~{Detail@2};Appendix@4[F2][C1 0 0];Site@0[http://example.org/]", Zakladki(Papka & "/Merge PDF.pdf"))

                                 ' The same form runs again; the first output already exists, so
                                 ' this one is Merge PDF (1).pdf, with each file's own bookmarks
                                 ' nested under a bookmark named after the file.
                                 O.Option_SozdatZakladki.Checked = True
                                 O.Check_UchitivatSusestvuysieZakladki.Checked = True
                                 O.Button_Start.PerformClick()
                                 Assert.Equal("s1@1~{Intro@1;Body@2~{Detail@2}};s2@3~{Appendix@4[F2][C1 0 0];Site@0[http://example.org/]}", Zakladki(Papka & "/Merge PDF (1).pdf"))
                             End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub RemovingBookmarksLeavesNoneAndTheFirstFilesLayersAreGone()
        Ui.Run(Sub()
                   Sbros()
                   Dim Papka As String = NovayaPapka()
                   SozdatPdf(Papka & "/a.pdf", {101}, "Own", 1)
                   ' Gives a.pdf an optional content group (a layer), listed in /OCGs and switched
                   ' off in the default view /D, hung on the catalog's /OCProperties.
                   Using D As PdfDocument = PdfReader.Open(Papka & "/a.pdf", PdfDocumentOpenMode.Modify)
                       Dim Sloi As New PdfDictionary(D)
                       Sloi.Elements.SetName("/Type", "/OCG")
                       Sloi.Elements.SetString("/Name", "Hidden")
                       D.Internals.AddObject(Sloi)
                       Dim Svoistva As New PdfDictionary(D)
                       Svoistva.Elements("/OCGs") = New PdfArray(D, Sloi.Reference)
                       Dim Vid As New PdfDictionary(D)
                       Vid.Elements("/OFF") = New PdfArray(D, Sloi.Reference)
                       Svoistva.Elements("/D") = Vid
                       D.Internals.Catalog.Elements("/OCProperties") = Svoistva
                       D.Save(Papka & "/a.pdf")
                   End Using
                   SozdatPdf(Papka & "/b.pdf", {102}, "Other", 1)
                   ' The bookmark option stays as Sbros leaves it; the asserts show that this
                   ' state removes all bookmarks, though both inputs had one.
                   Programma(Sub(O)
                                 Derevo(O, Papka & "/a.pdf", Papka & "/b.pdf")
                                 O.Button_Start.PerformClick()
                             End Sub)
                   Assert.Equal("", Zakladki(Papka & "/Merge PDF.pdf"))
                   Using D As PdfDocument = PdfReader.Open(Papka & "/Merge PDF.pdf", PdfDocumentOpenMode.Import)
                       Assert.Equal(2, D.PageCount)
                       ' Both pages arrive, but the catalog no longer has /OCProperties, so
                       ' a.pdf's layer setup is not carried over.
                       Assert.False(D.Internals.Catalog.Elements.ContainsKey("/OCProperties"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub TheOutputGoesNextToTheFirstFileIntoAChosenFolderOrIntoASubfolder()
        Ui.Run(Sub()
                   Sbros()
                   Dim Papka As String = NovayaPapka()
                   SozdatPdf(Papka & "/one/a.pdf", {101})
                   SozdatPdf(Papka & "/two/b.pdf", {102})
                   Dim Vybor As String = Papka & "/chosen/new"
                   Programma(Sub(O)
                                 Derevo(O, Papka & "/one/a.pdf", Papka & "/two/b.pdf")
                                 ' With no folder option set, the output goes to the folder of the
                                 ' first file in the tree, one, and never to two.
                                 O.Button_Start.PerformClick()
                                 O.Option_SaveFolder.Checked = True
                                 ' The folder chosen/new does not exist yet; the run creates it.
                                 O.Text_SaveFolder.Text = Vybor
                                 O.Button_Start.PerformClick()
                                 O.Option_SaveSubFolder.Checked = True
                                 ' The subfolder is made under the first file's folder, giving
                                 ' one/Out.
                                 O.Text_SaveSubFolder.Text = "Out"
                                 O.Button_Start.PerformClick()
                                 ' A folder that cannot be made (under a file) saves nothing and says nothing.
                                 O.Option_SaveFolder.Checked = True
                                 O.Text_SaveFolder.Text = Papka & "/one/a.pdf"
                                 O.Button_Start.PerformClick()
                             End Sub)
                   ' Three runs succeed and the fourth shows nothing, so exactly three Gotovo
                   ' messages.
                   Assert.Equal({Gotovo, Gotovo, Gotovo}, Ui.Dialogs)
                   Assert.Equal("101,102", Shiriny(Papka & "/one/Merge PDF.pdf"))
                   Assert.True(File.Exists(Vybor & "/Merge PDF.pdf"))
                   Assert.True(File.Exists(Papka & "/one/Out/Merge PDF.pdf"))
                   Assert.False(File.Exists(Papka & "/two/Merge PDF.pdf"))
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveAsOpensAtTheFirstFileWritesTheDialogsPathAndCancelSavesNothing()
        Ui.Run(Sub()
                   Sbros()
                   Dim Papka As String = NovayaPapka()
                   SozdatPdf(Papka & "/one/a.pdf", {101})
                   SozdatPdf(Papka & "/two/b.pdf", {102})
                   Programma(Sub(O)
                                 Derevo(O, Papka & "/one/a.pdf", Papka & "/two/b.pdf")
                                 ' Answers are taken in the order dialogs appear; Cancel closes
                                 ' Save As, and nothing is merged or reported.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.Cancel))
                                 O.Button_StartSaveAs.PerformClick()
                                 ' A bare name is saved in the folder that the dialog opened at.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK, "book.pdf"))
                                 ' This OK answers the Gotovo message that follows the successful
                                 ' save.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK))
                                 O.Button_StartSaveAs.PerformClick()
                                 ' A path that cannot be written is not reported as done.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK, Papka & "/one/a.pdf/book.pdf"))
                                 O.Button_StartSaveAs.PerformClick()
                             End Sub)
                   Assert.Equal("101,102", Shiriny(Papka & "/one/book.pdf"))
                   ' Only book.pdf is added in one, the first file's folder, and two is left
                   ' untouched.
                   Assert.Equal({"a.pdf", "book.pdf"}, Directory.GetFiles(Papka & "/one").Select(Function(F) Path.GetFileName(F)).OrderBy(Function(F) F))
                   Assert.Equal({"b.pdf"}, Directory.GetFiles(Papka & "/two").Select(Function(F) Path.GetFileName(F)))
                   ' Each Save As dialog is recorded as "Save As"; only the middle run reaches
                   ' Gotovo.
                   Assert.Equal({"Save As", "Save As", Gotovo, "Save As"}, Ui.Dialogs)
               End Sub)
    End Sub

    <Fact>
    Public Sub StopEndsARunningMergeWithoutAnOutputFile()
        Ui.Run(Sub()
                   Sbros()
                   Dim Papka As String = NovayaPapka()
                   SozdatPdf(Papka & "/a.pdf", {101})
                   SozdatPdf(Papka & "/b.pdf", {102})
                   Programma(Sub(O)
                                 Derevo(O, Papka & "/a.pdf", Papka & "/b.pdf")
                                 ' BeginInvoke queues the Stop click for the message loop, so it
                                 ' can only run while the merge started by Start is still going;
                                 ' the test expects that to happen.
                                 O.BeginInvoke(New Action(Sub() O.Button_Stop.PerformClick()))
                                 O.Button_Start.PerformClick()
                             End Sub)
                   ' A stopped run leaves no output file and shows no message.
                   Assert.False(File.Exists(Papka & "/Merge PDF.pdf"))
                   Assert.Empty(Ui.Dialogs)
               End Sub)
    End Sub

    <Fact>
    Public Sub AnEmptyTreeOrAnUnreadableFileGivesItsMessageAndNoFile()
        Ui.Run(Sub()
                   Sbros()
                   Dim Papka As String = NovayaPapka()
                   File.WriteAllText(Papka & "/broken.pdf", "not a PDF")
                   SozdatPdf(Papka & "/b.pdf", {102})
                   Programma(Sub(O)
                                 ' The tree is still empty, giving "No files to process".
                                 O.Button_Start.PerformClick()
                                 ' broken.pdf holds plain text, so this run ends in a message
                                 ' beginning "ERROR - ".
                                 Derevo(O, Papka & "/broken.pdf")
                                 O.Button_Start.PerformClick()
                                 Derevo(O, Papka & "/b.pdf")
                                 ' Removes the tree's first node and adds broken.pdf again; the
                                 ' third run then ends in a different message, "File cannot be
                                 ' read or processed.".
                                 O.DerevoUserTreeView.DerevoFile.Nodes(0).Remove()
                                 O.DerevoUserTreeView.SubTablDobavitFileDrop({Papka & "/broken.pdf"}, Nothing)
                                 O.Button_Start.PerformClick()
                             End Sub)
                   Assert.Equal(3, Ui.Dialogs.Count)
                   Assert.Equal("Нет файлов для обработки", Ui.Dialogs(0))
                   Assert.StartsWith("ERROR - ", Ui.Dialogs(1))
                   Assert.EndsWith("Файл не может быть прочитан или обработан.", Ui.Dialogs(2))
                   ' No run wrote an output: the folder holds only the two inputs.
                   Assert.Equal({"b.pdf", "broken.pdf"}, Directory.GetFiles(Papka).Select(Function(F) Path.GetFileName(F)).OrderBy(Function(F) F))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheOutputFolderOpensWhenAskedOrWhenOpenFolderAfterIsChecked()
        Ui.Run(Sub()
                   Sbros()
                   Dim Papka As String = NovayaPapka()
                   SozdatPdf(Papka & "/a.pdf", {101})
                   ' ZapisatVyzovy gives the file where launches of xdg-open are recorded.
                   Dim Zhurnal As String = ZapisatVyzovy("xdg-open")
                   ' Puts the stubs folder, four levels above the test assembly, first on PATH
                   ' with the ":" separator, so launching xdg-open finds the program there before
                   ' any other.
                   Environment.SetEnvironmentVariable("PATH", Path.GetFullPath(Path.GetDirectoryName(GetType(MergeTests).Assembly.Location) & "/../../../../stubs") & ":" & Environment.GetEnvironmentVariable("PATH"))
                   Programma(Sub(O)
                                 O.DerevoUserTreeView.SubTablDobavitFileDrop({Papka & "/a.pdf"}, Nothing)
                                 ' Yes answers the combined done-and-open-folder question.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.Yes))
                                 O.Button_Start.PerformClick()
                                 Assert.Equal({"Объединение завершено. Открыть папку нового файла ?"}, Ui.Dialogs)
                                 ' The recorded argument is the output folder, the folder of
                                 ' a.pdf.
                                 Assert.Equal(Papka, ZhdatFail(Zhurnal).Trim())
                                 ' Deleting the record means the next check can pass only on what
                                 ' the second run writes.
                                 File.Delete(Zhurnal)

                                 ' Both messages off and Check_OpenFolderPosle on: the folder
                                 ' opens with no question, so the dialog count stays at 1.
                                 Nastroiki().Check_ShowMsgOpenFolder.Checked = False
                                 Nastroiki().Check_ShowMsgJob.Checked = False
                                 O.Check_OpenFolderPosle.Checked = True
                                 O.Button_Start.PerformClick()
                                 Assert.Equal(1, Ui.Dialogs.Count)
                                 Assert.Equal(Papka, ZhdatFail(Zhurnal).Trim())
                             End Sub)
                   ' The second run found Merge PDF.pdf taken and wrote Merge PDF (1).pdf.
                   Assert.True(File.Exists(Papka & "/Merge PDF (1).pdf"))
               End Sub)
    End Sub

End Class
