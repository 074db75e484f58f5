' Keeps a WinForms TreeView (DerevoFile) of PDF files and the folders that hold them. The user
' fills it from file and folder dialogs or by dropping paths from the shell, then orders it with
' menu commands, buttons and drag and drop. PDF nodes carry image index 1 and folder nodes image
' index 0, and most branches below choose their behaviour from that index; Tag holds the source
' path for files and for folders picked directly. During a drag, DragOver computes the target as
' an index path string (NodeMap), draws a marker there and redraws only when the path changes;
' DragDrop and dropped shell paths then insert at that path. GetStructureDerevo flattens the
' finished tree into DerevoListNode in depth-first order.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Text

''' <summary>
''' This control edits an ordered tree of PDF files and folders and copies its structure into
''' DerevoListNode with GetStructureDerevo.
''' </summary>
Public Class UserTreeView

    Dim _Value As Int32 = 0
    ''' <summary>
    ''' Total of all nodes at every depth, read through GetCountNode; assignments are ignored
    ''' because the setter does nothing.
    ''' </summary>
    Public Property CountNode() As Int32
        Get
            Return GetCountNode()
        End Get
        Set(Value As Int32)

        End Set
    End Property


    Dim _Text As String = ""
    Dim NodeCount As Int32
    Dim FolderCount As Int32

    ''' <summary>
    ''' Mirrors the Check_SubFolders box, which decides whether added folders also bring in their
    ''' nested subfolders.
    ''' </summary>
    Public Property SubFolders() As Boolean
        Get
            Return Check_SubFolders.Checked
        End Get
        Set(Value As Boolean)
            Check_SubFolders.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' Default indexed property giving the text of the top-level node at position Item, so it does
    ''' not reach nested nodes; writes are ignored.
    ''' </summary>
    Default Public Property NameNode(ByVal Item As Int32) As String
        Get
            Return GetNameNode(Item)
        End Get
        Set(Value As String)

        End Set
    End Property


    ''' <summary>
    ''' Tag of the top-level node at position Item, which for file nodes and directly chosen folder
    ''' nodes is the full source path; writes are ignored.
    ''' </summary>
    Public Property TagNode(ByVal Item As Int32) As String
        Get
            Return GetTagNode(Item)
        End Get
        Set(Value As String)

        End Set
    End Property

    ''' <summary>
    ''' GetNodeCount(True) counts descendants too, so a folder holding three PDFs adds four to the
    ''' total.
    ''' </summary>
    Private Function GetCountNode() As Int32
        On Error Resume Next
        GetCountNode = DerevoFile.GetNodeCount(True)
    End Function

    Private Function GetNameNode(ByVal Item As Int32) As String
        ' If Item is out of range the error is swallowed and the function returns Nothing, its
        ' default String value.
        On Error Resume Next
        GetNameNode = DerevoFile.Nodes(Item).Text
    End Function

    Private Function GetTagNode(ByVal Item As Int32) As String
        On Error Resume Next
        ' Nodes that never got a Tag, such as folders made by MnuNewFolder_Click, give Nothing
        ' here.
        GetTagNode = DerevoFile.Nodes(Item).Tag
    End Function

    ''' <summary>
    ''' Sizes DerevoListNode for every node at every depth and fills it from index 1 in depth-first
    ''' pre-order, each node before its children; slot 0 stays unfilled because the array gets
    ''' CountStruc + 1 entries. Item is shared with GetStructureDerevoRecursia by reference, so
    ''' numbering continues across levels: top nodes A (with children A1, A2) and B come out as A=1,
    ''' A1=2, A2=3, B=4.
    ''' </summary>
    Public Sub GetStructureDerevo()
        Dim CountStruc As Int32 = DerevoFile.GetNodeCount(True)
        ReDim DerevoListNode(CountStruc)
        Dim Item As Int32 = 1
        For Each FolderNode As TreeNode In DerevoFile.Nodes
            ' Only this loop sets IsKoren to True, marking top-level entries; the recursive pass
            ' marks every deeper entry False.
            DerevoListNode(Item).IsKoren = True

            ' The image index is stored as it stands: 0 for folder nodes and 1 for PDF nodes in
            ' this control.
            DerevoListNode(Item).IsFile = FolderNode.ImageIndex
            DerevoListNode(Item).FullPut = FolderNode.Tag
            ' Name drops the extension, so a node shown as "Report.pdf" yields "Report"; FullPut
            ' keeps the Tag, normally the full path.
            DerevoListNode(Item).Name = System.IO.Path.GetFileNameWithoutExtension(FolderNode.Text)

            If Not FolderNode.Parent Is Nothing Then
                DerevoListNode(Item).NameRoditelFolder = FolderNode.Parent.Text
            Else
                ' Nodes in DerevoFile.Nodes are top-level, so this is the branch taken here.
                DerevoListNode(Item).NameRoditelFolder = ""
            End If

            ' The counter advances before recursing so the first child takes the slot right after
            ' its parent.
            Item = Item + 1

            If FolderNode.Nodes.Count > 0 Then
                GetStructureDerevoRecursia(Item, FolderNode.Nodes)
            End If
        Next
    End Sub

    ''' <summary>
    ''' ItemNode is ByRef and is the caller's own counter; each call advances it once per node it
    ''' writes, so after returning the caller continues at the slot after this whole subtree.
    ''' </summary>
    Private Sub GetStructureDerevoRecursia(ByRef ItemNode As Int32, ByVal FolderNode As TreeNodeCollection)
        On Error Resume Next
        For Each Folder As TreeNode In FolderNode

            DerevoListNode(ItemNode).IsKoren = False

            DerevoListNode(ItemNode).IsFile = Folder.ImageIndex
            DerevoListNode(ItemNode).FullPut = Folder.Tag
            DerevoListNode(ItemNode).Name = System.IO.Path.GetFileNameWithoutExtension(Folder.Text)

            If Not Folder.Parent Is Nothing Then
                ' Every node reached here has a parent, so this takes the parent's display text
                ' unchanged, extension included.
                DerevoListNode(ItemNode).NameRoditelFolder = Folder.Parent.Text
            Else
                DerevoListNode(ItemNode).NameRoditelFolder = ""
            End If

            ItemNode = ItemNode + 1

            If Folder.Nodes.Count > 0 Then
                ' Depth-first: a folder's children are numbered before its next sibling.
                GetStructureDerevoRecursia(ItemNode, Folder.Nodes)
            End If
        Next
    End Sub

    Sub New()

        ' Этот вызов является обязательным для конструктора.
        InitializeComponent()
        ' Добавьте все инициализирующие действия после вызова InitializeComponent().
        ' DragDrop
        AddHandler DerevoFile.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Derevofile_MouseDown)
        ' Together with MouseDown above, these handlers carry the whole in-tree drag: ItemDrag
        ' starts it, DragEnter and DragOver choose and show the target, and DragDrop applies it.
        AddHandler DerevoFile.DragOver, New System.Windows.Forms.DragEventHandler(AddressOf Derevofile_DragOver)
        AddHandler DerevoFile.DragEnter, New System.Windows.Forms.DragEventHandler(AddressOf Derevofile_DragEnter)
        AddHandler DerevoFile.ItemDrag, New System.Windows.Forms.ItemDragEventHandler(AddressOf Derevofile_ItemDrag)
        AddHandler DerevoFile.DragDrop, New System.Windows.Forms.DragEventHandler(AddressOf Derevofile_DragDrop)

        ' Nodes that set no image index of their own fall back to 0, the folder image.
        DerevoFile.ImageIndex = 0
        DerevoFile.SelectedImageIndex = 0
    End Sub

    ''' <summary>
    ''' Clicking the name box clears the selection, so the next files or folders added by dialog are
    ''' appended at the end of the top level instead of beside a node.
    ''' </summary>
    Private Sub TXT_NameTree_Click(sender As Object, e As EventArgs) Handles TXT_NameTree.Click
        On Error Resume Next
        DerevoFile.SelectedNode = Nothing
    End Sub
    ' начало DragDrop

    Private Sub Derevofile_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        ' Selecting on press, before any drag starts, makes the menu commands and the dialogs act
        ' on the node under the pointer; a press on empty space gives Nothing and clears the
        ' selection.
        On Error Resume Next
        ' Set the drag node, select the item under the mouse pointer
        DerevoFile.SelectedNode = DerevoFile.GetNodeAt(e.X, e.Y)
    End Sub

    Private Sub Derevofile_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs)
        On Error Resume Next
        ' Mono's TreeView would finish the press's click-selection on a later mouse move and fail
        ' there while DragOver keeps the selection empty, so the drag ends that click first.
        Dim KlikMono As Reflection.FieldInfo = GetType(TreeView).GetField("select_mmove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If KlikMono IsNot Nothing Then KlikMono.SetValue(DerevoFile, False)
        ' The TreeNode itself is the drag payload; DragOver and DragDrop read it back under the
        ' TreeNode type name.
        DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    Private Sub Derevofile_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs)
        On Error Resume Next
        ' Move is accepted for any data, including shell file drops, which DragDrop tells apart by
        ' format.
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' Two sources are handled. Paths dropped from the shell go to SubTablDobavitFileDrop with the
    ''' node under the pointer. An in-tree node is moved to the position last stored in NodeMap by
    ''' DragOver. An empty NodeMap means DragOver rejected the spot, for instance a place inside the
    ''' dragged node's own subtree, so nothing moves.
    ''' </summary>
    Private Sub Derevofile_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs)
        On Error Resume Next
        'Перетаскивание файла(ов) из проводника
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' The drop point is read from the current cursor position converted to tree
            ' coordinates; Nothing here means the drop landed on empty space.
            Dim dragToNode As TreeNode = DerevoFile.GetNodeAt(DerevoFile.PointToClient(Windows.Forms.Cursor.Position))
            Dim DropNames() As String = e.Data.GetData(DataFormats.FileDrop)
            SubTablDobavitFileDrop(DropNames, dragToNode)
        Else
            'Перетаскивание Стрелка по Форме
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) = True Then
                If NodeMap <> "" Then
                    Dim draggedNode As TreeNode = e.Data.GetData("System.Windows.Forms.TreeNode")
                    'now here it gets a little fun - we'll break up that map
                    'string into its numbers and use them as item collections

                    Dim MapIndexes() As String = NodeMap.Split("|")
                    Dim Nodez As TreeNodeCollection = DerevoFile.Nodes
                    Dim i As Int32 = 0
                    ' Every segment but the last picks a child by index to descend into, and the
                    ' last is the insert position: for "1|0|2" the walk reaches
                    ' Nodes(1).Nodes(0).Nodes and inserts at 2, while a one-segment map like "3"
                    ' skips the walk and inserts at top-level index 3.
                    Do While i < MapIndexes.Length() - 1
                        Nodez = Nodez(Integer.Parse(MapIndexes(i))).Nodes
                        i += 1
                    Loop

                    'now we add the node, bypassing the level checking that happens in the add method -
                    'if we use insert (like we have), make sure you do that for both trees (nodemap and this node)
                    'otherwise, use the Add method (e.g., NodesObject.Add(draggedNode.Clone))

                    If Nodez IsNot Nothing Then

                        ' The clone is inserted before the original is removed, so indexes shift
                        ' when moving down within one collection: dragging the top node at 0 to
                        ' map "2" puts the clone at 2, and removing the original then leaves it at
                        ' 1, between the former second and third nodes.
                        Nodez.Insert(Integer.Parse(MapIndexes(MapIndexes.Length - 1)), CType(draggedNode.Clone, TreeNode))
                        ' Selected while the index still points at the new clone, before the
                        ' removal below can shift positions.
                        DerevoFile.SelectedNode = Nodez(Integer.Parse(MapIndexes(MapIndexes.Length - 1)))

                        'finally, we remove we node we dragged
                        draggedNode.Remove()
                    End If
                End If
                '------------------------------------------------------------------------------------------
            End If
            '--------------------------------------------------------------------
        End If
    End Sub

    ''' <summary>
    ''' Runs repeatedly while the pointer moves. It finds the node under the cursor, works out
    ''' whether the drop would go above it, below it, one or two levels out, or inside it, stores
    ''' that as a map, and redraws the marker only when the map differs from the last one. Leaf rows
    ''' (image index 1) split at half height. Other rows split into thirds, with the middle kept for
    ''' opening or entering the folder. At the end it scrolls one node toward whichever half of the
    ''' tree the pointer is in.
    ''' </summary>
    Private Sub Derevofile_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs)
        On Error Resume Next
        Dim dragToNode As TreeNode = DerevoFile.GetNodeAt(DerevoFile.PointToClient(Windows.Forms.Cursor.Position))
        ' Nothing for shell file drops, which carry no TreeNode; the ancestor checks below then
        ' never match, and the map they leave is what SubTablDobavitFileDrop later uses.
        Dim draggedNode As TreeNode = e.Data.GetData("System.Windows.Forms.TreeNode")

        DerevoFile.SelectedNode = Nothing

        ' The node under the pointer is accepted unless it is the dragged node itself, with one
        ' exception: a dragged node that is the last child of a parent may still be the target,
        ' which lets it be moved out of that parent to the left.
        If Not dragToNode Is Nothing AndAlso (dragToNode IsNot draggedNode OrElse (dragToNode.Parent IsNot Nothing AndAlso dragToNode.Index = dragToNode.Parent.Nodes.Count - 1)) Then

            ' Vertical offset of the cursor inside the target row; with a 16-pixel row an offset
            ' of 5 falls in the upper half of a leaf and also in the upper third (5 < 5.33) of a
            ' folder.
            Dim PixelsBelowTop As Int32 = DerevoFile.PointToClient(Windows.Forms.Cursor.Position).Y - dragToNode.Bounds.Top

            ' gets where the cursor is within the new node, in pixels down from the top.

            ' Top of folder/file
            If dragToNode.ImageIndex = 1 Then ' leaf
                ' Upper half of a PDF row: the drop goes directly above it, at its own index.
                If PixelsBelowTop < (dragToNode.Bounds.Height / 2) Then

                    Dim NodeCurrent As TreeNode = dragToNode
                    ' Walks up from the target; if the dragged node is one of its ancestors, the
                    ' target lies inside the dragged subtree, so the map is cleared to block the
                    ' drop and no marker is drawn.
                    While Not NodeCurrent.Parent Is Nothing

                        If NodeCurrent.Parent Is draggedNode Then
                            NodeMap = ""
                            Exit Sub
                        End If

                        NodeCurrent = NodeCurrent.Parent

                    End While
                    SetNewNodeMap(dragToNode, False)
                    ' The same map as last time means the marker on screen is already right, so
                    ' nothing is redrawn.
                    If SetMapsEqual() = True Then Exit Sub

                    ' if the MAP isn't different, we don't want
                    Me.Refresh()
                    ' refreshes the derevoview, erasing the lines

                    DrawLeafTopPlaceholders(dragToNode)
                    ' draws the topplaceholder

                Else

                    'check to see if the dragged node was dropped on
                    Dim NodeCurrent As TreeNode = dragToNode
                    While Not NodeCurrent.Parent Is Nothing

                        If NodeCurrent.Parent Is draggedNode Then
                            NodeMap = ""
                            Exit Sub
                        End If

                        NodeCurrent = NodeCurrent.Parent

                    End While
                    Dim NodeNew As TreeNode = Nothing
                    ' will hold the new parent node (if applicable)

                    If dragToNode.Parent IsNot Nothing Then

                        ' Only the last child of a parent offers the way out: moving the cursor
                        ' left of its text targets the slot after the parent, and moving further
                        ' left than the parent's own icon targets the slot after the grandparent.
                        If dragToNode.Index = dragToNode.Parent.Nodes.Count - 1 Then
                            ' then the target node is a child of a parent AND is the last node of that parent

                            Dim PixelsSpacerLeft As Int32 = DerevoFile.PointToClient(Windows.Forms.Cursor.Position).X
                            ' gets the current x coordinate of the cursor (curpoint.x is outside of the derevoview bounds)

                            If PixelsSpacerLeft < dragToNode.Bounds.Left Then
                                'checks whether the mouse is to the left of the node
                                'because the only time the mouse would be on the left strip to the end node is when it's
                                'trying to cop out of the last significant node

                                NodeNew = dragToNode.Parent

                                ' Example: a parent whose text starts at x 60 with a 16-pixel icon
                                ' gives a bound of 44; a cursor at x 40 escapes to the grandparent
                                ' if there is one, while a cursor at x 50 stays at the parent
                                ' level.
                                If PixelsSpacerLeft < (NodeNew.Bounds.Left - DerevoFile.ImageList.Images(NodeNew.ImageIndex).Size.Width) Then
                                    'another awesome check - since you can only copout one level at a time, you can't fly
                                    'straight to the top

                                    If Not NodeNew.Parent Is Nothing Then

                                        NodeNew = NodeNew.Parent

                                    End If

                                End If

                            End If

                        End If

                    End If
                    ' The map is built from the escape node when one was chosen, else from the
                    ' target, and points just after it (index + 1).
                    SetNewNodeMap(IIf(Not NodeNew Is Nothing, NodeNew, dragToNode), True)
                    If SetMapsEqual() = True Then Exit Sub
                    Me.Refresh()
                    ' The line is drawn under the target row but starts at the escape node's
                    ' indent, showing the level the node will land on.
                    DrawLeafBottomPlaceholders(dragToNode, NodeNew)

                End If
            Else
                ' folder/file
                If PixelsBelowTop < (dragToNode.Bounds.Height / 3) Then

                    'check to see if the dragged node was dropped on
                    Dim NodeCurrent As TreeNode = dragToNode

                    While Not NodeCurrent.Parent Is Nothing
                        If NodeCurrent.Parent Is draggedNode Then
                            NodeMap = ""
                            Exit Sub
                        End If
                        NodeCurrent = NodeCurrent.Parent

                    End While
                    ' Upper third of a folder row: insert before the folder, at its index.
                    SetNewNodeMap(dragToNode, False)
                    If SetMapsEqual() = True Then Exit Sub
                    Me.Refresh()
                    DrawFolderTopPlaceholders(dragToNode)

                Else

                    ' Only a first child gets a below-slot from its lower third; other folders
                    ' treat their lower two thirds as the zone for opening or entering them.
                    If Not dragToNode.Parent Is Nothing AndAlso dragToNode.Index = 0 AndAlso PixelsBelowTop > (dragToNode.Bounds.Height - (dragToNode.Bounds.Height / 3)) Then
                        ' we're doing this so the container can be moved up
                        Dim NodeCurrent As TreeNode = dragToNode
                        While Not NodeCurrent.Parent Is Nothing
                            If NodeCurrent.Parent Is draggedNode Then
                                NodeMap = ""
                                Exit Sub
                            End If
                            NodeCurrent = NodeCurrent.Parent
                        End While

                        SetNewNodeMap(dragToNode, True)
                        ' the True indicates that the change should be displayed BELOW this node.

                        If SetMapsEqual() = True Then Exit Sub

                        Me.Refresh()
                        DrawLeafBottomPlaceholders(dragToNode, Nothing)
                    Else
                        ' Folders with children are not entered directly; hovering about a second
                        ' toggles them open or shut so that a deeper slot can be reached.
                        If dragToNode.Nodes.Count > 0 Then
                            ' if the node has children, expand the folder if the user drags over it long enough.
                            'Makes dragging a node more painful, but they should keep the folders closed if they don't want slowdowns
                            TimeNodeOverExpandAsync(e, dragToNode)

                        Else

                            ' a file/folder is being dragged over the lower two thirds of a folder

                            If draggedNode Is dragToNode Then
                                ' Hovering an empty folder over itself is ignored, leaving the
                                ' previous map and marker in place.
                                Exit Sub
                            End If

                            Dim NodeCurrent As TreeNode = dragToNode
                            While Not NodeCurrent.Parent Is Nothing
                                'disallow dragging node onto child
                                If NodeCurrent.Parent Is draggedNode Then
                                    NodeMap = ""
                                    Exit Sub
                                End If
                                NodeCurrent = NodeCurrent.Parent
                            End While

                            SetNewNodeMap(dragToNode, False)
                            ' Appending "|0" targets the first child slot inside the folder, so a
                            ' folder at map "2" becomes "2|0".
                            NewNodeMap = NewNodeMap.Insert(NewNodeMap.Length, "|0")
                            If SetMapsEqual() = True Then Exit Sub

                            Me.Refresh()
                            DrawAddToFolderPlaceholder(dragToNode)

                        End If

                    End If

                End If

            End If

        End If

        ' Auto-scroll: e.X and e.Y are screen coordinates, so they are converted first, and
        ' cyHalfHeight is the pointer's distance from the bottom edge.
        If TypeOf sender Is TreeView Then
            Dim tvwTarget As TreeView = DirectCast(sender, TreeView)
            Dim p As New Point(e.X, e.Y)
            p = tvwTarget.PointToClient(p)

            Dim cyHalfHeight As Int32 = tvwTarget.Height - p.Y

            ' Pointer in the lower half brings the next visible node into view, scrolling down;
            ' with a 200-pixel tree and the pointer at y 150 the distance is 50, below 100, so it
            ' scrolls down.
            If cyHalfHeight < (tvwTarget.Height / 2) And cyHalfHeight > 0 Then
                Dim HoverNode As TreeNode = tvwTarget.GetNodeAt(p.X, p.Y)
                If Not HoverNode Is Nothing Then
                    If Not HoverNode.NextVisibleNode Is Nothing Then
                        HoverNode.NextVisibleNode.EnsureVisible()
                    End If
                End If
            End If

            ' Pointer in the upper half brings the previous visible node into view, scrolling up;
            ' the exact middle scrolls neither way.
            If cyHalfHeight > (tvwTarget.Height / 2) And cyHalfHeight < tvwTarget.Height Then
                Dim HoverNode As TreeNode = tvwTarget.GetNodeAt(p.X, p.Y)
                If Not HoverNode Is Nothing Then
                    If Not HoverNode.PrevVisibleNode Is Nothing Then
                        HoverNode.PrevVisibleNode.EnsureVisible()
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Drawn straight onto the tree's surface, so the mark lasts only until the next repaint;
    ''' callers refresh first to erase the previous mark.
    ''' </summary>
    Private Sub DrawLeafTopPlaceholders(ByVal NodeOver As TreeNode)
        On Error Resume Next
        ' Draw a line with end arrows above the indicated NodeOver.

        Dim g As Graphics = DerevoFile.CreateGraphics
        ' The line starts left of the node's icon: with a 16-pixel image it begins 24 pixels left
        ' of the text bounds.
        Dim NodeOffset As Int32 = DerevoFile.ImageList.Images(NodeOver.ImageIndex).Size.Width + 8

        Dim leftPos As Int32 = NodeOver.Bounds.Left - NodeOffset

        Dim rightPos As Int32 = DerevoFile.Width - 4

        ' A small filled wedge sits at each end of the line, around its y, pointing inward toward
        ' the row.
        Dim LeftTriangle As Point() = New Point() _
        {
            New Point(leftPos, NodeOver.Bounds.Top - 4),
            New Point(leftPos, NodeOver.Bounds.Top + 4),
            New Point(leftPos + 4, NodeOver.Bounds.Y),
            New Point(leftPos + 4, NodeOver.Bounds.Top - 1),
            New Point(leftPos, NodeOver.Bounds.Top - 5)
        }

        Dim RightTriangle As Point() = New Point() _
        {
            New Point(rightPos, NodeOver.Bounds.Top - 4),
            New Point(rightPos, NodeOver.Bounds.Top + 4),
            New Point(rightPos - 4, NodeOver.Bounds.Y),
            New Point(rightPos - 4, NodeOver.Bounds.Top - 1),
            New Point(rightPos, NodeOver.Bounds.Top - 5)
        }

        g.FillPolygon(Brushes.Black, LeftTriangle)
        g.FillPolygon(Brushes.Black, RightTriangle)

        g.DrawLine(PlaceholderPen, New Point(leftPos, NodeOver.Bounds.Top), New Point(rightPos, NodeOver.Bounds.Top))

        g.Dispose()
        Exit Sub

    End Sub

    ''' <summary>
    ''' ParentDragDrop, when given, only moves the left start to that node's indent; the line itself
    ''' always sits at NodeOver's bottom edge.
    ''' </summary>
    Private Sub DrawLeafBottomPlaceholders(ByVal NodeOver As TreeNode, ByVal ParentDragDrop As TreeNode)
        On Error Resume Next
        ' same as top placeholders, except for nodeover.bounds.bottom and below nodeover
        Dim g As Graphics = DerevoFile.CreateGraphics

        Dim NodeOffset As Int32 = DerevoFile.ImageList.Images(NodeOver.ImageIndex).Size.Width + 8

        Dim leftPos As Int32
        If Not ParentDragDrop Is Nothing Then

            leftPos = ParentDragDrop.Bounds.Left - (DerevoFile.ImageList.Images(ParentDragDrop.ImageIndex).Size.Width + 8)

        Else

            leftPos = NodeOver.Bounds.Left - NodeOffset

        End If

        Dim rightPos As Int32 = DerevoFile.Width - 4

        Dim LeftTriangle As Point() = New Point() _
        {
            New Point(leftPos, NodeOver.Bounds.Bottom - 4),
            New Point(leftPos, NodeOver.Bounds.Bottom + 4),
            New Point(leftPos + 4, NodeOver.Bounds.Bottom),
            New Point(leftPos + 4, NodeOver.Bounds.Bottom - 1),
            New Point(leftPos, NodeOver.Bounds.Bottom - 5)
        }

        Dim RightTriangle As Point() = New Point() _
        {
            New Point(rightPos, NodeOver.Bounds.Bottom - 4),
            New Point(rightPos, NodeOver.Bounds.Bottom + 4),
            New Point(rightPos - 4, NodeOver.Bounds.Bottom),
            New Point(rightPos - 4, NodeOver.Bounds.Bottom - 1),
            New Point(rightPos, NodeOver.Bounds.Bottom - 5)
        }

        g.FillPolygon(Brushes.Black, LeftTriangle)
        g.FillPolygon(Brushes.Black, RightTriangle)

        g.DrawLine(PlaceholderPen, New Point(leftPos, NodeOver.Bounds.Bottom), New Point(rightPos, NodeOver.Bounds.Bottom))

        g.Dispose()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Draws the same above-row mark as DrawLeafTopPlaceholders; the caller picks one or the other
    ''' in its leaf or folder branch.
    ''' </summary>
    Private Sub DrawFolderTopPlaceholders(ByVal NodeOver As TreeNode)
        On Error Resume Next
        ' Draw a line with end arrows above the indicated NodeOver.

        Dim g As Graphics = DerevoFile.CreateGraphics
        Dim NodeOffset As Int32 = DerevoFile.ImageList.Images(NodeOver.ImageIndex).Size.Width + 8

        Dim leftPos As Int32 = NodeOver.Bounds.Left - NodeOffset

        Dim rightPos As Int32 = DerevoFile.Width - 4

        Dim LeftTriangle As Point() = New Point() _
        {
            New Point(leftPos, NodeOver.Bounds.Top - 4),
            New Point(leftPos, NodeOver.Bounds.Top + 4),
            New Point(leftPos + 4, NodeOver.Bounds.Y),
            New Point(leftPos + 4, NodeOver.Bounds.Top - 1),
            New Point(leftPos, NodeOver.Bounds.Top - 5)
        }

        Dim RightTriangle As Point() = New Point() _
        {
            New Point(rightPos, NodeOver.Bounds.Top - 4),
            New Point(rightPos, NodeOver.Bounds.Top + 4),
            New Point(rightPos - 4, NodeOver.Bounds.Y),
            New Point(rightPos - 4, NodeOver.Bounds.Top - 1),
            New Point(rightPos, NodeOver.Bounds.Top - 5)
        }

        g.FillPolygon(Brushes.Black, LeftTriangle)
        g.FillPolygon(Brushes.Black, RightTriangle)

        g.DrawLine(PlaceholderPen, New Point(leftPos, NodeOver.Bounds.Top), New Point(rightPos, NodeOver.Bounds.Top))

        g.Dispose()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Marks an into-folder drop with a single wedge 6 pixels right of the row's text, centred on
    ''' the row height.
    ''' </summary>
    Private Sub DrawAddToFolderPlaceholder(ByVal NodeOver As TreeNode)
        On Error Resume Next

        ' draws a black arrow pointing toward the node from the right.

        Dim g As Graphics = DerevoFile.CreateGraphics

        Dim rightPos As Int32 = NodeOver.Bounds.Right + 6

        Dim ary As Point() = New Point() _
        {
            New Point(rightPos, NodeOver.Bounds.Y + (NodeOver.Bounds.Height / 2) + 4),
            New Point(rightPos, NodeOver.Bounds.Y + (NodeOver.Bounds.Height / 2) + 4),
            New Point(rightPos - 4, NodeOver.Bounds.Y + (NodeOver.Bounds.Height / 2)),
            New Point(rightPos - 4, NodeOver.Bounds.Y + (NodeOver.Bounds.Height / 2) - 1),
            New Point(rightPos, NodeOver.Bounds.Y + (NodeOver.Bounds.Height / 2) - 5)
        }
        ' pointy arrow thing

        Me.Refresh()

        ' The control is refreshed after the graphics object is made but before filling, so the
        ' wedge is painted over a freshly redrawn view.
        g.FillPolygon(Brushes.Black, ary)

        g.Dispose()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Index path of the last accepted drop slot, segments from the top level down joined by "|",
    ''' such as "0|2|1"; an empty string means there is no valid slot. DragOver writes it, and
    ''' DragDrop and SubTablDobavitFileDrop read it.
    ''' </summary>
    Public NodeMap As String
    Private Const MAPSIZE As Int32 = 128
    ''' <summary>
    ''' Scratch buffer rebuilt by SetNewNodeMap on each DragOver step and compared with NodeMap by
    ''' SetMapsEqual.
    ''' </summary>
    Dim NewNodeMap As StringBuilder = New StringBuilder(MAPSIZE)
    ' One pen for every placeholder line, so that each redraw during a drag makes none.
    Private ReadOnly PlaceholderPen As New Pen(Color.Black, 2)

    ''' <summary>
    ''' Builds the path from the node back to the top, inserting each index at the front. For a node
    ''' at index 3 whose parent is at 1 inside top-level node 0, the map is "0|1|3", or "0|1|4" when
    ''' boolBelowNode asks for the slot after it.
    ''' </summary>
    Private Sub SetNewNodeMap(ByVal tnNode As TreeNode, ByVal boolBelowNode As Boolean)
        On Error Resume Next

        ' Cleared first so each call starts a fresh path.
        NewNodeMap.Length = 0

        If boolBelowNode = True Then
            NewNodeMap.Insert(0, tnNode.Index + 1)
            ' inserts into the front the index of the current node.

        Else

            NewNodeMap.Insert(0, tnNode.Index)

        End If

        Dim CurrentParent As TreeNode = tnNode
        While Not CurrentParent.Parent Is Nothing
            ' retreat to the top to cycle through the parents

            CurrentParent = CurrentParent.Parent
            ' The node's own segment is already in the buffer by now, so ancestors contribute
            ' their own index here.
            If NewNodeMap.Length = 0 AndAlso boolBelowNode = True Then
                NewNodeMap.Insert(0, CStr(CurrentParent.Index + 1) & "|")

            Else

                NewNodeMap.Insert(0, CStr(CurrentParent.Index) & "|")

            End If

        End While

        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns True when the new map repeats the stored one, telling DragOver to skip the redraw;
    ''' otherwise it stores the new map as NodeMap and returns False.
    ''' </summary>
    Private Function SetMapsEqual() As Boolean
        On Error Resume Next
        If NewNodeMap.ToString = NodeMap Then
            Return True
        Else
            NodeMap = NewNodeMap.ToString()
            Return False
        End If
    End Function

    Private Sub UserTreeView_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        On Error Resume Next
        ' Drags entering the control's own surface, outside the tree, are also accepted as moves.
        e.Effect = DragDropEffects.Move
    End Sub
    ' конец DragDrop

    Public Sub DialogDobavitFaili()
        On Error Resume Next
        ' Adds the PDFs picked in a multi-select dialog. With nothing selected they are appended
        ' to the top level; otherwise they are first added and then moved to sit right after the
        ' selected node, in pick order, among its siblings. The last added node ends up selected
        ' and scrolled into view.
        Dim ParentDragDrop As TreeNode = DerevoFile.SelectedNode

        Dim SaveFile As New OpenFileDialog
        ' The dialog only offers .pdf files, so no extension check follows.
        SaveFile.Filter = "PDF Files|*.pdf"
        SaveFile.Multiselect = True
        If SaveFile.ShowDialog() = DialogResult.OK Then

            ' BeginUpdate holds repainting until EndUpdate below, so many added nodes are drawn
            ' once.
            DerevoFile.BeginUpdate()
            Dim CountDobavit As Int32 = SaveFile.FileNames.Length
            UserNewProgressBar.Visible = True
            UserNewProgressBar.Maximum = CountDobavit

            Dim AddNode As Boolean = False
            ' Each new node is kept here, indexed like SaveFile.FileNames, for the move step.
            Dim FolderNodes(CountDobavit) As TreeNode

            For ia = 0 To CountDobavit - 1

                UserNewProgressBar.TextString = CStr(ia + 1) & " / " & CountDobavit

                Dim DirectoryItem As String = SaveFile.FileNames(ia)
                Dim NameItemDir As String = System.IO.Path.GetFileName(SaveFile.FileNames(ia))

                Dim FolderNode As New TreeNode(NameItemDir)
                ' The temporary place does not matter when a node is selected, because the move
                ' step below relocates every node.
                If ParentDragDrop Is Nothing Then
                    DerevoFile.Nodes.Add(FolderNode)
                Else
                    If ParentDragDrop.Parent Is Nothing Then
                        DerevoFile.Nodes.Add(FolderNode)
                    Else
                        ' Under a nested selection the new nodes sit briefly as its children
                        ' before being moved to become its siblings.
                        ParentDragDrop.Nodes.Add(FolderNode)
                    End If
                    AddNode = True
                End If

                FolderNode.Tag = DirectoryItem
                FolderNode.ImageKey = "filepdf.gif"
                FolderNode.SelectedImageKey = "filepdf.gif"
                FolderNode.ImageIndex = 1
                FolderNode.SelectedImageIndex = 1
                FolderNodes(ia) = FolderNode
            Next

            ' Each node is swapped for its clone at selected index + 1 + ja, so with the selected
            ' node at 2 and three files they land at 3, 4 and 5 in pick order, and the clone at 5
            ' becomes the new selection.
            If AddNode = True Then
                For ja = 0 To CountDobavit - 1
                    Dim FolderNode As TreeNode = FolderNodes(ja)
                    If ParentDragDrop.Parent Is Nothing Then
                        DerevoFile.Nodes.Remove(FolderNode)
                        ' The selected node keeps its index while nodes after it are removed, so
                        ' the target positions do not drift.
                        DerevoFile.Nodes.Insert(DerevoFile.SelectedNode.Index + 1 + ja, FolderNode.Clone)
                        If ja = CountDobavit - 1 Then
                            ParentDragDrop = DerevoFile.Nodes(DerevoFile.SelectedNode.Index + 1 + ja)
                        End If
                    Else
                        FolderNode.Remove()
                        ParentDragDrop.Parent.Nodes.Insert(DerevoFile.SelectedNode.Index + 1 + ja, FolderNode.Clone)

                        If ja = CountDobavit - 1 Then
                            ParentDragDrop = ParentDragDrop.Parent.Nodes(DerevoFile.SelectedNode.Index + 1 + ja)
                        End If
                    End If
                Next
            Else
                ' With nothing selected, the last appended file becomes the selection.
                ParentDragDrop = FolderNodes(CountDobavit - 1)
            End If

            DerevoFile.SelectedNode = ParentDragDrop
            DerevoFile.EndUpdate()
            If ParentDragDrop IsNot Nothing Then
                If ParentDragDrop.IsVisible = False Then
                    ' If the new node is still off screen, showing its previous visible neighbour
                    ' scrolls the view next to it.
                    ParentDragDrop.PrevVisibleNode.EnsureVisible()
                End If
            End If
        End If

        ' The bar is reset and hidden even when the dialog was cancelled.
        UserNewProgressBar.Value = 0
        UserNewProgressBar.Visible = False

        Exit Sub
    End Sub

    ' Добавить папку
    Public Sub DialogDobavitFolder()
        On Error Resume Next
        ' Adds one node per chosen folder that holds PDFs, filled with its PDFs and, when
        ' SubFolders is checked, with its nested PDF folders first. Placement follows
        ' DialogDobavitFaili: appended at the top level with nothing selected, otherwise moved to
        ' follow the selected node.
        Dim ParentDragDrop As TreeNode = DerevoFile.SelectedNode

        Dim SubFolder As Boolean = Check_SubFolders.Checked
        Dim FilterPDF As String = "*.pdf"

        ' FileNames lists the chosen folder paths; an empty list leaves the tree untouched.
        Dim ChengePapki As String() = ClassFolderSelectDialog.ShowMultiple(FOknoAutoBook.Handle, "", "Select a folder").FileNames

        If ChengePapki.Length > 0 Then
            DerevoFile.BeginUpdate()
            Dim CountFolders As Int32 = ChengePapki.Length
            UserNewProgressBar.Visible = True
            UserNewProgressBar.Maximum = CountFolders

            Dim AddNode As Boolean = False
            Dim FolderNodes(CountFolders) As TreeNode

            For CountFolders1 = 0 To CountFolders - 1

                UserNewProgressBar.TextString = CStr(CountFolders1 + 1) & " / " & CountFolders

                Dim DirectoryItem As String = ChengePapki(CountFolders1)
                Dim NameItemDir As String = System.IO.Path.GetFileName(ChengePapki(CountFolders1))

                ' A folder is skipped when the search finds no PDF: through every level when
                ' SubFolders is checked, or only in the folder itself otherwise.
                If SubFolder = True Then
                    If System.IO.Directory.GetFiles(DirectoryItem, FilterPDF, SearchOption.AllDirectories).Length = 0 Then
                        Continue For
                    End If
                Else
                    If System.IO.Directory.GetFiles(DirectoryItem, FilterPDF, SearchOption.TopDirectoryOnly).Length = 0 Then
                        Continue For
                    End If
                End If

                Dim FolderNode As New TreeNode(NameItemDir)
                If ParentDragDrop Is Nothing Then
                    DerevoFile.Nodes.Add(FolderNode)
                Else
                    If ParentDragDrop.Parent Is Nothing Then
                        DerevoFile.Nodes.Add(FolderNode)
                    Else
                        ParentDragDrop.Nodes.Add(FolderNode)
                    End If
                    AddNode = True
                End If

                FolderNode.Tag = DirectoryItem
                FolderNode.ImageKey = "folderpdf.gif"
                FolderNode.SelectedImageKey = "folderpdf.gif"
                FolderNode.ImageIndex = 0
                FolderNode.SelectedImageIndex = 0
                FolderNodes(CountFolders1) = FolderNode

                ' Nested folders are added before the folder's own files, so they come first among
                ' its children.
                If SubFolder = True Then
                    GetFolderRecursia(DirectoryItem, FilterPDF, FolderNode)
                End If

                ' The folder's own PDFs, ordered by FileNameComparer, follow its subfolders.
                Dim FilesDirectory As String() = Directory.GetFiles(DirectoryItem, FilterPDF, SearchOption.TopDirectoryOnly)
                If FilesDirectory.Length > 0 Then
                    Array.Sort(FilesDirectory, New FileNameComparer)
                End If

                Dim CountFiles As Int32 = FilesDirectory.Length

                UserNewProgressBar.Visible = True
                ' The bar is reused for the files of the current folder, so its range changes for
                ' each folder.
                UserNewProgressBar.Maximum = CountFiles

                For CountFile = 0 To CountFiles - 1

                    UserNewProgressBar.TextString = CStr(CountFile + 1) & " / " & CountFiles

                    Dim FileDirectory As String = FilesDirectory(CountFile)
                    Dim NameFile As String = System.IO.Path.GetFileName(FilesDirectory(CountFile))

                    Dim FileNode As New TreeNode(NameFile)

                    FolderNode.Nodes.Add(FileNode)

                    FileNode.Tag = FileDirectory
                    FileNode.ImageKey = "filepdf.gif"
                    FileNode.SelectedImageKey = "filepdf.gif"
                    FileNode.ImageIndex = 1
                    FileNode.SelectedImageIndex = 1
                Next
            Next
            If AddNode = True Then
                ' Folders without PDFs left empty slots; the rest go right after the selection.
                FolderNodes = Array.FindAll(FolderNodes, Function(N) N IsNot Nothing)
                ' CountFolders now counts only the kept nodes, so the insert offsets stay
                ' consecutive.
                CountFolders = FolderNodes.Length
                For CountFolders1 = 0 To CountFolders - 1
                    Dim FolderNode As TreeNode = FolderNodes(CountFolders1)

                    If ParentDragDrop.Parent Is Nothing Then
                        DerevoFile.Nodes.Remove(FolderNode)
                        DerevoFile.Nodes.Insert(DerevoFile.SelectedNode.Index + 1 + CountFolders1, FolderNode.Clone)
                        If CountFolders1 = CountFolders - 1 Then
                            ParentDragDrop = DerevoFile.Nodes(DerevoFile.SelectedNode.Index + 1 + CountFolders1)
                        End If
                    Else
                        FolderNode.Remove()
                        ParentDragDrop.Parent.Nodes.Insert(DerevoFile.SelectedNode.Index + 1 + CountFolders1, FolderNode.Clone)
                        If CountFolders1 = CountFolders - 1 Then
                            ParentDragDrop = ParentDragDrop.Parent.Nodes(DerevoFile.SelectedNode.Index + 1 + CountFolders1)
                        End If
                    End If
                Next
            Else
                ' With nothing selected the last slot becomes the selection; it is Nothing when
                ' the last chosen folder was skipped, which the check below allows for.
                ParentDragDrop = FolderNodes(CountFolders - 1)
            End If

            DerevoFile.SelectedNode = ParentDragDrop

            DerevoFile.EndUpdate()

            If ParentDragDrop IsNot Nothing Then
                If ParentDragDrop.IsVisible = False Then
                    ParentDragDrop.PrevVisibleNode.EnsureVisible()
                End If
            End If
        End If
        UserNewProgressBar.Value = 0
        UserNewProgressBar.Visible = False

        Exit Sub
    End Sub

    ''' <summary>
    ''' Adds paths dropped from the shell, sorted by FileNameComparer. Folders with PDFs become
    ''' folder nodes filled like DialogDobavitFolder; files are kept only with a .pdf extension in
    ''' any case. With a target node the items are then moved to the slot in NodeMap; otherwise they
    ''' stay appended at the top level.
    ''' </summary>
    Public Sub SubTablDobavitFileDrop(ByVal DropNames() As String, ByVal ActiveNode As TreeNode)
        On Error Resume Next
        Dim SubFolder As Boolean = Check_SubFolders.Checked
        Dim FilterPDF As String = "*.pdf"

        ' An empty drop list changes nothing.
        If DropNames.Length > 0 Then

            If DropNames.Length > 0 Then
                Array.Sort(DropNames, New FileNameComparer)
            End If

            DerevoFile.BeginUpdate()
            Dim CountDropNames As Int32 = DropNames.Length
            UserNewProgressBar.Visible = True
            UserNewProgressBar.Maximum = CountDropNames

            Dim AddNode As Boolean = False

            ' One slot per dropped path, indexed like DropNames; skipped paths leave their slot
            ' Nothing.
            Dim FolderNodes(CountDropNames) As TreeNode

            For ia = 0 To CountDropNames - 1

                UserNewProgressBar.TextString = CStr(ia + 1) & " / " & CountDropNames

                Dim DirectoryItem As String = DropNames(ia)
                Dim NameItemDir As String = System.IO.Path.GetFileName(DropNames(ia))


                Dim IsFolder As Boolean = False
                ' A path that is neither an existing file nor an existing folder is treated as a
                ' file, so it is kept only if it ends in .pdf.
                If File.Exists(DirectoryItem) Then
                    IsFolder = False
                Else
                    If Directory.Exists(DirectoryItem) Then
                        IsFolder = True
                    End If
                End If

                If IsFolder = True Then
                    If SubFolder = True Then
                        If System.IO.Directory.GetFiles(DirectoryItem, FilterPDF, SearchOption.AllDirectories).Length = 0 Then
                            Continue For
                        End If
                    Else
                        If System.IO.Directory.GetFiles(DirectoryItem, FilterPDF, SearchOption.TopDirectoryOnly).Length = 0 Then
                            Continue For
                        End If
                    End If
                Else
                    ' LCase makes the check ignore case: "A.PDF" passes, "a.txt" is skipped.
                    If LCase(System.IO.Path.GetExtension(DirectoryItem)) <> ".pdf" Then
                        Continue For
                    End If
                End If

                Dim FolderNode As New TreeNode(NameItemDir)
                If ActiveNode Is Nothing Then
                    DerevoFile.Nodes.Add(FolderNode)
                Else
                    If ActiveNode.Parent Is Nothing Then
                        DerevoFile.Nodes.Add(FolderNode)
                    Else
                        ActiveNode.Nodes.Add(FolderNode)
                    End If
                    ' AddNode is set only when the drop landed on a node, which is what turns on
                    ' the NodeMap placement below.
                    AddNode = True
                End If

                If IsFolder = True Then
                    FolderNode.Tag = DirectoryItem
                    FolderNode.ImageKey = "folderpdf.gif"
                    FolderNode.SelectedImageKey = "folderpdf.gif"
                    FolderNode.ImageIndex = 0
                    FolderNode.SelectedImageIndex = 0
                Else
                    FolderNode.Tag = DirectoryItem
                    FolderNode.ImageKey = "filepdf.gif"
                    FolderNode.SelectedImageKey = "filepdf.gif"
                    FolderNode.ImageIndex = 1
                    FolderNode.SelectedImageIndex = 1
                End If

                FolderNodes(ia) = FolderNode

                If IsFolder = True Then
                    If SubFolder = True Then
                        ' As in DialogDobavitFolder, subfolders are added before the folder's own
                        ' files.
                        GetFolderRecursia(DirectoryItem, FilterPDF, FolderNode)
                    End If

                    Dim FilesDirectory As String() = Directory.GetFiles(DirectoryItem, FilterPDF, SearchOption.TopDirectoryOnly)
                    If FilesDirectory.Length > 0 Then
                        Array.Sort(FilesDirectory, New FileNameComparer)
                    End If

                    Dim CountFiles As Int32 = FilesDirectory.Length

                    UserNewProgressBar.Visible = True
                    UserNewProgressBar.Maximum = CountFiles

                    For CountFile = 0 To CountFiles - 1

                        UserNewProgressBar.TextString = CStr(CountFile + 1) & " / " & CountFiles

                        Dim FileDirectory As String = FilesDirectory(CountFile)
                        Dim NameFile As String = System.IO.Path.GetFileName(FilesDirectory(CountFile))

                        Dim FileNode As New TreeNode(NameFile)
                        FolderNode.Nodes.Add(FileNode)

                        FileNode.Tag = FileDirectory
                        FileNode.ImageKey = "filepdf.gif"
                        FileNode.SelectedImageKey = "filepdf.gif"
                        FileNode.ImageIndex = 1
                        FileNode.SelectedImageIndex = 1
                    Next
                End If
            Next

            If AddNode = True Then
                ' Walking the items backwards and inserting each at the same map index keeps them
                ' in sorted order: inserting C, then B, then A at index 1 gives A, B, C from index
                ' 1. The first item, inserted last, becomes the selection.
                For ia = CountDropNames - 1 To 0 Step -1

                    Dim FolderNode As TreeNode = FolderNodes(ia)
                    ' Err.Clear resets the error state, so the check before Remove sees only
                    ' errors from this item's walk and insert.
                    Err.Clear()
                    ' The same map walk as in Derevofile_DragDrop: all segments but the last lead
                    ' down, and the last is the insert index.
                    Dim MapIndexes() As String = NodeMap.Split("|")
                    Dim Nodez As TreeNodeCollection = DerevoFile.Nodes
                    Dim i As Int32 = 0

                    If MapIndexes IsNot Nothing Then
                        Do While i < MapIndexes.Length() - 1
                            Nodez = Nodez(Integer.Parse(MapIndexes(i))).Nodes
                            i += 1
                        Loop

                        'now we add the node, bypassing the level checking that happens in the add method -
                        'if we use insert (like we have), make sure you do that for both trees (nodemap and this node)
                        'otherwise, use the Add method (e.g., NodesObject.Add(draggedNode.Clone))

                        If Nodez IsNot Nothing Then

                            Nodez.Insert(Integer.Parse(MapIndexes(MapIndexes.Length - 1)), CType(FolderNode.Clone, TreeNode))
                            ActiveNode = Nodez(Integer.Parse(MapIndexes(MapIndexes.Length - 1)))

                            'finally, we remove we node we dragged; after a failed map it stays where it was added
                            If Err.Number = 0 Then FolderNode.Remove()
                        End If
                    End If
                Next
            Else
                ' Without a target node the last slot becomes the selection; it stays Nothing if
                ' the last dropped item was skipped.
                ActiveNode = FolderNodes(CountDropNames - 1)
            End If

            DerevoFile.SelectedNode = ActiveNode

            DerevoFile.EndUpdate()
            If ActiveNode IsNot Nothing Then
                If ActiveNode.IsVisible = False Then
                    ActiveNode.PrevVisibleNode.EnsureVisible()
                End If
            End If
        End If
        UserNewProgressBar.Value = 0
        UserNewProgressBar.Visible = False

        Exit Sub
    End Sub
    ''' <summary>
    ''' Adds under FolderNode one collapsed node per direct subfolder of PapkaPoisk that has a PDF
    ''' anywhere below it, recursing into each before listing that subfolder's own PDFs; folders and
    ''' files are each ordered by FileNameComparer.
    ''' </summary>
    Private Sub GetFolderRecursia(ByVal PapkaPoisk As String, ByVal Filter As String, ByVal FolderNode As TreeNode)
        On Error Resume Next
        ' As at the top level, each subfolder's own subfolders are added before its files.
        Dim SpisokKatalogov As String() = Directory.GetDirectories(PapkaPoisk, "*.*", SearchOption.TopDirectoryOnly)
        Array.Sort(SpisokKatalogov, New FileNameComparer)

        For Each ListKatalog As String In SpisokKatalogov

            If System.IO.Directory.GetFiles(ListKatalog, Filter, SearchOption.AllDirectories).Length = 0 Then
                Continue For
            End If

            Dim Node As New TreeNode(System.IO.Path.GetFileName(ListKatalog))
            ' Nested folder nodes store 0 in Tag instead of a path, so GetStructureDerevo copies
            ' 0, not a path, into FullPut for them.
            Node.Tag = 0
            Node.ImageKey = "folderpdf.gif"
            Node.SelectedImageKey = "folderpdf.gif"

            FolderNode.Nodes.Add(Node)
            Node.ImageIndex = 0
            Node.SelectedImageIndex = 0

            ' Collapsed both before and after filling, so the nested contents stay folded when
            ' shown.
            Node.Collapse()
            GetFolderRecursia(ListKatalog, Filter, Node)
            Node.Collapse()

            Dim FilesDirectory As String() = Directory.GetFiles(ListKatalog, Filter, SearchOption.TopDirectoryOnly)
            If FilesDirectory.Length > 0 Then
                Array.Sort(FilesDirectory, New FileNameComparer)
            End If

            Dim CountFiles As Int32 = FilesDirectory.Length
            ' The bar's range follows the file count of the folder currently being listed.
            UserNewProgressBar.Maximum = CountFiles

            For CountFile = 0 To CountFiles - 1

                UserNewProgressBar.TextString = CStr(CountFile + 1) & " / " & CountFiles

                Dim FileDirectory As String = FilesDirectory(CountFile)
                Dim NameFile As String = System.IO.Path.GetFileName(FilesDirectory(CountFile))

                Dim FileNode As New TreeNode(NameFile)
                Node.Nodes.Add(FileNode)

                FileNode.Tag = FileDirectory
                FileNode.ImageKey = "filepdf.gif"
                FileNode.SelectedImageKey = "filepdf.gif"
                FileNode.ImageIndex = 1
                FileNode.SelectedImageIndex = 1
            Next
        Next
    End Sub
    ''' <summary>
    ''' Prompts for a name and inserts an empty folder node right after the selected node among its
    ''' siblings, or at the end of the top level when nothing is selected; the new node is then
    ''' selected. An empty answer, including Cancel, adds nothing.
    ''' </summary>
    Private Sub MnuNewFolder_Click(sender As Object, e As EventArgs) Handles MnuNewFolder.Click
        On Error Resume Next
        Dim SelectNode As TreeNode = DerevoFile.SelectedNode
        Dim NewFolder As String = InputBox(MnuNewFolder.Text, MnuNewFolder.Text)

        If NewFolder = "" Then
            Exit Sub
        End If

        Dim NewNode As New TreeNode
        NewNode.ImageKey = "folderpdf.gif"
        NewNode.SelectedImageKey = "folderpdf.gif"

        NewNode.ImageIndex = 0
        NewNode.SelectedImageIndex = 0

        NewNode.Text = NewFolder

        Dim ParentNode As TreeNode = SelectNode.Parent

        If SelectNode Is Nothing Then
            DerevoFile.Nodes.Add(NewNode)
            DerevoFile.SelectedNode = NewNode
        Else
            If ParentNode Is Nothing Then
                DerevoFile.Nodes.Insert(SelectNode.Index + 1, NewNode)

                DerevoFile.SelectedNode = NewNode
            Else
                ' Inserting at SelectNode.Index + 1 in the parent's collection makes the new
                ' folder the next sibling, not a child.
                ParentNode.Nodes.Insert(SelectNode.Index + 1, NewNode)
                DerevoFile.SelectedNode = NewNode
            End If

        End If

        Exit Sub
    End Sub

    ''' <summary>
    ''' Folders take the typed name as it is; any other node gets ".pdf" added, so typing "Ch1"
    ''' names a file "Ch1.pdf". The prompt shows the current name without its extension.
    ''' </summary>
    Private Sub MnuRename_Click(sender As Object, e As EventArgs) Handles MnuRename.Click
        On Error Resume Next
        Dim SelectedNode As TreeNode = DerevoFile.SelectedNode
        If Not SelectedNode Is Nothing Then
            Dim NewNameNode As String = InputBox(SelectedNode.Text, MnuRename.Text, Path.GetFileNameWithoutExtension(SelectedNode.Text))
            If NewNameNode = "" Then Exit Sub

            If SelectedNode.ImageIndex = 0 Then
                DerevoFile.SelectedNode.Text = NewNameNode
            Else
                DerevoFile.SelectedNode.Text = NewNameNode + ".pdf"
            End If
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Moves the selected node one place up among its siblings, at the top level or inside its
    ''' parent; the first node stays put. Reselecting after the remove and insert keeps the moved
    ''' node selected.
    ''' </summary>
    Private Sub MnuUp_Click(sender As Object, e As EventArgs) Handles MnuUp.Click
        On Error Resume Next
        If DerevoFile.SelectedNode Is Nothing Then
            Exit Sub
        End If

        Dim SelectedNode As TreeNode = DerevoFile.SelectedNode
        Dim Parent As TreeNode = SelectedNode.Parent
        Dim tv As TreeView = SelectedNode.TreeView

        If Not Parent Is Nothing Then

            ' IndexOf gives the node's position among its siblings; RemoveAt and then Insert at
            ' Index - 1 swaps it with the node above, so a node at 3 moves to 2.
            Dim Index As Int32 = Parent.Nodes.IndexOf(SelectedNode)

            If Index > 0 Then
                Parent.Nodes.RemoveAt(Index)
                Parent.Nodes.Insert(Index - 1, SelectedNode)
                DerevoFile.SelectedNode = SelectedNode
            End If

        Else

            If SelectedNode.TreeView.Nodes.Contains(SelectedNode) Then
                Dim Index As Int32 = tv.Nodes.IndexOf(SelectedNode)
                If Index > 0 Then
                    tv.Nodes.RemoveAt(Index)
                    tv.Nodes.Insert(Index - 1, SelectedNode)
                    DerevoFile.SelectedNode = SelectedNode
                End If
            End If

        End If

        Exit Sub
    End Sub

    ''' <summary>
    ''' Mirror of MnuUp_Click: moves the selected node one place down, and the last sibling stays
    ''' put.
    ''' </summary>
    Private Sub Down_Click(sender As Object, e As EventArgs) Handles MnuDown.Click
        On Error Resume Next
        If DerevoFile.SelectedNode Is Nothing Then
            Exit Sub
        End If

        Dim SelectedNode As TreeNode = DerevoFile.SelectedNode
        Dim Parent As TreeNode = SelectedNode.Parent
        Dim tv As TreeView = SelectedNode.TreeView

        If Not Parent Is Nothing Then

            Dim Index As Int32 = Parent.Nodes.IndexOf(SelectedNode)

            If Index < Parent.Nodes.Count - 1 Then
                Parent.Nodes.RemoveAt(Index)
                Parent.Nodes.Insert(Index + 1, SelectedNode)
                DerevoFile.SelectedNode = SelectedNode
            End If

        Else

            If Not tv Is Nothing AndAlso tv.Nodes.Contains(SelectedNode) Then
                Dim Index As Int32 = tv.Nodes.IndexOf(SelectedNode)
                If Index < tv.Nodes.Count - 1 Then
                    tv.Nodes.RemoveAt(Index)
                    tv.Nodes.Insert(Index + 1, SelectedNode)
                    DerevoFile.SelectedNode = SelectedNode
                End If
            End If

        End If

        Exit Sub
    End Sub

    Private Sub MnuDelete_Click(sender As Object, e As EventArgs) Handles MnuDelete.Click
        On Error Resume Next
        If Not DerevoFile.SelectedNode Is Nothing Then
            ' TreeNode.Remove detaches the node from whichever parent holds it, so nested nodes are
            ' deleted as well (Mono's TreeNodeCollection.Remove takes only its own nodes).
            DerevoFile.SelectedNode.Remove()
        End If
    End Sub

    Private Sub Button_ClearAll_Click(sender As Object, e As EventArgs) Handles Button_ClearAll.Click
        On Error Resume Next
        ' Mono's Clear keeps a nested selected node, and new files would be added beneath it.
        DerevoFile.SelectedNode = Nothing
        DerevoFile.Nodes.Clear()
    End Sub

    ''' <summary>
    ''' Same move as MnuUp_Click, after which focus returns to the tree from the button.
    ''' </summary>
    Private Sub Button_Up_Click(sender As Object, e As EventArgs) Handles Button_Up.Click
        On Error Resume Next
        If Not DerevoFile.SelectedNode Is Nothing Then

            Dim SelectedNode As TreeNode = DerevoFile.SelectedNode
            Dim Parent As TreeNode = SelectedNode.Parent
            Dim tv As TreeView = SelectedNode.TreeView

            If Not Parent Is Nothing Then

                Dim Index As Int32 = Parent.Nodes.IndexOf(SelectedNode)

                If Index > 0 Then
                    Parent.Nodes.RemoveAt(Index)
                    Parent.Nodes.Insert(Index - 1, SelectedNode)
                    DerevoFile.SelectedNode = SelectedNode
                End If

            Else

                If SelectedNode.TreeView.Nodes.Contains(SelectedNode) Then
                    Dim Index As Int32 = tv.Nodes.IndexOf(SelectedNode)
                    If Index > 0 Then
                        tv.Nodes.RemoveAt(Index)
                        tv.Nodes.Insert(Index - 1, SelectedNode)
                        DerevoFile.SelectedNode = SelectedNode
                    End If
                End If

            End If
        End If
        DerevoFile.Focus()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same move as Down_Click, after which focus returns to the tree from the button.
    ''' </summary>
    Private Sub Button_Down_Click(sender As Object, e As EventArgs) Handles Button_Down.Click
        On Error Resume Next
        If Not DerevoFile.SelectedNode Is Nothing Then

            Dim SelectedNode As TreeNode = DerevoFile.SelectedNode
            Dim Parent As TreeNode = SelectedNode.Parent
            Dim tv As TreeView = SelectedNode.TreeView

            If Not Parent Is Nothing Then

                Dim Index As Int32 = Parent.Nodes.IndexOf(SelectedNode)

                If Index < Parent.Nodes.Count - 1 Then
                    Parent.Nodes.RemoveAt(Index)
                    Parent.Nodes.Insert(Index + 1, SelectedNode)
                    DerevoFile.SelectedNode = SelectedNode
                End If

            Else
                If Not tv Is Nothing AndAlso tv.Nodes.Contains(SelectedNode) Then
                    Dim Index As Int32 = tv.Nodes.IndexOf(SelectedNode)
                    If Index < tv.Nodes.Count - 1 Then
                        tv.Nodes.RemoveAt(Index)
                        tv.Nodes.Insert(Index + 1, SelectedNode)
                        DerevoFile.SelectedNode = SelectedNode
                    End If
                End If
            End If
        End If
        DerevoFile.Focus()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Removes the selected node with its whole subtree, as MnuDelete_Click does, then refocuses
    ''' the tree.
    ''' </summary>
    Private Sub Button_Delete_Click(sender As Object, e As EventArgs) Handles Button_Delete.Click
        On Error Resume Next
        If Not DerevoFile.SelectedNode Is Nothing Then
            DerevoFile.SelectedNode.Remove()
        End If
        DerevoFile.Focus()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Collapses every level of the tree and refocuses it.
    ''' </summary>
    Private Sub Button_CollapseAll_Click(sender As Object, e As EventArgs) Handles Button_CollapseAll.Click
        On Error Resume Next
        DerevoFile.CollapseAll()
        DerevoFile.Focus()
    End Sub

    ''' <summary>
    ''' Expands every level of the tree and refocuses it.
    ''' </summary>
    Private Sub Button_RazvernutAll_Click(sender As Object, e As EventArgs) Handles Button_RazvernutAll.Click
        On Error Resume Next
        DerevoFile.ExpandAll()
        DerevoFile.Focus()

    End Sub

    ''' <summary>
    ''' Focus follows the pointer into the tree, so keys and the mouse wheel reach it without a
    ''' click.
    ''' </summary>
    Private Sub DerevoFile_MouseEnter(sender As Object, e As EventArgs) Handles DerevoFile.MouseEnter
        On Error Resume Next
        DerevoFile.Focus()
    End Sub


    ''' <summary>
    ''' Gate for TimeNodeOverExpandAsync: True while no hover timer is waiting, so repeated DragOver
    ''' calls start at most one timer.
    ''' </summary>
    Dim VremiaVishlo As Boolean = True

    ''' <summary>
    ''' Called from each DragOver step over a folder with children. The first call starts a 1000 ms
    ''' wait, and calls during that wait do nothing. After the wait, if the pointer is still on the
    ''' same node, that node is toggled open or closed, then the gate reopens. The code after Await
    ''' resumes on the UI thread, so the tree can be changed there.
    ''' </summary>
    Private Async Sub TimeNodeOverExpandAsync(e As DragEventArgs, ExpandNode As TreeNode)
        Dim DragTime As Integer = 1000
        If VremiaVishlo = True Then
            VremiaVishlo = False

            Await System.Threading.Tasks.Task.Delay(DragTime)

            Dim dragToNode As TreeNode = DerevoFile.GetNodeAt(DerevoFile.PointToClient(Windows.Forms.Cursor.Position))

            ' Compared by reference: moving to another row during the wait cancels the toggle.
            If ExpandNode Is dragToNode Then
                If ExpandNode.IsExpanded Then
                    ExpandNode.Collapse()
                Else
                    ExpandNode.Expand()
                End If
            End If
            VremiaVishlo = True
        End If
    End Sub

End Class
