''' <summary>
''' A settings dialog whose four check boxes hold options that FOknoNastroikaModulINI saves to and
''' loads from an INI file. When the user closes it, the close is cancelled and the form is only
''' hidden, so the same instance and its check states stay available to that module. On load it
''' centers itself over its owner, and on any close it re-enables the owner.
''' </summary>
Public Class FOknoNastroika
    Private UserFormInitialize As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        UserFormInitialize = True
    End Sub

    Private Sub OknoNastr_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        If Owner Is Nothing Then Exit Sub
        ' Centers on the owner, e.g. owner X=100 and Width=800 with this form 400 wide gives 100 +
        ' 400 - 200 = 300.
        Me.Location = New Point(Owner.Location.X + (Owner.Width / 2) - (Me.Width / 2), (Owner.Location.Y + (Owner.Height / 2) - (Me.Height / 2)))
    End Sub

    Private Sub FOknoNastroika_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next
        If Not Owner Is Nothing Then
            Owner.Enabled = True
        End If
        ' Only user-initiated closes are turned into a hide; closes for any other reason go
        ' through.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            sender.Hide()
        End If
    End Sub

    Private Sub Button_PoUmolsaniu_Click(sender As Object, e As EventArgs) Handles Button_PoUmolsaniu.Click
        On Error Resume Next
        ' These defaults only change the boxes and are not written to the INI file until Save is
        ' clicked.
        Me.Check_ProverkaObnovlenia.Checked = True
        Me.Check_SaveKoordinati.Checked = True
        Me.Check_ShowMsgOpenFolder.Checked = True
        Me.Check_ShowMsgJob.Checked = True
        MessageBox.Show("Ok", NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub Button_Save_Click(sender As Object, e As EventArgs) Handles Button_Save.Click
        On Error Resume Next
        FOknoNastroikaModulINI.SaveNastroiki()
        MessageBox.Show(Me.MSGsave.Text, NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub Button_ShowNews_Click(sender As Object, e As EventArgs) Handles Button_ShowNews.Click
        On Error Resume Next
        DLLNews.ShowFormNews()
    End Sub
End Class
