''' <summary>
''' Fills its fields from shared program values, centers itself on its owner, and hides rather than
''' closes when the user shuts it, so the same instance can be shown again.
''' </summary>
Public Class FOknoOProgramme

    Private Sub FOknoOProgramme_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next
        ' Centers on the owner: with the owner at X=100 and 800 wide, and this form 400 wide, X =
        ' 100 + 400 - 200 = 300.
        If Me.Owner IsNot Nothing Then Me.Location = New Point(Me.Owner.Location.X + Me.Owner.Width / 2 - Me.Width / 2, Me.Owner.Location.Y + Me.Owner.Height / 2 - Me.Height / 2)

        TXT_Name.Text = NamePrograma
        TXT_Versia.Text = VersionPrograma
        Text_Email.Text = EmailPrograma
        TXT_Site.Text = SaitPrograma

        If LangPrograma = "Rus" Then
            TXT_AboutRUS.Visible = True
        Else
            TXT_AboutRUS.Visible = False
        End If

    End Sub

    Private Sub FOknoOProgramme_FormClosing(Sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        If Me.Owner IsNot Nothing Then
            ' The owner is re-enabled on every close attempt, before the close reason is checked.
            Me.Owner.Enabled = True
        End If
        If e.CloseReason = CloseReason.UserClosing Then
            ' A user close is cancelled and the form hidden; other close reasons let it close.
            e.Cancel = True
            Sender.Hide()
        End If
    End Sub

    Private Sub FOknoOProgramme_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        On Error Resume Next
        If Me.Owner IsNot Nothing Then
            ' Re-centers whenever visibility changes, so the owner's current position is used.
            Me.Location = New Point(Me.Owner.Location.X + Me.Owner.Width / 2 - Me.Width / 2, Me.Owner.Location.Y + Me.Owner.Height / 2 - Me.Height / 2)
        End If
    End Sub

    Private Sub Label_Site_Click(sender As Object, e As EventArgs) Handles TXT_Site.Click
        On Error Resume Next
        ' The "open" verb hands the site text to the shell's default handler.
        ShellExecute(Me.Handle.ToInt32, "open", TXT_Site.Text, "", "", SW_SHOW)
    End Sub

End Class
