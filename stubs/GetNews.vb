' Stand-in for the maker's news DLL (kdmnews.GetNews). The site publishes news.txt, UTF-8, each
' item opened by a line "## N" (N a whole number, higher for newer items) and followed by its
' text. Items not read yet are shown, and News.txt in the program's folder keeps the highest
' number read, then the text last shown, for Settings -> Show news.
Imports System.IO

Namespace kdmnews

    Public Class GetNews

        Private Folder As String = ""
        Private Title As String = ""
        Private ButtonText As String = ""

        Public Sub ReaderGetNewsAll(ByVal PapkaINI As String, ByVal Owner As Form, ByVal TitleNews As String, ByVal Site As String,
                                    ByVal Trin As String, ByVal ProvDati As Integer, ByVal MsgRead As String)
            Folder = PapkaINI
            Title = TitleNews
            ButtonText = MsgRead
            Dim Published As String = ReadSiteText(New Uri(New Uri(Site), "news.txt").ToString())
            If Published Is Nothing Then Exit Sub

            Dim LastRead As Integer = 0, Dummy As String = ""
            ReadState(LastRead, Dummy)
            Dim Newest As Integer = LastRead
            Dim Shown As New Text.StringBuilder
            Dim Number As Integer = -1
            For Each Line As String In Published.Replace(vbCr, "").Split(CChar(vbLf))
                If Line.StartsWith("## ") Then
                    If Not Integer.TryParse(Line.Substring(3).Trim(), Number) Then Number = -1
                    If Number > LastRead Then Shown.AppendLine().Append(Line.Substring(3).Trim()).AppendLine(":")
                    Newest = Math.Max(Newest, Number)
                ElseIf Number > LastRead Then
                    Shown.AppendLine(Line)
                End If
            Next
            If Newest = LastRead Then Exit Sub

            File.WriteAllText(Path.Combine(Folder, "News.txt"), Newest & vbLf & Shown.ToString().Trim(), Text.Encoding.UTF8)
            ' At the start the news show once the program's window is up, so that they are seen over it.
            If Owner.Handle <> IntPtr.Zero Then Owner.BeginInvoke(New MethodInvoker(AddressOf ShowFormNews))
        End Sub

        Public Sub ShowFormNews()
            Dim LastRead As Integer = 0, Shown As String = ""
            ReadState(LastRead, Shown)
            Dim Okno As New Form With {.Text = Title, .Width = 480, .Height = 360, .StartPosition = FormStartPosition.CenterScreen}
            Dim Tekst As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill, .Text = Shown.Replace(vbLf, vbCrLf)}
            Dim Knopka As New Button With {.Text = If(ButtonText = "", "OK", ButtonText), .Dock = DockStyle.Bottom, .Height = 30}
            AddHandler Knopka.Click, Sub() Okno.Close()
            Okno.Controls.Add(Tekst)
            Okno.Controls.Add(Knopka)
            Okno.Show()
        End Sub

        Private Sub ReadState(ByRef LastRead As Integer, ByRef Shown As String)
            Dim Put As String = Path.Combine(Folder, "News.txt")
            If Not File.Exists(Put) Then Exit Sub
            Dim Soderzhimoe As String = File.ReadAllText(Put, Text.Encoding.UTF8)
            Dim Konec As Integer = Soderzhimoe.IndexOf(vbLf)
            If Konec < 0 Then Konec = Soderzhimoe.Length
            Integer.TryParse(Soderzhimoe.Substring(0, Konec), LastRead)
            If Konec < Soderzhimoe.Length Then Shown = Soderzhimoe.Substring(Konec + 1)
        End Sub

    End Class

End Namespace
