Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserTreeView
    Inherits System.Windows.Forms.UserControl

    'UserControl переопределяет метод Dispose для очистки списка компонентов.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserTreeView))
        Me.DerevoImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.DerevoFile = New System.Windows.Forms.TreeView()
        Me.ContextMenuDerevo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MnuNewFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.TXT_NameTree = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.UserNewProgressBar = New AutoBookmarksPDF.UserNewProgressBar()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button_RazvernutAll = New System.Windows.Forms.Button()
        Me.Button_CollapseAll = New System.Windows.Forms.Button()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button_ClearAll = New System.Windows.Forms.Button()
        Me.Check_SubFolders = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button_Up = New System.Windows.Forms.Button()
        Me.Button_Down = New System.Windows.Forms.Button()
        Me.Button_Delete = New System.Windows.Forms.Button()
        Me.ContextMenuDerevo.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'DerevoImageList
        '
        Me.DerevoImageList.ImageStream = CType(resources.GetObject("DerevoImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.DerevoImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.DerevoImageList.Images.SetKeyName(0, "folderpdf.gif")
        Me.DerevoImageList.Images.SetKeyName(1, "filepdf.gif")
        '
        'DerevoFile
        '
        Me.DerevoFile.AllowDrop = True
        Me.DerevoFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DerevoFile.ContextMenuStrip = Me.ContextMenuDerevo
        Me.DerevoFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DerevoFile.HideSelection = False
        Me.DerevoFile.ImageIndex = 0
        Me.DerevoFile.ImageList = Me.DerevoImageList
        Me.DerevoFile.Indent = 19
        Me.DerevoFile.ItemHeight = 20
        Me.DerevoFile.Location = New System.Drawing.Point(1, 61)
        Me.DerevoFile.Margin = New System.Windows.Forms.Padding(0)
        Me.DerevoFile.Name = "DerevoFile"
        Me.DerevoFile.SelectedImageIndex = 0
        Me.DerevoFile.Size = New System.Drawing.Size(298, 175)
        Me.DerevoFile.TabIndex = 2
        '
        'ContextMenuDerevo
        '
        Me.ContextMenuDerevo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuNewFolder, Me.MnuRename, Me.ToolStripSeparator1, Me.MnuUp, Me.MnuDown, Me.ToolStripSeparator2, Me.MnuDelete})
        Me.ContextMenuDerevo.Name = "ContextMenuDerevo"
        Me.ContextMenuDerevo.Size = New System.Drawing.Size(162, 126)
        '
        'MnuNewFolder
        '
        Me.MnuNewFolder.Image = CType(resources.GetObject("MnuNewFolder.Image"), System.Drawing.Image)
        Me.MnuNewFolder.Name = "MnuNewFolder"
        Me.MnuNewFolder.Size = New System.Drawing.Size(161, 22)
        Me.MnuNewFolder.Text = "Создать Папку"
        '
        'MnuRename
        '
        Me.MnuRename.Image = CType(resources.GetObject("MnuRename.Image"), System.Drawing.Image)
        Me.MnuRename.Name = "MnuRename"
        Me.MnuRename.Size = New System.Drawing.Size(161, 22)
        Me.MnuRename.Text = "Переименовать"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(158, 6)
        '
        'MnuUp
        '
        Me.MnuUp.Image = CType(resources.GetObject("MnuUp.Image"), System.Drawing.Image)
        Me.MnuUp.Name = "MnuUp"
        Me.MnuUp.Size = New System.Drawing.Size(161, 22)
        Me.MnuUp.Text = "Вверх"
        '
        'MnuDown
        '
        Me.MnuDown.Image = CType(resources.GetObject("MnuDown.Image"), System.Drawing.Image)
        Me.MnuDown.Name = "MnuDown"
        Me.MnuDown.Size = New System.Drawing.Size(161, 22)
        Me.MnuDown.Text = "Вниз"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(158, 6)
        '
        'MnuDelete
        '
        Me.MnuDelete.Image = CType(resources.GetObject("MnuDelete.Image"), System.Drawing.Image)
        Me.MnuDelete.Name = "MnuDelete"
        Me.MnuDelete.Size = New System.Drawing.Size(161, 22)
        Me.MnuDelete.Text = "Удалить"
        '
        'TXT_NameTree
        '
        Me.TXT_NameTree.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TXT_NameTree.AutoSize = True
        Me.TXT_NameTree.Location = New System.Drawing.Point(3, 35)
        Me.TXT_NameTree.Margin = New System.Windows.Forms.Padding(3)
        Me.TXT_NameTree.Name = "TXT_NameTree"
        Me.TXT_NameTree.Size = New System.Drawing.Size(131, 13)
        Me.TXT_NameTree.TabIndex = 4
        Me.TXT_NameTree.Text = "Список папок / файлов :"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.DerevoFile, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.UserNewProgressBar, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(300, 300)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'UserNewProgressBar
        '
        Me.UserNewProgressBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UserNewProgressBar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.UserNewProgressBar.Location = New System.Drawing.Point(4, 240)
        Me.UserNewProgressBar.Maximum = 100
        Me.UserNewProgressBar.Name = "UserNewProgressBar"
        Me.UserNewProgressBar.Size = New System.Drawing.Size(292, 18)
        Me.UserNewProgressBar.TabIndex = 3
        Me.UserNewProgressBar.TextString = ""
        Me.UserNewProgressBar.Value = 0
        Me.UserNewProgressBar.Visible = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.Button_RazvernutAll, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Button_CollapseAll, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(4, 265)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(292, 31)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'Button_RazvernutAll
        '
        Me.Button_RazvernutAll.Location = New System.Drawing.Point(179, 3)
        Me.Button_RazvernutAll.Name = "Button_RazvernutAll"
        Me.Button_RazvernutAll.Size = New System.Drawing.Size(110, 25)
        Me.Button_RazvernutAll.TabIndex = 1
        Me.Button_RazvernutAll.Text = "Развернуть все"
        Me.Button_RazvernutAll.UseVisualStyleBackColor = True
        '
        'Button_CollapseAll
        '
        Me.Button_CollapseAll.Location = New System.Drawing.Point(3, 3)
        Me.Button_CollapseAll.Name = "Button_CollapseAll"
        Me.Button_CollapseAll.Size = New System.Drawing.Size(110, 25)
        Me.Button_CollapseAll.TabIndex = 0
        Me.Button_CollapseAll.Text = "Свернуть все"
        Me.Button_CollapseAll.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.Button_ClearAll, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TXT_NameTree, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Check_SubFolders, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel4, 2, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(292, 53)
        Me.TableLayoutPanel3.TabIndex = 6
        '
        'Button_ClearAll
        '
        Me.Button_ClearAll.Location = New System.Drawing.Point(209, 3)
        Me.Button_ClearAll.Name = "Button_ClearAll"
        Me.Button_ClearAll.Size = New System.Drawing.Size(80, 25)
        Me.Button_ClearAll.TabIndex = 5
        Me.Button_ClearAll.Text = "Очистить"
        Me.Button_ClearAll.UseVisualStyleBackColor = True
        '
        'Check_SubFolders
        '
        Me.Check_SubFolders.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Check_SubFolders.AutoSize = True
        Me.Check_SubFolders.Location = New System.Drawing.Point(3, 7)
        Me.Check_SubFolders.Name = "Check_SubFolders"
        Me.Check_SubFolders.Size = New System.Drawing.Size(170, 17)
        Me.Check_SubFolders.TabIndex = 6
        Me.Check_SubFolders.Text = "Добавить Вложенные папки"
        Me.Check_SubFolders.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.Controls.Add(Me.Button_Up, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Button_Down, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Button_Delete, 2, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(206, 31)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(86, 22)
        Me.TableLayoutPanel4.TabIndex = 7
        '
        'Button_Up
        '
        Me.Button_Up.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_Up.AutoSize = True
        Me.Button_Up.Image = CType(resources.GetObject("Button_Up.Image"), System.Drawing.Image)
        Me.Button_Up.Location = New System.Drawing.Point(3, 0)
        Me.Button_Up.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Up.Name = "Button_Up"
        Me.Button_Up.Size = New System.Drawing.Size(22, 22)
        Me.Button_Up.TabIndex = 0
        Me.Button_Up.UseVisualStyleBackColor = True
        '
        'Button_Down
        '
        Me.Button_Down.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_Down.AutoSize = True
        Me.Button_Down.Image = CType(resources.GetObject("Button_Down.Image"), System.Drawing.Image)
        Me.Button_Down.Location = New System.Drawing.Point(31, 0)
        Me.Button_Down.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Down.Name = "Button_Down"
        Me.Button_Down.Size = New System.Drawing.Size(22, 22)
        Me.Button_Down.TabIndex = 1
        Me.Button_Down.UseVisualStyleBackColor = True
        '
        'Button_Delete
        '
        Me.Button_Delete.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_Delete.AutoSize = True
        Me.Button_Delete.Image = CType(resources.GetObject("Button_Delete.Image"), System.Drawing.Image)
        Me.Button_Delete.Location = New System.Drawing.Point(59, 0)
        Me.Button_Delete.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(24, 22)
        Me.Button_Delete.TabIndex = 2
        Me.Button_Delete.UseVisualStyleBackColor = True
        '
        'UserTreeView
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MinimumSize = New System.Drawing.Size(250, 2)
        Me.Name = "UserTreeView"
        Me.Size = New System.Drawing.Size(300, 300)
        Me.ContextMenuDerevo.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DerevoImageList As System.Windows.Forms.ImageList
    Friend WithEvents DerevoFile As System.Windows.Forms.TreeView
    Friend WithEvents UserNewProgressBar As AutoBookmarksPDF.UserNewProgressBar
    Friend WithEvents TXT_NameTree As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button_RazvernutAll As System.Windows.Forms.Button
    Friend WithEvents Button_CollapseAll As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button_ClearAll As System.Windows.Forms.Button
    Friend WithEvents Check_SubFolders As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuDerevo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MnuDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuNewFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button_Up As System.Windows.Forms.Button
    Friend WithEvents Button_Down As System.Windows.Forms.Button
    Friend WithEvents Button_Delete As System.Windows.Forms.Button

End Class
