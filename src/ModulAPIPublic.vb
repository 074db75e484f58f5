' Holds program-wide state that the other modules share: Win32 declarations, the news and update
' helper objects, startup and PDF-ready flags, program identity strings, and two arrays of
' records. ModulDLL reads ZapuskProgrammi, NamePrograma, SaitPrograma, PutFileVersionSite and
' NomerVersionPrograma when it calls the helpers. ModulINIPublic builds the settings folder from
' NamePapkaINISaveOpen. ModulPDF sets PDFBit and ProvStartPDF once the PDF library has loaded.
Imports System.Convert
Imports AutoBookmarksPDF.DebenuPDFLibraryDLL1212

Module ModulAPIPublic

    Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Int32, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    ''' <summary>
    ''' Compares strings so that digit runs are ordered by numeric value, which puts "2" before
    ''' "10". It returns a negative, zero or positive result.
    ''' </summary>
    Declare Unicode Function StrCmpLogicalW Lib "shlwapi.dll" (ByVal s1 As String, ByVal s2 As String) As Integer
    ''' <summary>
    ''' Bound to the ANSI entry point, so the strings are passed in the system code page.
    ''' </summary>
    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Int32, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Int32) As Int32
    Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Int32)
    Declare Function SetParent Lib "user32" (ByVal hWndChild As Int32, ByVal hWndNewParent As Int32) As Int32

    Public DLLNews As New kdmnews.GetNews
    Public DLLUpdate As New kdmupdate.GetUpdate

    ''' <summary>
    ''' StartNews and StartUpdate check this flag. While it is False, both return without calling
    ''' their helpers.
    ''' </summary>
    Public ZapuskProgrammi As Boolean = False
    Public ExitProgram As Boolean = False
    ''' <summary>
    ''' GetLib sets this to True only after the DLL loads and both activation checks match.
    ''' </summary>
    Public ProvStartPDF As Boolean = False
    Public ActivLang As String = ""
    Public PDFBit As String
    Public LangPrograma As String
    Public NamePrograma As String
    Public SaitPrograma As String
    Public EmailPrograma As String
    Public VersionPrograma As String
    Public NomerVersionPrograma As String
    Public PutFileVersionSite As String
    Public NamePapkaINISaveOpen As String

    Public Prervat As Boolean
    Public Const SW_SHOW = 5
    Public RazdelitelTochZapiat As Boolean = False
    Public PolnVer As Boolean = True

    ''' <summary>
    ''' Each TOutline holds one bookmark's data: title, page, destination rectangle and zoom, RGB
    ''' color, italic and bold flags, JavaScript, file or web action, a Parent integer and the page
    ''' height.
    ''' </summary>
    Public Outlines() As TOutline
    Public Structure TOutline
        Public Title As String
        Public Page As Integer
        Public Dest As Integer
        Public DestPage As Integer
        Public DestType As Integer
        Public Left As Double
        Public Top As Double
        Public Right As Double
        Public Bottom As Double
        Public Zoom As Double
        Public ColorRed As Double
        Public ColorGreen As Double
        Public ColorBlue As Double
        Public StyleItalic As Integer
        Public StyleBold As Integer
        Public JavaScript As String
        Public OpenFile As String
        Public WebLink As String
        Public Parent As Integer
        Public PageHeight As Double
    End Structure

    ''' <summary>
    ''' Each DLNode holds one tree entry: a root flag, a file flag stored as Integer, the full path,
    ''' the name and the parent folder's name.
    ''' </summary>
    Public DerevoListNode() As DLNode
    Public Structure DLNode
        Public IsKoren As Boolean
        Public IsFile As Integer
        Public FullPut As String
        Public Name As String
        Public NameRoditelFolder As String
    End Structure

End Module
