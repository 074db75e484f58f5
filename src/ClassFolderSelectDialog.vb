''' <summary>
''' Folder selection for the menu Folder and the save folder button: ShowOne gives .FileName ("" on
''' Cancel), ShowMultiple gives .FileNames (empty on Cancel).
''' </summary>
Public Class ClassFolderSelectDialog

    Public FileName As String = ""
    Public FileNames As String() = New String() {}

    Public Shared Function ShowOne(ByVal OwnerHandle As IntPtr, ByVal StartFolder As String, ByVal Title As String) As ClassFolderSelectDialog
        Dim Rezultat As New ClassFolderSelectDialog
        Using Dialog As New FolderBrowserDialog
            Dialog.Description = Title
            Dialog.SelectedPath = StartFolder
            If Dialog.ShowDialog(Control.FromHandle(OwnerHandle)) = DialogResult.OK AndAlso Dialog.SelectedPath <> "" Then
                Rezultat.FileName = Dialog.SelectedPath
                Rezultat.FileNames = New String() {Dialog.SelectedPath}
            End If
        End Using
        Return Rezultat
    End Function

    Public Shared Function ShowMultiple(ByVal OwnerHandle As IntPtr, ByVal StartFolder As String, ByVal Title As String) As ClassFolderSelectDialog
        Return ShowOne(OwnerHandle, StartFolder, Title)
    End Function

End Class
