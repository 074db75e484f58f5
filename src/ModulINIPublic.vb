' Reads and writes INI settings through the Unicode Win32 profile functions, and sets up the
' per-user folder for the settings file. Values are flattened to one line before writing and read
' back through a fixed 4096-character buffer. Passing Nothing as the key deletes a whole section;
' passing Nothing as the value deletes a single key. PutiFailovSohranenia must run after
' NamePapkaINISaveOpen is set and before any code uses PutPapkaSaveOpenINI.
Imports System.Runtime.InteropServices

Module ModulINIPublic

    Private Declare Unicode Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringW" _
        (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" _
        (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Public PutPapkaProfil As String

    Public Sub UniWriteINI(ByVal iniFileName As String, ByVal Section As String, ByVal ParamName As String, ByVal ParamVal As String)
        On Error Resume Next
        Dim sINIFile As String, sSection As String, sKey As String, sValue As String, x As Integer
        sINIFile = iniFileName
        sSection = Section
        sKey = ParamName
        sValue = ParamVal
        ' INI values are single-line, so CR and LF each become a space. For example, "a" & vbCrLf
        ' & "b" is stored as "a  b".
        sValue = Replace(sValue, vbCr, " ")
        sValue = Replace(sValue, vbLf, " ")
        x = WritePrivateProfileString(sSection, sKey, sValue, sINIFile)
    End Sub

    Public Function UniGetINI(ByVal IniFileName As String, ByVal Section As String, ByVal ParamName As String, ByVal ParamDefault As String) As String
        On Error Resume Next
        Dim sINIFile As String, sSection As String, sKey As String, sDefValue As String
        Dim sValue As String
        sINIFile = IniFileName
        sSection = Section
        sKey = ParamName
        sDefValue = ParamDefault
        ' Longer values come back truncated to the buffer size minus the terminating null.
        sValue = Space(4096)
        Dim l As Long
        l = GetPrivateProfileString(sSection, sKey, sDefValue, sValue, Len(sValue), sINIFile)
        ' The API returns the number of characters copied, not counting the null, so Left$ removes
        ' the padding spaces.
        UniGetINI = Left$(sValue, l)
    End Function

    Sub SubDeleteSectionINI(ByVal NameFileINI As String, ByVal NameSection As String)
        'удалить секцию из ини
        On Error Resume Next
        Dim sINIFile As String, sSection As String, sKey As String, sDefValue As String, s As String, Z As Integer
        sINIFile = NameFileINI
        sKey = Nothing
        sSection = NameSection
        sDefValue = ""
        ' A Nothing key tells the API to delete the whole section; the value is then ignored.
        Z = WritePrivateProfileString(sSection, sKey, sDefValue, sINIFile)
    End Sub

    Private Sub SubDeleteKeyINI(ByRef sINIFile As String, ByRef sSection As String, ByRef sKey As String)
        On Error Resume Next
        Dim sDefValue As String = Nothing
        Dim Z As Integer
        ' A Nothing value deletes only this key and leaves the rest of the section.
        Z = WritePrivateProfileString(sSection, sKey, sDefValue, sINIFile)
    End Sub

    Public Function SubSozdatFileUnicodeINI(ByVal PolniPutFile As String) As Boolean
        On Error Resume Next
        ' An existing file is left untouched; only a missing one is created, empty and in UTF-16.
        If Not System.IO.File.Exists(PolniPutFile) Then
            System.IO.File.WriteAllText(PolniPutFile, "", System.Text.Encoding.Unicode)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Declared without a type, so it is an Object. It holds the folder path built below.
    ''' </summary>
    Public PutPapkaSaveOpenINI
    Public Function PutiFailovSohranenia() As Boolean
        On Error Resume Next
        PutPapkaSaveOpenINI = Environ("APPDATA") & "\" & NamePapkaINISaveOpen
        If Not System.IO.Directory.Exists(PutPapkaSaveOpenINI) Then
            System.IO.Directory.CreateDirectory(PutPapkaSaveOpenINI)
        End If
        ' Errors from the steps above are skipped but still recorded in Err.Number, which is
        ' checked here. The function returns True either way.
        If Err.Number <> 0 Then
            MessageBox.Show("Error INI file 159753", NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Return True
    End Function

End Module
