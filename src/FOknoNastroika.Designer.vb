<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FOknoNastroika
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FOknoNastroika))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel = New System.Windows.Forms.Panel()
        Me.FrameObsieNastroiki = New System.Windows.Forms.GroupBox()
        Me.Check_ProverkaObnovlenia = New System.Windows.Forms.CheckBox()
        Me.Check_SaveKoordinati = New System.Windows.Forms.CheckBox()
        Me.Button_ShowNews = New System.Windows.Forms.Button()
        Me.MSGsave = New System.Windows.Forms.Label()
        Me.Button_PoUmolsaniu = New System.Windows.Forms.Button()
        Me.Button_Save = New System.Windows.Forms.Button()
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me.Check_ShowMsgJob = New System.Windows.Forms.CheckBox()
        Me.Check_ShowMsgOpenFolder = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel.SuspendLayout()
        Me.FrameObsieNastroiki.SuspendLayout()
        Me.Frame10.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(453, 268)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'Panel
        '
        Me.Panel.Controls.Add(Me.FrameObsieNastroiki)
        Me.Panel.Controls.Add(Me.Button_ShowNews)
        Me.Panel.Controls.Add(Me.MSGsave)
        Me.Panel.Controls.Add(Me.Button_PoUmolsaniu)
        Me.Panel.Controls.Add(Me.Button_Save)
        Me.Panel.Controls.Add(Me.Frame10)
        Me.Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel.Location = New System.Drawing.Point(3, 3)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(447, 262)
        Me.Panel.TabIndex = 10
        '
        'FrameObsieNastroiki
        '
        Me.FrameObsieNastroiki.BackColor = System.Drawing.SystemColors.Control
        Me.FrameObsieNastroiki.Controls.Add(Me.Check_ProverkaObnovlenia)
        Me.FrameObsieNastroiki.Controls.Add(Me.Check_SaveKoordinati)
        Me.FrameObsieNastroiki.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameObsieNastroiki.Location = New System.Drawing.Point(3, 9)
        Me.FrameObsieNastroiki.Name = "FrameObsieNastroiki"
        Me.FrameObsieNastroiki.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameObsieNastroiki.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameObsieNastroiki.Size = New System.Drawing.Size(440, 74)
        Me.FrameObsieNastroiki.TabIndex = 121
        Me.FrameObsieNastroiki.TabStop = False
        Me.FrameObsieNastroiki.Text = "Общие настройки"
        '
        'Check_ProverkaObnovlenia
        '
        Me.Check_ProverkaObnovlenia.AutoSize = True
        Me.Check_ProverkaObnovlenia.BackColor = System.Drawing.SystemColors.Control
        Me.Check_ProverkaObnovlenia.Checked = True
        Me.Check_ProverkaObnovlenia.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check_ProverkaObnovlenia.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_ProverkaObnovlenia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_ProverkaObnovlenia.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Check_ProverkaObnovlenia.Location = New System.Drawing.Point(10, 23)
        Me.Check_ProverkaObnovlenia.Name = "Check_ProverkaObnovlenia"
        Me.Check_ProverkaObnovlenia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_ProverkaObnovlenia.Size = New System.Drawing.Size(202, 17)
        Me.Check_ProverkaObnovlenia.TabIndex = 5
        Me.Check_ProverkaObnovlenia.Text = "Проверять обновление программы"
        Me.Check_ProverkaObnovlenia.UseVisualStyleBackColor = True
        '
        'Check_SaveKoordinati
        '
        Me.Check_SaveKoordinati.AutoSize = True
        Me.Check_SaveKoordinati.BackColor = System.Drawing.SystemColors.Control
        Me.Check_SaveKoordinati.Checked = True
        Me.Check_SaveKoordinati.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check_SaveKoordinati.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_SaveKoordinati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_SaveKoordinati.Location = New System.Drawing.Point(10, 46)
        Me.Check_SaveKoordinati.Name = "Check_SaveKoordinati"
        Me.Check_SaveKoordinati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_SaveKoordinati.Size = New System.Drawing.Size(282, 17)
        Me.Check_SaveKoordinati.TabIndex = 5
        Me.Check_SaveKoordinati.Text = "Сохранить размеры основного окна при закрытии"
        Me.Check_SaveKoordinati.UseVisualStyleBackColor = True
        '
        'Button_ShowNews
        '
        Me.Button_ShowNews.AutoSize = True
        Me.Button_ShowNews.BackColor = System.Drawing.SystemColors.Control
        Me.Button_ShowNews.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_ShowNews.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_ShowNews.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_ShowNews.Location = New System.Drawing.Point(3, 186)
        Me.Button_ShowNews.Name = "Button_ShowNews"
        Me.Button_ShowNews.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_ShowNews.Size = New System.Drawing.Size(158, 25)
        Me.Button_ShowNews.TabIndex = 120
        Me.Button_ShowNews.Text = "Показать новости"
        Me.Button_ShowNews.UseVisualStyleBackColor = True
        '
        'MSGsave
        '
        Me.MSGsave.AutoSize = True
        Me.MSGsave.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MSGsave.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MSGsave.Location = New System.Drawing.Point(171, 206)
        Me.MSGsave.Name = "MSGsave"
        Me.MSGsave.Size = New System.Drawing.Size(125, 15)
        Me.MSGsave.TabIndex = 119
        Me.MSGsave.Text = "Настройки сохранены."
        Me.MSGsave.Visible = False
        '
        'Button_PoUmolsaniu
        '
        Me.Button_PoUmolsaniu.BackColor = System.Drawing.SystemColors.Control
        Me.Button_PoUmolsaniu.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_PoUmolsaniu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_PoUmolsaniu.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_PoUmolsaniu.Location = New System.Drawing.Point(89, 228)
        Me.Button_PoUmolsaniu.Name = "Button_PoUmolsaniu"
        Me.Button_PoUmolsaniu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_PoUmolsaniu.Size = New System.Drawing.Size(125, 25)
        Me.Button_PoUmolsaniu.TabIndex = 118
        Me.Button_PoUmolsaniu.Text = "По умолчанию"
        Me.Button_PoUmolsaniu.UseVisualStyleBackColor = True
        '
        'Button_Save
        '
        Me.Button_Save.BackColor = System.Drawing.SystemColors.Control
        Me.Button_Save.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_Save.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Save.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_Save.Location = New System.Drawing.Point(257, 228)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_Save.Size = New System.Drawing.Size(125, 25)
        Me.Button_Save.TabIndex = 117
        Me.Button_Save.Text = "Сохранить"
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.SystemColors.Control
        Me.Frame10.Controls.Add(Me.Check_ShowMsgJob)
        Me.Frame10.Controls.Add(Me.Check_ShowMsgOpenFolder)
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(3, 89)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(440, 65)
        Me.Frame10.TabIndex = 115
        Me.Frame10.TabStop = False
        '
        'Check_ShowMsgJob
        '
        Me.Check_ShowMsgJob.AutoSize = True
        Me.Check_ShowMsgJob.BackColor = System.Drawing.SystemColors.Control
        Me.Check_ShowMsgJob.Checked = True
        Me.Check_ShowMsgJob.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check_ShowMsgJob.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_ShowMsgJob.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_ShowMsgJob.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Check_ShowMsgJob.Location = New System.Drawing.Point(10, 37)
        Me.Check_ShowMsgJob.Name = "Check_ShowMsgJob"
        Me.Check_ShowMsgJob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_ShowMsgJob.Size = New System.Drawing.Size(263, 17)
        Me.Check_ShowMsgJob.TabIndex = 9
        Me.Check_ShowMsgJob.Text = "Показать сообщение о завершении обработки"
        Me.Check_ShowMsgJob.UseVisualStyleBackColor = True
        '
        'Check_ShowMsgOpenFolder
        '
        Me.Check_ShowMsgOpenFolder.AutoSize = True
        Me.Check_ShowMsgOpenFolder.BackColor = System.Drawing.SystemColors.Control
        Me.Check_ShowMsgOpenFolder.Checked = True
        Me.Check_ShowMsgOpenFolder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check_ShowMsgOpenFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_ShowMsgOpenFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_ShowMsgOpenFolder.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Check_ShowMsgOpenFolder.Location = New System.Drawing.Point(10, 14)
        Me.Check_ShowMsgOpenFolder.Name = "Check_ShowMsgOpenFolder"
        Me.Check_ShowMsgOpenFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_ShowMsgOpenFolder.Size = New System.Drawing.Size(282, 17)
        Me.Check_ShowMsgOpenFolder.TabIndex = 7
        Me.Check_ShowMsgOpenFolder.Text = "Предлагать открыть папку обработанного файла"
        Me.Check_ShowMsgOpenFolder.UseVisualStyleBackColor = True
        '
        'FOknoNastroika
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(453, 268)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FOknoNastroika"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Настройки"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel.ResumeLayout(False)
        Me.Panel.PerformLayout()
        Me.FrameObsieNastroiki.ResumeLayout(False)
        Me.FrameObsieNastroiki.PerformLayout()
        Me.Frame10.ResumeLayout(False)
        Me.Frame10.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Public WithEvents Button_ShowNews As Button
    Friend WithEvents MSGsave As Label
    Public WithEvents Button_PoUmolsaniu As Button
    Public WithEvents Button_Save As Button
    Public WithEvents Frame10 As GroupBox
    Public WithEvents Check_ShowMsgOpenFolder As CheckBox
    Public WithEvents Check_ProverkaObnovlenia As CheckBox
    Public WithEvents FrameObsieNastroiki As GroupBox
    Public WithEvents Check_SaveKoordinati As CheckBox
    Public WithEvents Check_ShowMsgJob As CheckBox
End Class
