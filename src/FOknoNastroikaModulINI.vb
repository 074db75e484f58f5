''' <summary>
''' Stores the settings dialog's check box states and the FOknoAutoBook window size in section
''' FormNastroika of FormNastroika.ini, kept in the PutPapkaSaveOpenINI folder. SaveNastroiki and
''' GetNastroikiXY create the file if it is absent and then write to it. GetNastroiki reads the
''' values back into the form instances named FOknoNastroika and FOknoAutoBook. It restores the
''' window size only when the save-coordinates box is checked after loading.
''' </summary>
Module FOknoNastroikaModulINI
    Public Sub SaveNastroiki()
        On Error Resume Next
        Dim CurINIFile As String = PutPapkaSaveOpenINI & "\FormNastroika.ini"
        Dim CurNameSection As String = "FormNastroika"

        ' The file is created before any write, so the writes that follow have a file to go into.
        If Not ModulAPIUnicode.UnicodeNaitiFail(CurINIFile) Then
            ModulAPIUnicode.UnicodeSozdatFile(CurINIFile)
        End If

        With FOknoNastroika
            UniWriteINI(CurINIFile, CurNameSection, "CheckProverkaObnovlenia", .Check_ProverkaObnovlenia.Checked)
            UniWriteINI(CurINIFile, CurNameSection, "CheckSaveKoordinati", .Check_SaveKoordinati.Checked)
            UniWriteINI(CurINIFile, CurNameSection, "CheckShowMsgOpenFolder", .Check_ShowMsgOpenFolder.Checked)
            UniWriteINI(CurINIFile, CurNameSection, "CheckShowMsgJob", .Check_ShowMsgJob.Checked)
        End With
    End Sub

    ''' <summary>
    ''' This writes the current size rather than reading it: Width is stored as NumberXForm and
    ''' Height as NumberYForm.
    ''' </summary>
    Public Sub GetNastroikiXY()
        On Error Resume Next
        Dim CurINIFile As String = PutPapkaSaveOpenINI & "\FormNastroika.ini"
        Dim CurNameSection As String = "FormNastroika"

        If Not ModulAPIUnicode.UnicodeNaitiFail(CurINIFile) Then
            ModulAPIUnicode.UnicodeSozdatFile(CurINIFile)
        End If

        With FOknoAutoBook
            UniWriteINI(CurINIFile, CurNameSection, "NumberXForm", .Width)
            UniWriteINI(CurINIFile, CurNameSection, "NumberYForm", .Height)
        End With

    End Sub

    Public Sub GetNastroiki()
        On Error Resume Next
        Dim CurINIFile As String = PutPapkaSaveOpenINI & "\FormNastroika.ini"
        Dim CurNameSection As String = "FormNastroika"

        With FOknoNastroika
            ' Each default is the box's current state as "True" or "False", so a missing key
            ' leaves the box unchanged. If a stored value cannot convert to Boolean, the error is
            ' skipped and the box keeps its state.
            .Check_ProverkaObnovlenia.Checked = UniGetINI(CurINIFile, CurNameSection, "CheckProverkaObnovlenia", CStr(.Check_ProverkaObnovlenia.Checked))
            .Check_SaveKoordinati.Checked = UniGetINI(CurINIFile, CurNameSection, "CheckSaveKoordinati", CStr(.Check_SaveKoordinati.Checked))
            .Check_ShowMsgOpenFolder.Checked = UniGetINI(CurINIFile, CurNameSection, "CheckShowMsgOpenFolder", CStr(.Check_ShowMsgOpenFolder.Checked))
            .Check_ShowMsgJob.Checked = UniGetINI(CurINIFile, CurNameSection, "CheckShowMsgJob", CStr(.Check_ShowMsgJob.Checked))

            ' This test uses the value just loaded from the file, and an absent size falls back to
            ' 1000 by 600.
            If .Check_SaveKoordinati.Checked Then
                FOknoAutoBook.Width = UniGetINI(CurINIFile, CurNameSection, "NumberXForm", "1000")
                FOknoAutoBook.Height = UniGetINI(CurINIFile, CurNameSection, "NumberYForm", "600")
            End If
        End With

    End Sub

End Module
