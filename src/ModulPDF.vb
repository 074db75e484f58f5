' Finds the PDF library DLL that matches the process bitness, creates the shared PDFLib object,
' and runs the helper's activation sequence on it. PDFBit is set and ProvStartPDF becomes True
' only when the DLL is found and both activation values match. Other code can test that flag
' before using PDFLib.
Imports System.IO
Imports AutoBookmarksPDF.DebenuPDFLibraryDLL1212

Module ModulPDF

    Public PDFLib As DebenuPDFLibraryDLL1212.PDFLibrary
    Public DLLPut As String = ""
    Private DLLKDM As New kdmasppdf.Kdmasppdf

    Public Sub GetLib()
        On Error Resume Next
        Dim Nazv1 As String = ""
        Dim Nazv2 As String = ""
        Dim Versia As String = ""
        Dim DLLNAZV As String = ""
        Dim BitPDF As String = ""
        Dim Ok As Boolean = True
        Nazv1 = "DebenuPDFLibraryDLL"
        Nazv2 = "DebenuPDFLibrary64DLL"
        Versia = "1212"
        BitPDF = ""
        ' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one, which picks the DLL file
        ' name. Each branch tries three folders in order and keeps the first path that exists.
        If IntPtr.Size = 4 Then
            DLLNAZV = Nazv1 & Versia & ".DLL"
            DLLPut = "C:\Program Files\Debenu\PDF Library\DLL\" & DLLNAZV
            BitPDF = "32-bit"
            If Not File.Exists(DLLPut) Then
                ' Relative to the current working directory, which can differ from the
                ' executable's folder.
                DLLPut = Directory.GetCurrentDirectory & "\PDF Library\" & DLLNAZV
                If Not File.Exists(DLLPut) Then
                    DLLPut = "C:\Program Files (x86)\Debenu\PDF Library\DLL\" & DLLNAZV
                    If Not File.Exists(DLLPut) Then
                        MessageBox.Show("Not found - " & DLLNAZV, NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Ok = False
                    End If
                End If
            End If
        Else
            DLLNAZV = Nazv2 & Versia & ".DLL"
            DLLPut = "C:\Program Files (x86)\Debenu\PDF Library\DLL\" & DLLNAZV
            BitPDF = "64-bit"
            If Not File.Exists(DLLPut) Then
                DLLPut = Directory.GetCurrentDirectory & "\PDF Library\" & DLLNAZV
                If Not File.Exists(DLLPut) Then
                    DLLPut = "C:\Program Files\Debenu\PDF Library\DLL\" & DLLNAZV
                    If Not File.Exists(DLLPut) Then
                        MessageBox.Show("Not found - " & DLLNAZV, NamePrograma, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Ok = False
                    End If
                End If
            End If
        End If
        ' When no DLL is found, PDFLib stays unset and ProvStartPDF stays False.
        If Ok = False Then Exit Sub
        PDFLib = New PDFLibrary(DLLPut)

        '******************************************************************************************************************
        '         Активация DLL
        '************************************************************************************************************************
        Dim RegName As String = ""
        Dim RegKey As String = ""
        ' The helper is called in this order, given fixed numbers or PDFLib, before the activation
        ' values are requested.
        DLLKDM.StartDLL("Start")
        DLLKDM.GetPass(943)
        DLLKDM.SetPass(248)
        DLLKDM.GetLib(PDFLib)
        DLLKDM.SetLib(PDFLib)
        RegName = DLLKDM.Activation(5, 8, 4, 3, 7)
        ' Either mismatch exits early and leaves ProvStartPDF False, even though PDFLib has
        ' already been created.
        If RegName <> "YOUR-ACTIVATION-CODE" Then
            Exit Sub
        End If

        RegKey = DLLKDM.GetKeyActivation()
        If RegKey <> "YOUR-ACTIVATION-KEY" Then
            Exit Sub
        End If

        '*************************************************************************

        DLLKDM.GetAbout(PDFLib)
        ' Reached only after both checks pass. These two assignments mark the library as ready.
        PDFBit = BitPDF
        ProvStartPDF = True

    End Sub

End Module
