''' <summary>
''' Copies the save-destination choice from the FOknoAutoBook form into the shared ParamSaveAs,
''' mapping the checked option to SaveKuda 1, 2 or 3 and taking both folder texts.
''' </summary>
Module FOknoAutoBookModul

    Structure ParSaveAs
        Dim SaveKuda As Integer
        Dim FolderSaveKuda As String
        Dim SubFolderSaveKuda As String


    End Structure

    Public ParamSaveAs As ParSaveAs


    Sub SubGetParamSaveAs()
        On Error Resume Next

        With FOknoAutoBook
            ' If none of the three options is checked, SaveKuda keeps its earlier value.
            If .Option_SaveVozle.Checked = True Then ParamSaveAs.SaveKuda = 1
            If .Option_SaveFolder.Checked = True Then ParamSaveAs.SaveKuda = 2
            If .Option_SaveSubFolder.Checked = True Then ParamSaveAs.SaveKuda = 3

            ParamSaveAs.FolderSaveKuda = .Text_SaveFolder.Text
            ParamSaveAs.SubFolderSaveKuda = FOknoAutoBook.Text_SaveSubFolder.Text


        End With

    End Sub


End Module
