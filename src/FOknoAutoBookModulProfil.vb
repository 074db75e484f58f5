''' <summary>
''' Manages named settings profiles. ProfilList.ini under PutPapkaSaveOpenINI keeps the profile
''' names in section ListNameProfil, one per numeric key from 0, and the last chosen name in section
''' ProfilName. Each profile is a folder Profil\&lt;name&gt; under the same root: SubSaveProfil
''' recreates it and writes the form settings and SaveNastroiki into it, while SubGetProfil points
''' PutPapkaProfil at it and reloads them. Adding and deleting change the combo first, then rewrite
''' the whole list from the combo items. The name "Start" cannot be deleted, its folder is created
''' on demand, and it is skipped when the list is read back.
''' </summary>
Module FOknoAutoBookModulProfil

    ''' <summary>
    ''' Held False only while SubAddProfil adds the new name to the combo and sets the combo text,
    ''' then set back to True.
    ''' </summary>
    Public MoznoIzmenitProfil As Boolean = True

    Sub SubSohranitINIProfilName()
        On Error Resume Next

        Dim FilePolniiPut As String
        FilePolniiPut = PutPapkaSaveOpenINI & "\" & "ProfilList.ini"
        If UnicodeNaitiFail(FilePolniiPut) = False Then UnicodeSozdatFile(FilePolniiPut)
        Dim Razdel As String = "ProfilName"
        UniWriteINI(FilePolniiPut, Razdel, "MnuProfilCombo", FOknoAutoBook.MnuProfilCombo.Text)

    End Sub

    ''' <summary>
    ''' When no name has been stored, "Start" is passed as the default.
    ''' </summary>
    Sub SubPoluchitINIProfilName()
        On Error Resume Next

        Dim FilePolniiPut As String
        FilePolniiPut = PutPapkaSaveOpenINI & "\" & "ProfilList.ini"
        Dim Razdel As String = "ProfilName"
        FOknoAutoBook.MnuProfilCombo.Text = UniGetINI(FilePolniiPut, Razdel, "MnuProfilCombo", "Start")


    End Sub


    Public Sub SubAddProfil()
        On Error Resume Next

        Dim LastProfil As String = ""
        Dim NewProfil As String = ""
        Dim obnovit As Boolean = False

        With FOknoAutoBook

            LastProfil = .MnuProfilCombo.Text
            ' The inner loop only exits for a valid name and an empty answer leaves the sub, so
            ' this outer condition always holds once it is reached.
            Do

' Answering No to replacing an existing profile jumps back here to ask again, with the last typed
' name already filled in.
Err1:

                Do

                    NewProfil = InputBox(FOknoAutoBook.MSGInterNameProfil.Text, FOknoAutoBook.MSGSozdatProfil.Text, LastProfil)

                    If NewProfil = "" Then Exit Sub
                    LastProfil = NewProfil

                    ' Matching a name already in the combo asks whether to replace it; Yes sets
                    ' obnovit, so the name is not added a second time and only its folder is
                    ' rewritten.
                    For i = 0 To FOknoAutoBook.MnuProfilCombo.Items.Count - 1
                        If NewProfil = FOknoAutoBook.MnuProfilCombo.Items(i).ToString = True Then
                            If MessageBox.Show(FOknoAutoBook.MSGZamenitProfil.Text, NamePrograma, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then GoTo Err1
                            obnovit = True
                        End If
                    Next

                    ' These are the characters Windows forbids in folder names, and the profile
                    ' name becomes a folder name.
                    Dim Ar() As String = New String() {">", "<", "|", "?", "*", "/", "\", ":", ControlChars.Quote}
                    Dim Err As Boolean = False

                    ' For example "My|Set" gives InStr a position above 0 for "|", so Err is set
                    ' and the user is asked again.
                    For i = 0 To UBound(Ar)
                        If InStr(1, NewProfil, Ar(i)) > 0 Then Err = True
                    Next
                    ' A name of dots alone would lead out of the Profil folder.
                    If Replace(NewProfil, ".", "") = "" Then Err = True

                    If Err = True Then
                        MessageBox.Show("Error = > < | ? * / \ : "" ", NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Exit Do
                    End If

                Loop

            Loop Until Len(NewProfil) > 0

            ' Only a new name is added; the list is then rewritten as keys 0 to Count-1, so with
            ' three existing profiles the new one lands at key 3.
            If obnovit = False Then

                MoznoIzmenitProfil = False

                FOknoAutoBook.MnuProfilCombo.Items.Add(NewProfil)
                FOknoAutoBook.MnuProfilCombo.Text = NewProfil
                MoznoIzmenitProfil = True

                For i = 0 To FOknoAutoBook.MnuProfilCombo.Items.Count - 1
                    SubSohranitSpisokProfilIni(i, FOknoAutoBook.MnuProfilCombo.Items(i).ToString)
                Next
            End If
            'создаем папку с профилем
            SubSaveProfil(NewProfil)


            MessageBox.Show("Ok", NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End With

    End Sub

    Public Sub SubDeleteProfil()
        On Error Resume Next

        Dim Profil As String = ""
        Dim FilePolniiPut As String
        FilePolniiPut = PutPapkaSaveOpenINI & "\" & "ProfilList.ini"


        With FOknoAutoBook

            If MessageBox.Show(.MSGDeleteProfil.Text, NamePrograma, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

            Profil = .MnuProfilCombo.Text
            ' The Start profile is refused and GoTo Err1 skips to the end without changing
            ' anything.
            If Profil = "Start" Then
                MessageBox.Show(.MSGNoDeleteProfil.Text, NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Err1
            End If

            Dim index As Integer = 0

            index = .MnuProfilCombo.SelectedIndex

            .MnuProfilCombo.Items.RemoveAt(index)

            ' The whole section is cleared before rewriting; with four names at keys 0 to 3,
            ' deleting one rewrites keys 0 to 2, and without clearing, key 3 would keep a stale
            ' name.
            SubDeleteSectionINI(FilePolniiPut, "ListNameProfil")

            .MnuProfilCombo.SelectedIndex = 0
            .MnuProfilCombo.SelectedIndex = 0

            For i = 0 To .MnuProfilCombo.Items.Count - 1
                SubSohranitSpisokProfilIni(i, .MnuProfilCombo.Items(i).ToString)
            Next


            MessageBox.Show("Ok", NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Information)

Err1:


        End With


    End Sub

    ''' <summary>
    ''' NomerStroka becomes the key, so the Integer index passed by callers is stored as its text,
    ''' such as "2".
    ''' </summary>
    Public Sub SubSohranitSpisokProfilIni(ByVal NomerStroka As String, ByVal NameProfil As String)
        On Error Resume Next

        Dim FilePolniiPut As String
        FilePolniiPut = PutPapkaSaveOpenINI & "\" & "ProfilList.ini"
        If UnicodeNaitiFail(FilePolniiPut) = False Then UnicodeSozdatFile(FilePolniiPut)

        Dim Razdel As String = "ListNameProfil"
        UniWriteINI(FilePolniiPut, Razdel, NomerStroka, NameProfil)


    End Sub

    ''' <summary>
    ''' Reads keys 0 to 200 without stopping at a gap, so a missing key in the middle does not cut
    ''' the list short. The default "0" marks an absent key; entries equal to "0" or "Start" are not
    ''' added to the combo.
    ''' </summary>
    Public Sub PoluchitSpisokProfilIni()
        On Error Resume Next

        Dim FilesIni As String
        FilesIni = PutPapkaSaveOpenINI & "\" & "ProfilList.ini"
        Dim NameStroka As String = ""
        Dim NomerStroka As Integer = 0

        Do

            NameStroka = UniGetINI(FilesIni, "ListNameProfil", NomerStroka, "0")
            If NameStroka <> "0" And NameStroka <> "Start" Then FOknoAutoBook.MnuProfilCombo.Items.Add(NameStroka)

            NomerStroka = NomerStroka + 1
            If NomerStroka = 201 Then Exit Do

        Loop

    End Sub

    ''' <summary>
    ''' Also repoints the shared PutPapkaProfil, so later saves and loads of form settings go to
    ''' this profile. An existing folder is deleted and recreated, so no files from an older save
    ''' remain.
    ''' </summary>
    Public Sub SubSaveProfil(NameProfil As String)
        On Error Resume Next

        With FOknoAutoBook

            PutPapkaProfil = PutPapkaSaveOpenINI & "\Profil\" & NameProfil

            If UnicodeNaitiPapku(PutPapkaProfil) = True Then UnicodeDeleteFolder(PutPapkaProfil)
            UnicodeSozdatFolder(PutPapkaProfil)


            .UserNewProgressBar.Maximum = 8
            .UserNewProgressBar.Value = 0
            .UserNewProgressBar.Visible = True

            .UserNewProgressBar.Value += 1
            ' DoEvents lets the progress bar repaint between the blocking save steps.
            Application.DoEvents()
            SubSohranitNastroikiOknoAutoBook()

            .UserNewProgressBar.Value += 1
            Application.DoEvents()
            SaveNastroiki()

            .UserNewProgressBar.Value += 1
            Application.DoEvents()
            .UserNewProgressBar.Visible = False

        End With


    End Sub

    ''' <summary>
    ''' With NewStart False the progress bar keeps its current maximum and value and this load
    ''' continues counting from there; only a missing Start folder is created, and any other missing
    ''' profile stops with a message.
    ''' </summary>
    Public Sub SubGetProfil(NameProfil As String, NewStart As Boolean)
        On Error Resume Next

        With FOknoAutoBook

            PutPapkaProfil = PutPapkaSaveOpenINI & "\Profil\" & NameProfil
            If UnicodeNaitiPapku(PutPapkaProfil) = False Then
                If NameProfil = "Start" Then
                    UnicodeSozdatFolder(PutPapkaProfil)
                Else
                    MessageBox.Show("Error. Not found Profil - " & NameProfil, NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            .UserNewProgressBar.Visible = True
            If NewStart = True Then
                .UserNewProgressBar.Maximum = 8
                .UserNewProgressBar.Value = 0
            End If

            .UserNewProgressBar.Value += 1
            Application.DoEvents()
            SubPoluchitNastroikiOknoAutoBook()

            .UserNewProgressBar.Value += 1
            Application.DoEvents()
            GetNastroiki()

            .UserNewProgressBar.Value += 1
            Application.DoEvents()
            FOknoAutoBook.UserNewProgressBar.Visible = False

        End With

    End Sub


End Module
