Imports System.Reflection

Public Class TreeTests

    ''' <summary>
    ''' The TreeView inside the UserTreeView control, where the nodes live.
    ''' </summary>
    Private Shared Function Derevo(ByVal O As FOknoAutoBook) As TreeView
        Return O.DerevoUserTreeView.DerevoFile
    End Function

    ''' <summary>
    ''' The tree as text: node texts separated by ",", children in braces.
    ''' </summary>
    Private Shared Function Uzly(ByVal Nodes As TreeNodeCollection) As String
        ' Renders a level recursively, e.g. "Part{p.pdf}"; a node without children gets no braces,
        ' so an emptied folder shows as plain "Part".
        Return String.Join(",", Nodes.Cast(Of TreeNode)().Select(Function(N) N.Text & If(N.Nodes.Count > 0, "{" & Uzly(N.Nodes) & "}", "")))
    End Function

    ''' <summary>
    ''' OnDragOver and OnDragDrop are protected, so they are called by name through reflection to
    ''' fake a drag without a mouse.
    ''' </summary>
    Private Shared Sub Vyzvat(ByVal Tree As Control, ByVal Name As String, ByVal Args As DragEventArgs)
        GetType(Control).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Tree, {Args})
    End Sub

    ''' <summary>
    ''' The add-file menu is answered through the file dialog: the answer's text is typed into its
    ''' file-name box and its accept button pressed.
    ''' </summary>
    <Fact>
    Public Sub MenuFileAddsTheChosenPdfsAtTheEndOrAfterTheSelectedNode()
        Ui.Run(Sub()
                   Sbros()
                   Dim Papka As String = NovayaPapka()
                   For Each Imya As String In {"a.pdf", "b.pdf", "c.pdf", "Part/p.pdf"}
                       SozdatPdf(Path.Combine(Papka, Imya), {100})
                   Next
                   Programma(Sub(O)
                                 ' Two quoted paths separated by a space select two files at once.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK, """" & Papka & "/a.pdf"" """ & Papka & "/c.pdf"""))
                                 O.MnuAddFile.PerformClick()
                                 ' With no node selected, the files are appended in the order
                                 ' chosen.
                                 Assert.Equal("a.pdf,c.pdf", Uzly(Derevo(O).Nodes))
                                 ' Tag holds the full path; files get image 1 and folders image 0.
                                 Assert.Equal(Papka & "/c.pdf", Derevo(O).Nodes(1).Tag)
                                 Assert.Equal(1, Derevo(O).Nodes(1).ImageIndex)

                                 Derevo(O).SelectedNode = Derevo(O).Nodes(0)
                                 ' With a.pdf selected, b.pdf is inserted right after it, not at
                                 ' the end.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK, Papka & "/b.pdf"))
                                 O.MnuAddFile.PerformClick()
                                 Assert.Equal("a.pdf,b.pdf,c.pdf", Uzly(Derevo(O).Nodes))

                                 ' Cancel adds nothing, so the count stays 3.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.Cancel))
                                 O.MnuAddFile.PerformClick()
                                 Assert.Equal(3, O.DerevoUserTreeView.CountNode)

                                 ' Adding the folder appends it as a node: Nodes(3) is
                                 ' "Part{p.pdf}".
                                 O.DerevoUserTreeView.SubTablDobavitFileDrop({Papka & "/Part"}, Nothing)
                                 ' With a child selected, the new file goes after it inside the
                                 ' same folder.
                                 Derevo(O).SelectedNode = Derevo(O).Nodes(3).Nodes(0)
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK, Papka & "/a.pdf"))
                                 O.MnuAddFile.PerformClick()
                                 Assert.Equal("a.pdf,b.pdf,c.pdf,Part{p.pdf,a.pdf}", Uzly(Derevo(O).Nodes))
                             End Sub)
               End Sub)
    End Sub

    ''' <summary>
    ''' Checks what adding a folder builds, with and without the subfolder option.
    ''' </summary>
    <Fact>
    Public Sub AFolderBecomesANodeWithItsPdfsInExplorerOrderAndItsSortedSubfoldersFirstWhenAsked()
        Ui.Run(Sub()
                   Sbros()
                   ' The folder is named Docs so its node text is known in advance.
                   Dim Papka As String = Path.Combine(NovayaPapka(), "Docs")
                   ' Names are picked for natural order: File1, file2, file10 sort by number and
                   ' ignore case, and Part1, Part2, Part10 do the same.
                   For Each Imya As String In {"file10.pdf", "file2.pdf", "File1.pdf", "Part10/z.pdf", "Part2/y.pdf", "Part1/w.pdf", "Part1/Deep/v.pdf"}
                       SozdatPdf(Path.Combine(Papka, Imya), {100})
                   Next
                   ' A text file and a folder holding only a text file must not appear.
                   File.WriteAllText(Path.Combine(Papka, "notes.txt"), "")
                   Directory.CreateDirectory(Path.Combine(Papka, "Empty"))
                   File.WriteAllText(Path.Combine(Papka, "Empty", "readme.txt"), "")
                   ' A folder with no PDF in it adds no node at all.
                   Dim BezPdf As String = NovayaPapka()
                   Programma(Sub(O)
                                 O.DerevoUserTreeView.SubTablDobavitFileDrop({Papka, BezPdf}, Nothing)
                                 ' Without the option only the folder's own PDFs are added and its
                                 ' subfolders are skipped.
                                 Assert.Equal("Docs{File1.pdf,file2.pdf,file10.pdf}", Uzly(Derevo(O).Nodes))

                                 O.DerevoUserTreeView.Button_ClearAll.PerformClick()
                                 O.DerevoUserTreeView.Check_SubFolders.Checked = True
                                 O.DerevoUserTreeView.SubTablDobavitFileDrop({Papka}, Nothing)
                                 ' With the option, subfolders come first in the same numeric
                                 ' order and are walked recursively, while Empty is left out since
                                 ' it has no PDF.
                                 Assert.Equal("Docs{Part1{Deep{v.pdf},w.pdf},Part2{y.pdf},Part10{z.pdf},File1.pdf,file2.pdf,file10.pdf}", Uzly(Derevo(O).Nodes))
                                 ' Folder nodes use image 0.
                                 Assert.Equal(0, Derevo(O).Nodes(0).Nodes(0).ImageIndex)
                             End Sub)
               End Sub)
    End Sub

    ''' <summary>
    ''' Drops from outside are read as a FileDrop list; drags inside the tree carry a TreeNode and
    ''' use NodeMap for the target.
    ''' </summary>
    <Fact>
    Public Sub DroppedFilesAreAddedSortedAndDraggedNodesMoveToTheMarkedPlace()
        Ui.Run(Sub()
                   Sbros()
                   Dim Papka As String = NovayaPapka()
                   For Each Imya As String In {"b.pdf", "a.pdf", "Part/p.pdf"}
                       SozdatPdf(Path.Combine(Papka, Imya), {100})
                   Next
                   File.WriteAllText(Path.Combine(Papka, "notes.txt"), "")
                   Programma(Sub(O)
                                 Dim Tree As TreeView = Derevo(O)
                                 Dim Faily As New DataObject(DataFormats.FileDrop, New String() {Papka & "/b.pdf", Papka & "/notes.txt", Papka & "/a.pdf", Papka & "/Part"})
                                 ' The text file is skipped and the PDFs sorted, while the folder
                                 ' becomes a node after them: "a.pdf,b.pdf,Part{p.pdf}".
                                 Vyzvat(Tree, "OnDragDrop", New DragEventArgs(Faily, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
                                 Assert.Equal("a.pdf,b.pdf,Part{p.pdf}", Uzly(Tree.Nodes))

                                 ' b.pdf is dragged over the upper half of a.pdf and dropped: it goes before a.pdf.
                                 Dim Uzel As New DataObject(Tree.Nodes(1))
                                 ' The target is a.pdf at index 0; a point 2 pixels below its top
                                 ' lies in its upper half.
                                 Dim Cel As Rectangle = Tree.Nodes(0).Bounds
                                 Cursor.Position = Tree.PointToScreen(New Point(Cel.Left + 4, Cel.Top + 2))
                                 Vyzvat(Tree, "OnDragOver", New DragEventArgs(Uzel, 0, Cursor.Position.X, Cursor.Position.Y, DragDropEffects.Move, DragDropEffects.Move))
                                 ' NodeMap holds the drop target as "|"-separated indexes; "0"
                                 ' means top-level position 0.
                                 Assert.Equal("0", O.DerevoUserTreeView.NodeMap)
                                 Vyzvat(Tree, "OnDragDrop", New DragEventArgs(Uzel, 0, Cursor.Position.X, Cursor.Position.Y, DragDropEffects.Move, DragDropEffects.Move))
                                 Assert.Equal("b.pdf,a.pdf,Part{p.pdf}", Uzly(Tree.Nodes))

                                 ' A map inside the folder puts the node there.
                                 O.DerevoUserTreeView.NodeMap = "2|1"
                                 ' NodeMap is set by hand: "2|1" is child position 1 of node 2
                                 ' (Part in "b.pdf,a.pdf,Part"), so b.pdf moves after p.pdf.
                                 Vyzvat(Tree, "OnDragDrop", New DragEventArgs(New DataObject(Tree.Nodes(0)), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
                                 Assert.Equal("a.pdf,Part{p.pdf,b.pdf}", Uzly(Tree.Nodes))
                             End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheTreeIsEditedByItsMenuAndButtons()
        Ui.Run(Sub()
                   Sbros()
                   Dim Papka As String = NovayaPapka()
                   For Each Imya As String In {"a.pdf", "b.pdf", "Part/p.pdf"}
                       SozdatPdf(Path.Combine(Papka, Imya), {100})
                   Next
                   Programma(Sub(O)
                                 Dim D As UserTreeView = O.DerevoUserTreeView
                                 D.SubTablDobavitFileDrop({Papka & "/a.pdf", Papka & "/b.pdf", Papka & "/Part"}, Nothing)
                                 D.DerevoFile.SelectedNode = D.DerevoFile.Nodes(0)
                                 ' The input box's text becomes the folder's name; it is placed
                                 ' after the selected a.pdf and then selected.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK, "Chapter"))
                                 D.MnuNewFolder.PerformClick()
                                 Assert.Equal("a.pdf,Chapter,b.pdf,Part{p.pdf}", Uzly(D.DerevoFile.Nodes))
                                 Assert.Equal(0, D.DerevoFile.SelectedNode.ImageIndex)

                                 D.DerevoFile.SelectedNode = D.DerevoFile.Nodes(2)
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK, "Intro"))
                                 ' Renaming a file keeps its .pdf extension: "Intro" becomes
                                 ' "Intro.pdf".
                                 D.MnuRename.PerformClick()
                                 Assert.Equal("Intro.pdf", D.DerevoFile.Nodes(2).Text)

                                 ' The menu and the button each move the selection up one place:
                                 ' a,Chapter,Intro → a,Intro,Chapter → Intro,a,Chapter.
                                 D.MnuUp.PerformClick()
                                 D.Button_Up.PerformClick()
                                 Assert.Equal("Intro.pdf,a.pdf,Chapter,Part{p.pdf}", Uzly(D.DerevoFile.Nodes))
                                 ' Down moves it back one place, to index 1.
                                 D.MnuDown.PerformClick()
                                 Assert.Equal("a.pdf,Intro.pdf,Chapter,Part{p.pdf}", Uzly(D.DerevoFile.Nodes))
                                 D.DerevoFile.SelectedNode = D.DerevoFile.Nodes(3).Nodes(0)
                                 ' p.pdf is Part's only child, so Down leaves it where it is and
                                 ' Delete then empties Part.
                                 D.Button_Down.PerformClick()
                                 D.MnuDelete.PerformClick()
                                 Assert.Equal("a.pdf,Intro.pdf,Chapter,Part", Uzly(D.DerevoFile.Nodes))
                                 D.DerevoFile.SelectedNode = D.DerevoFile.Nodes(0)
                                 D.Button_Delete.PerformClick()
                                 Assert.Equal("Intro.pdf,Chapter,Part", Uzly(D.DerevoFile.Nodes))

                                 ' The folder is added again as a new node at index 3, beside the
                                 ' empty Part.
                                 D.SubTablDobavitFileDrop({Papka & "/Part"}, Nothing)
                                 D.Button_RazvernutAll.PerformClick()
                                 Assert.True(D.DerevoFile.Nodes(3).IsExpanded)
                                 D.Button_CollapseAll.PerformClick()
                                 Assert.False(D.DerevoFile.Nodes(3).IsExpanded)
                                 D.DerevoFile.SelectedNode = D.DerevoFile.Nodes(3).Nodes(0)
                                 ' Clear All removes every node even with a child selected.
                                 D.Button_ClearAll.PerformClick()
                                 Assert.Equal(0, D.CountNode)
                                 ' The tree accepts new files after being cleared.
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK, Papka & "/b.pdf"))
                                 O.MnuAddFile.PerformClick()
                                 Assert.Equal("b.pdf", Uzly(D.DerevoFile.Nodes))
                             End Sub)
               End Sub)
    End Sub

    ''' <summary>
    ''' The folder dialog is answered by setting its SelectedPath and pressing its accept button,
    ''' and Cancel must leave the text alone.
    ''' </summary>
    <Fact>
    Public Sub TheSaveFolderDialogPutsTheChosenFolderInTheTextAndCancelKeepsIt()
        Ui.Run(Sub()
                   Sbros()
                   Programma(Sub(O)
                                 ' Choosing the save-folder option enables the browse button.
                                 O.Option_SaveFolder.Checked = True
                                 Assert.True(O.Button_ViborSaveFolder.Enabled)
                                 ' Starts from another folder so the change to the chosen one can
                                 ' be seen.
                                 O.Text_SaveFolder.Text = NovayaPapka()
                                 Dim Vybor As String = NovayaPapka()
                                 Ui.Answers.Enqueue(New Answer(DialogResult.OK, Vybor))
                                 O.Button_ViborSaveFolder.PerformClick()
                                 Assert.Equal(Vybor, O.Text_SaveFolder.Text)
                                 Ui.Answers.Enqueue(New Answer(DialogResult.Cancel))
                                 O.Button_ViborSaveFolder.PerformClick()
                                 ' Both dialogs, the accepted one and the cancelled one, are
                                 ' recorded.
                                 Assert.Equal(2, Ui.Dialogs.Count)
                                 Assert.Equal(Vybor, O.Text_SaveFolder.Text)
                             End Sub)
               End Sub)
    End Sub

End Class
