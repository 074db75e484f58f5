Imports System.Collections.Concurrent
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports AutoBookmarksPDF.DebenuPDFLibraryDLL1212
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' How a test answers the next modal dialog: its button, and text typed into it (an input box's
''' field, a file dialog's file name or a folder dialog's folder, which then presses the dialog's
''' accept button).
''' </summary>
Friend Class Answer
    Public Result As DialogResult
    Public Input As String
    Public Sub New(ByVal Result As DialogResult, Optional ByVal Input As String = Nothing)
        Me.Result = Result
        Me.Input = Input
    End Sub
End Class

''' <summary>
''' Every window of the program lives on one UI thread. Modal dialogs are answered from a queue, and
''' their texts are kept in Dialogs; an unexpected dialog is cancelled, so that no test hangs.
''' </summary>
Friend NotInheritable Class Ui
    Public Shared ReadOnly Answers As New Queue(Of Answer)
    Public Shared ReadOnly Dialogs As New List(Of String)
    Private Shared ReadOnly Work As New BlockingCollection(Of Action)
    Private Shared ReadOnly Handled As New HashSet(Of Form)
    Private Shared UiThread As Thread
    Private Shared Answerer As Windows.Forms.Timer

    Public Shared Sub Run(ByVal Body As Action)
        SyncLock Work
            If UiThread Is Nothing Then
                UiThread = New Thread(Sub()
                                          For Each Job As Action In Work.GetConsumingEnumerable()
                                              Job()
                                          Next
                                      End Sub) With {.IsBackground = True}
                UiThread.SetApartmentState(ApartmentState.STA)
                UiThread.Start()
            End If
        End SyncLock
        Dim Failure As ExceptionDispatchInfo = Nothing
        Dim Done As New ManualResetEventSlim
        Work.Add(Sub()
                     Try
                         If Answerer Is Nothing Then
                             Answerer = New Windows.Forms.Timer With {.Interval = 50}
                             AddHandler Answerer.Tick, AddressOf AnswerDialogs
                             Answerer.Start()
                         End If
                         Body()
                     Catch Ex As Exception
                         Failure = ExceptionDispatchInfo.Capture(Ex)
                     Finally
                         Done.Set()
                     End Try
                 End Sub)
        If Not Done.Wait(TimeSpan.FromSeconds(40)) Then Throw New TimeoutException("The UI thread did not finish.")
        If Failure IsNot Nothing Then Failure.Throw()
    End Sub

    Private Shared Sub AnswerDialogs(ByVal Sender As Object, ByVal E As EventArgs)
        For Each F As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not F.Modal OrElse Not F.Visible OrElse Handled.Contains(F) Then Continue For
            Handled.Add(F)
            Dim Field = F.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dialogs.Add(If(Field IsNot Nothing, CStr(Field.GetValue(F)), F.Text))
            If Answers.Count = 0 Then
                F.DialogResult = DialogResult.Cancel
                Continue For
            End If
            Dim A As Answer = Answers.Dequeue()
            If A.Input IsNot Nothing Then
                Dim FileName As ComboBox = Controls(Of ComboBox)(F).FirstOrDefault(Function(C) C.DropDownStyle <> ComboBoxStyle.DropDownList AndAlso Not C.GetType().Name.StartsWith("Dir"))
                If FileName IsNot Nothing AndAlso A.Result = DialogResult.OK Then
                    FileName.Text = A.Input
                    CType(F.AcceptButton, Button).PerformClick()
                    Continue For
                End If
                ' Mono's folder dialog: its tree knows the dialog, whose folder is set before OK.
                Dim Papki As TreeView = Controls(Of TreeView)(F).FirstOrDefault()
                If Papki IsNot Nothing AndAlso A.Result = DialogResult.OK Then
                    CType(Papki.GetType().GetField("parentDialog", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Papki), FolderBrowserDialog).SelectedPath = A.Input
                    CType(F.AcceptButton, Button).PerformClick()
                    Continue For
                End If
                For Each Box As TextBox In Controls(Of TextBox)(F)
                    Box.Text = A.Input
                Next
            End If
            F.DialogResult = A.Result
        Next
    End Sub

    Private Shared Function Controls(Of T As Control)(ByVal Parent As Control) As List(Of T)
        Dim Found As New List(Of T)
        For Each C As Control In Parent.Controls
            If TypeOf C Is T Then Found.Add(CType(C, T))
            Found.AddRange(Controls(Of T)(C))
        Next
        Return Found
    End Function
End Class

''' <summary>
''' A fresh program state for each test: its own APPDATA, no windows left over, the start's names
''' and folders set, and the dialog queue empty.
''' </summary>
Friend Module Sreda

    Public Function NovayaPapka() As String
        Dim Put As String = Path.Combine(Path.GetTempPath(), "abp-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(Put)
        Return Put
    End Function

    Public Sub Sbros()
        For Each F As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            F.Dispose()
        Next
        Global.AutoBookmarksPDF.My.MyProject.Forms.FOknoAutoBook = Nothing
        Global.AutoBookmarksPDF.My.MyProject.Forms.FOknoNastroika = Nothing
        Global.AutoBookmarksPDF.My.MyProject.Forms.FOknoOProgramme = Nothing
        Environment.SetEnvironmentVariable("APPDATA", NovayaPapka())
        SubStartPeremennie()
        ZapuskProgrammi = False
        Prervat = False
        ProvStartPDF = False
        Ui.Answers.Clear()
        Ui.Dialogs.Clear()
    End Sub

    Public Function Okno() As FOknoAutoBook
        Return Global.AutoBookmarksPDF.My.MyProject.Forms.FOknoAutoBook
    End Function

    Public Function Nastroiki() As FOknoNastroika
        Return Global.AutoBookmarksPDF.My.MyProject.Forms.FOknoNastroika
    End Function

    ''' <summary>
    ''' Starts the program, as a new process would, behind the activation check with a PDFLibrary of
    ''' its own, runs Body once the main window shows, then closes the windows as the user does.
    ''' </summary>
    Public Sub Programma(ByVal Body As Action(Of FOknoAutoBook))
        Dim Failure As ExceptionDispatchInfo = Nothing
        Dim Glavnoe As FOknoAutoBook = Okno()
        AddHandler Glavnoe.Shown, Sub()
                                      Try
                                          Body(Glavnoe)
                                      Catch Ex As Exception
                                          Failure = ExceptionDispatchInfo.Capture(Ex)
                                      Finally
                                          For Each F As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                              If F IsNot Glavnoe Then F.Close()
                                          Next
                                          Glavnoe.Close()
                                      End Try
                                  End Sub
        ZapuskProgrammi = False
        SubStartOknoAutoBook(New PDFLibrary(""))
        If Failure IsNot Nothing Then Failure.Throw()
    End Sub

    ''' <summary>
    ''' A PDF of blank pages, each as wide as the number given, with outlines ("title", page) when
    ''' asked; a title that begins with ">" goes under the outline before it.
    ''' </summary>
    Public Function SozdatPdf(ByVal Put As String, ByVal Shiriny As Integer(), ParamArray Zakladki As Object()) As String
        Using D As New PdfDocument()
            For Each W As Integer In Shiriny
                Dim P As PdfPage = D.AddPage()
                P.Width = PdfSharp.Drawing.XUnit.FromPoint(W)
                P.Height = PdfSharp.Drawing.XUnit.FromPoint(400)
            Next
            Dim Verhnyaya As PdfOutline = Nothing
            For I As Integer = 0 To Zakladki.Length - 2 Step 2
                Dim Stranica As PdfPage = D.Pages(CInt(Zakladki(I + 1)) - 1)
                If CStr(Zakladki(I)).StartsWith(">") Then
                    Verhnyaya.Outlines.Add(CStr(Zakladki(I)).Substring(1), Stranica)
                Else
                    Verhnyaya = D.Outlines.Add(CStr(Zakladki(I)), Stranica)
                End If
            Next
            Directory.CreateDirectory(Path.GetDirectoryName(Put))
            D.Save(Put)
        End Using
        Return Put
    End Function

    ''' <summary>
    ''' The page widths of a PDF, in page order.
    ''' </summary>
    Public Function Shiriny(ByVal Put As String) As String
        Using D As PdfDocument = PdfReader.Open(Put, PdfDocumentOpenMode.Import)
            Return String.Join(",", D.Pages.Cast(Of PdfPage)().Select(Function(P) CInt(P.Width.Point).ToString()))
        End Using
    End Function

    ''' <summary>
    ''' A PDF's outline tree as text: "Title@page" items separated by ";", children in braces, "~"
    ''' after an item shown collapsed, then its style [F..], colour [C..] and link [..].
    ''' </summary>
    Public Function Zakladki(ByVal Put As String) As String
        Using D As PdfDocument = PdfReader.Open(Put, PdfDocumentOpenMode.Import)
            Dim Nomera As New Dictionary(Of PdfObjectID, Integer)
            For I As Integer = 0 To D.PageCount - 1
                Nomera(D.Pages(I).Reference.ObjectID) = I + 1
            Next
            Dim Koren As PdfDictionary = D.Internals.Catalog.Elements.GetDictionary("/Outlines")
            If Koren Is Nothing Then Return ""
            Return Uroven(Koren.Elements.GetDictionary("/First"), Nomera)
        End Using
    End Function

    Private Function Uroven(ByVal Item As PdfDictionary, ByVal Nomera As Dictionary(Of PdfObjectID, Integer)) As String
        Dim Chasti As New List(Of String)
        While Item IsNot Nothing
            Dim Stranica As Integer = 0
            Dim Dest As PdfArray = Item.Elements.GetArray("/Dest")
            If Dest IsNot Nothing Then Nomera.TryGetValue(Dest.Elements.GetReference(0).ObjectID, Stranica)
            Dim Tekst As String = Item.Elements.GetString("/Title") & "@" & Stranica
            If Item.Elements.GetInteger("/Count") < 0 Then Tekst &= "~"
            If Item.Elements.ContainsKey("/F") Then Tekst &= "[F" & Item.Elements.GetInteger("/F") & "]"
            Dim Cvet As PdfArray = Item.Elements.GetArray("/C")
            If Cvet IsNot Nothing Then Tekst &= "[C" & String.Join(" ", Cvet.Elements.Select(Function(C) CType(C, PdfNumber).ToString())) & "]"
            Dim Deistvie As PdfDictionary = Item.Elements.GetDictionary("/A")
            If Deistvie IsNot Nothing Then Tekst &= "[" & Deistvie.Elements.GetString("/URI") & "]"
            Dim Deti As PdfDictionary = Item.Elements.GetDictionary("/First")
            If Deti IsNot Nothing Then Tekst &= "{" & Uroven(Deti, Nomera) & "}"
            Chasti.Add(Tekst)
            Item = Item.Elements.GetDictionary("/Next")
        End While
        Return String.Join(";", Chasti)
    End Function

    ''' <summary>
    ''' A program named Name on PATH that appends its arguments to the file it returns.
    ''' </summary>
    Public Function ZapisatVyzovy(ByVal Name As String) As String
        Dim Papka As String = NovayaPapka()
        Dim Zhurnal As String = Path.Combine(Papka, Name & ".log")
        File.WriteAllText(Path.Combine(Papka, Name), "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & Zhurnal & "'" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(Papka, Name) & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Papka & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return Zhurnal
    End Function

    ''' <summary>
    ''' Waits up to a few seconds for a file that another process writes.
    ''' </summary>
    Public Function ZhdatFail(ByVal Put As String) As String
        For I As Integer = 1 To 50
            If File.Exists(Put) AndAlso File.ReadAllText(Put) <> "" Then Return File.ReadAllText(Put)
            Thread.Sleep(100)
        Next
        Return ""
    End Function

End Module

''' <summary>
''' Serves files on 127.0.0.1 for the update check and the news.
''' </summary>
Friend Class Sait
    Implements IDisposable

    Public ReadOnly Adres As String
    Public ReadOnly Faily As New Dictionary(Of String, String)
    Private ReadOnly Listener As New HttpListener

    Public Sub New()
        Dim Port As New TcpListener(IPAddress.Loopback, 0)
        Port.Start()
        Adres = "http://127.0.0.1:" & CType(Port.LocalEndpoint, IPEndPoint).Port & "/"
        Port.Stop()
        Listener.Prefixes.Add(Adres)
        Listener.Start()
        Dim Server As New Thread(Sub()
                                     While Listener.IsListening
                                         Try
                                             Dim Context As HttpListenerContext = Listener.GetContext()
                                             Dim Tekst As String = Nothing
                                             Faily.TryGetValue(Context.Request.Url.AbsolutePath.TrimStart("/"c), Tekst)
                                             Context.Response.StatusCode = If(Tekst Is Nothing, 404, 200)
                                             Dim Bytes As Byte() = Text.Encoding.UTF8.GetBytes(If(Tekst, ""))
                                             Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
                                             Context.Response.Close()
                                         Catch
                                         End Try
                                     End While
                                 End Sub) With {.IsBackground = True}
        Server.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Listener.Close()
    End Sub
End Class
