' Wraps System.IO file and folder operations behind functions that swallow every exception with On
' Error Resume Next, so callers get a value instead of an exception. Copy, move and folder copy
' report success through Err.Number. Delete file, create folder and append line return True
' whatever happens. The existence checks are reused by the folder delete and the open-in-Explorer
' helpers.
Imports System.IO

Module ModulAPIUnicode

    ''' <summary>
    ''' An invalid or inaccessible path gives False here rather than an error.
    ''' </summary>
    Public Function UnicodeNaitiFail(ByVal strFileName As String) As Boolean
        On Error Resume Next
        If File.Exists(strFileName) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub UnicodeSozdatFile(ByVal PutFail As String)
        On Error Resume Next
        ' Replaces any existing file with empty UTF-16 content; any failure is ignored.
        File.WriteAllText(PutFail, String.Empty, System.Text.Encoding.Unicode)
    End Sub

    Public Function UnicodeDeleteFile(ByVal PutFail As String) As Boolean
        On Error Resume Next
        File.Delete(PutFail)
        Return True
    End Function

    Public Function UnicodeCopyFile(ByVal PutFailOriginal As String, ByVal PutFailNew As String) As Boolean
        On Error Resume Next
        File.Copy(PutFailOriginal, PutFailNew, True)
        ' Err.Number stays 0 only if the copy succeeded. The True argument lets an existing target
        ' be overwritten.
        Return Err.Number = 0
    End Function
    Public Function UnicodeMoveFile(ByVal PutFailOriginal As String, ByVal PutFailNew As String) As Boolean
        On Error Resume Next
        ' File.Move fails if the target exists, and then False is returned.
        File.Move(PutFailOriginal, PutFailNew)
        Return Err.Number = 0
    End Function

    Public Function UnicodeNaitiPapku(ByVal strPathName As String) As Boolean
        On Error Resume Next
        If Directory.Exists(strPathName) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function UnicodeSozdatFolder(ByVal PutFolder As String) As Boolean
        On Error Resume Next
        ' CreateDirectory also creates any missing parent folders and does nothing if the folder
        ' already exists.
        Directory.CreateDirectory(PutFolder)
        Return True
    End Function

    Public Function UnicodeDeleteFolder(ByVal PutFolder As String) As Boolean
        On Error Resume Next
        If UnicodeNaitiPapku(PutFolder) = True Then
            ' The recursive delete removes all contents. False means only that the folder was not
            ' found.
            Directory.Delete(PutFolder, True)
            Return True
        End If
        Return False
    End Function

    Public Function UnicodeCopyFolder(ByVal PutFailOriginal As String, ByVal PutFailNew As String) As Boolean
        On Error Resume Next
        ' Without an overwrite argument, an existing file in the target makes CopyDirectory throw,
        ' and the function then returns False.
        My.Computer.FileSystem.CopyDirectory(PutFailOriginal, PutFailNew)
        Return Err.Number = 0
    End Function

    Public Function UnicodeCountFileAllFolder(ByVal strPathName As String, ByVal type As String) As Integer
        On Error Resume Next
        If Directory.Exists(strPathName) Then
            ' type is a search pattern such as "*.pdf". AllDirectories makes the count cover every
            ' subfolder; a missing folder gives 0.
            Dim fileList As String() = Directory.GetFiles(strPathName, type, SearchOption.AllDirectories)
            Return fileList.Length
        Else
            Return 0
        End If
    End Function

    Public Function UnicodeAddStringToFileUTF8(ByVal PutFail As String, ByVal NewString As String) As Boolean
        On Error Resume Next
        ' AppendText creates the file if needed and writes UTF-8; WriteLine adds a line break
        ' after the text.
        Using sw As StreamWriter = File.AppendText(PutFail)
            sw.WriteLine(NewString)
        End Using
        Return True
    End Function

    Public Function UnicodeSizeFile(ByVal PutFail As String) As Integer
        On Error Resume Next
        Dim fi As New FileInfo(PutFail)
        ' If the file is missing, Length throws, the Return is skipped, and the function ends with
        ' its default of 0.
        Return fi.Length
    End Function

    Public Sub UnicodeOpenFileFolder(ByVal PutFail As String)
        On Error Resume Next
        If UnicodeNaitiFail(PutFail) = True Then
            ' The "/select," switch makes Explorer open the containing folder with this file
            ' highlighted.
            Process.Start("explorer", "/select, " & PutFail)
        End If
    End Sub

End Module
