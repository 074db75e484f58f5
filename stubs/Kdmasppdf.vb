' Stand-in for the maker's activation DLL of the PDF library (kdmasppdf.Kdmasppdf), which asks a
' licence server. It cannot be had here, so this stand-in always refuses: Activation and
' GetKeyActivation never give the code and key that GetLib expects.
Imports AutoBookmarksPDF.DebenuPDFLibraryDLL1212

Namespace kdmasppdf

    Public Class Kdmasppdf

        Public Sub StartDLL(ByVal Start As String)
        End Sub

        Public Sub GetPass(ByVal Pass As Integer)
        End Sub

        Public Sub SetPass(ByVal Pass As Integer)
        End Sub

        Public Sub GetLib(ByVal Library As PDFLibrary)
        End Sub

        Public Sub SetLib(ByVal Library As PDFLibrary)
        End Sub

        Public Function Activation(ByVal A As Integer, ByVal B As Integer, ByVal C As Integer, ByVal D As Integer, ByVal E As Integer) As String
            Return ""
        End Function

        Public Function GetKeyActivation() As String
            Return ""
        End Function

        Public Sub GetAbout(ByVal Library As PDFLibrary)
        End Sub

    End Class

End Namespace
