Module ModulAPI

    ''' <summary>
    ''' KeyPress filter: digits and Backspace pass, any other key becomes 0.
    ''' </summary>
    Public Function ProverkaTolkoCifra(ByVal KeyAscii As Short) As Short
        If (KeyAscii >= Asc("0") And KeyAscii <= Asc("9")) Or KeyAscii = Keys.Back Then
            Return KeyAscii
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Lets the window handle pending clicks, such as Stop, and returns whether the run is to end.
    ''' </summary>
    Public Function PrervatProverka() As Boolean
        Application.DoEvents()
        Return Prervat
    End Function

    ''' <summary>
    ''' Returns PutFile when no file is there, else the first free name "PutBezRasshirenia (N).pdf"
    ''' beside it, so that an earlier result is never overwritten.
    ''' </summary>
    Public Function ProverkaEstFileToNomer(ByVal PutFile As String, ByVal PutBezRasshirenia As String) As String
        If UnicodeNaitiFail(PutFile) = False Then Return PutFile
        Dim Rasshirenie As String = System.IO.Path.GetExtension(PutFile)
        Dim Nomer As Integer = 1
        Do While UnicodeNaitiFail(PutBezRasshirenia & " (" & Nomer & ")" & Rasshirenie)
            Nomer += 1
        Loop
        Return PutBezRasshirenia & " (" & Nomer & ")" & Rasshirenie
    End Function

End Module
