' Stand-in for the Debenu PDF Library 12.12 (DebenuPDFLibraryDLL1212.PDFLibrary), a commercial
' Windows DLL that cannot be had here. It offers only the members that the program calls and hands
' the PDF work to PDFsharp 6.2.4 (MIT). Outlines are kept in a model of their own while a document
' is open and are written into the PDF by SaveToFile.
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.Advanced
Imports PdfSharp.Pdf.IO

Namespace AutoBookmarksPDF.DebenuPDFLibraryDLL1212

    Public Class PDFLibrary

        Private Class Outline
            Public ID As Integer
            Public Title As String = ""
            Public Page As Integer
            ' 0 no destination, 1 XYZ, 2 Fit, 3 FitH, 4 FitV, 5 FitR, 6 FitB, 7 FitBH, 8 FitBV.
            Public DestType As Integer
            ' 1 left, 2 top, 3 right, 4 bottom, 5 zoom.
            Public DestValues(5) As Double
            Public Color(2) As Double
            ' 1 italic, 2 bold.
            Public Style As Integer
            Public JavaScript As String = ""
            Public OpenFile As String = ""
            Public WebLink As String = ""
            Public Closed As Boolean
            Public Parent As Outline
            Public Children As New List(Of Outline)
        End Class

        Private Class Document
            Public Pdf As PdfDocument
            Public Bytes As Byte()
            Public SelectedPage As Integer = 1
            Public Roots As New List(Of Outline)
            ' Loaded outlines depth-first, then new ones in the order they are made.
            Public Index As New List(Of Outline)
            Public Groups As New Dictionary(Of Integer, PdfItem)
        End Class

        Private Shared ReadOnly DestNames As String() = {"", "/XYZ", "/Fit", "/FitH", "/FitV", "/FitR", "/FitB", "/FitBH", "/FitBV"}

        Private ReadOnly Documents As New Dictionary(Of Integer, Document)
        Private Selected As Integer
        Private NextID As Integer = 1
        Private ErrorCode As Integer

        ''' <summary>
        ''' LibraryPath is the library file that the program found; the work is done in managed code.
        ''' </summary>
        Public Sub New(ByVal LibraryPath As String)
        End Sub

        Private Function NewID() As Integer
            NextID += 1
            Return NextID
        End Function

        Private Function Doc() As Document
            Dim D As Document = Nothing
            Documents.TryGetValue(Selected, D)
            Return D
        End Function

        Private Function Find(ByVal OutlineID As Integer) As Outline
            Dim D As Document = Doc()
            If D Is Nothing Then Return Nothing
            Return D.Index.Find(Function(O) O.ID = OutlineID)
        End Function

        Private Function Siblings(ByVal D As Document, ByVal O As Outline) As List(Of Outline)
            If O.Parent Is Nothing Then Return D.Roots
            Return O.Parent.Children
        End Function

        Public Function LastErrorCode() As Integer
            Return ErrorCode
        End Function

        '------------------------------------------ Documents ------------------------------------------

        Public Function LoadFromFile(ByVal FileName As String, ByVal Password As String) As Integer
            Dim D As New Document
            Try
                D.Bytes = File.ReadAllBytes(FileName)
            Catch
                ErrorCode = 1
                Return 0
            End Try
            Try
                D.Pdf = PdfReader.Open(New MemoryStream(D.Bytes), Password, PdfDocumentOpenMode.Modify)
                ReadOutlines(D)
            Catch
                ErrorCode = 3
                Return 0
            End Try
            ' NewID raises NextID, which starts at 1, before returning it, so the first document
            ' loaded gets ID 2. This returns the document's ID on success, whereas the library's
            ' LoadFromFile returns 1 and leaves the ID to SelectedDocument.
            Dim ID As Integer = NewID()
            Documents(ID) = D
            Selected = ID
            ErrorCode = 0
            Return ID
        End Function

        Public Function SelectedDocument() As Integer
            Return Selected
        End Function

        Public Function SelectDocument(ByVal DocumentID As Integer) As Integer
            If Not Documents.ContainsKey(DocumentID) Then Return 0
            Selected = DocumentID
            Return 1
        End Function

        Public Function RemoveDocument(ByVal DocumentID As Integer) As Integer
            If Not Documents.Remove(DocumentID) Then Return 0
            If Selected = DocumentID Then Selected = If(Documents.Count > 0, Documents.Keys.Last(), 0)
            Return 1
        End Function

        Public Function SaveToFile(ByVal FileName As String) As Integer
            Dim D As Document = Doc()
            If D Is Nothing Then Return 0
            Try
                WriteOutlines(D)
                Using Stream As New FileStream(FileName, FileMode.Create)
                    D.Pdf.Save(Stream, False)
                End Using
                Return 1
            Catch
                ErrorCode = 4
                Return 0
            End Try
        End Function

        '-------------------------------------------- Pages --------------------------------------------

        Public Function PageCount() As Integer
            Dim D As Document = Doc()
            If D Is Nothing Then Return 0
            Return D.Pdf.PageCount
        End Function

        Public Function SelectPage(ByVal PageNumber As Integer) As Integer
            Dim D As Document = Doc()
            If D Is Nothing OrElse PageNumber < 1 OrElse PageNumber > D.Pdf.PageCount Then Return 0
            D.SelectedPage = PageNumber
            Return 1
        End Function

        Public Function PageHeight() As Double
            Dim D As Document = Doc()
            If D Is Nothing OrElse D.Pdf.PageCount = 0 Then Return 0
            Return D.Pdf.Pages(D.SelectedPage - 1).MediaBox.Height
        End Function

        ''' <summary>
        ''' Moves the origin of the selected page to the bottom left corner of its media box and takes
        ''' its rotation into the content, so that it shows as before with rotation 0.
        ''' </summary>
        Public Function NormalizePage(ByVal NormalizeOptions As Integer) As Integer
            Dim D As Document = Doc()
            If D Is Nothing OrElse D.Pdf.PageCount = 0 Then Return 0
            Dim Page As PdfPage = D.Pdf.Pages(D.SelectedPage - 1)
            Dim Box As PdfRectangle = Page.MediaBox
            Dim Rotate As Integer = ((Page.Elements.GetInteger("/Rotate") Mod 360) + 360) Mod 360
            If Rotate = 0 AndAlso Box.X1 = 0 AndAlso Box.Y1 = 0 Then Return 1
            Dim W As Double = Box.Width, H As Double = Box.Height
            Dim M As XMatrix
            Select Case Rotate
                Case 90 : M = New XMatrix(0, -1, 1, 0, -Box.Y1, W + Box.X1)
                Case 180 : M = New XMatrix(-1, 0, 0, -1, W + Box.X1, H + Box.Y1)
                Case 270 : M = New XMatrix(0, 1, -1, 0, H + Box.Y1, -Box.X1)
                Case Else : M = New XMatrix(1, 0, 0, 1, -Box.X1, -Box.Y1)
            End Select
            Dim Culture = Globalization.CultureInfo.InvariantCulture
            Dim Cm As String = String.Format(Culture, "q {0} {1} {2} {3} {4} {5} cm" & vbLf, M.M11, M.M12, M.M21, M.M22, M.OffsetX, M.OffsetY)
            Page.Contents.PrependContent().CreateStream(Text.Encoding.ASCII.GetBytes(Cm))
            Page.Contents.AppendContent().CreateStream(Text.Encoding.ASCII.GetBytes(vbLf & "Q" & vbLf))
            For Each Key As String In {"/MediaBox", "/CropBox", "/BleedBox", "/TrimBox", "/ArtBox"}
                If Page.Elements.ContainsKey(Key) Then Page.Elements(Key) = MapRectangle(Page.Elements.GetRectangle(Key), M)
            Next
            If Page.HasAnnotations Then
                For I As Integer = 0 To Page.Annotations.Count - 1
                    Dim Annot As PdfDictionary = Page.Annotations(I)
                    If Annot.Elements.ContainsKey("/Rect") Then Annot.Elements("/Rect") = MapRectangle(Annot.Elements.GetRectangle("/Rect"), M)
                Next
            End If
            Page.Elements.Remove("/Rotate")
            Return 1
        End Function

        Private Shared Function MapRectangle(ByVal R As PdfRectangle, ByVal M As XMatrix) As PdfRectangle
            Dim P1 As XPoint = M.Transform(New XPoint(R.X1, R.Y1))
            Dim P2 As XPoint = M.Transform(New XPoint(R.X2, R.Y2))
            Return New PdfRectangle(New XPoint(Math.Min(P1.X, P2.X), Math.Min(P1.Y, P2.Y)), New XPoint(Math.Max(P1.X, P2.X), Math.Max(P1.Y, P2.Y)))
        End Function

        ''' <summary>
        ''' Appends the pages of the ranges ("1-3,5") of the source document to the selected one.
        ''' </summary>
        Public Function CopyPageRanges(ByVal SourceDocumentID As Integer, ByVal RangeList As String) As Integer
            Dim D As Document = Doc()
            Dim Source As Document = Nothing
            If D Is Nothing OrElse Not Documents.TryGetValue(SourceDocumentID, Source) Then Return 0
            Try
                Dim Import As PdfDocument = PdfReader.Open(New MemoryStream(Source.Bytes), PdfDocumentOpenMode.Import)
                For Each Range As String In RangeList.Split(","c)
                    Dim Ends As String() = Range.Split("-"c)
                    Dim First As Integer = CInt(Ends(0).Trim())
                    Dim Last As Integer = CInt(Ends(Ends.Length - 1).Trim())
                    For N As Integer = First To Last
                        If N >= 1 AndAlso N <= Import.PageCount Then D.Pdf.AddPage(Import.Pages(N - 1))
                    Next
                Next
                Return 1
            Catch
                ErrorCode = 5
                Return 0
            End Try
        End Function

        '---------------------------------- Optional content (layers) ----------------------------------

        Private Function GroupArray(ByVal D As Document) As PdfArray
            Dim Properties As PdfDictionary = D.Pdf.Internals.Catalog.Elements.GetDictionary("/OCProperties")
            If Properties Is Nothing Then Return Nothing
            Return Properties.Elements.GetArray("/OCGs")
        End Function

        Public Function OptionalContentGroupCount() As Integer
            Dim D As Document = Doc()
            If D Is Nothing Then Return 0
            Dim Groups As PdfArray = GroupArray(D)
            If Groups Is Nothing Then Return 0
            Return Groups.Elements.Count
        End Function

        Public Function GetOptionalContentGroupID(ByVal Index As Integer) As Integer
            Dim D As Document = Doc()
            If D Is Nothing OrElse Index < 1 OrElse Index > OptionalContentGroupCount() Then Return 0
            Dim Item As PdfItem = GroupArray(D).Elements(Index - 1)
            For Each Pair In D.Groups
                If SameObject(Pair.Value, Item) Then Return Pair.Key
            Next
            Dim ID As Integer = NewID()
            D.Groups(ID) = Item
            Return ID
        End Function

        ''' <summary>
        ''' Takes the group out of the document's optional content, so that what it held always shows.
        ''' </summary>
        Public Function DeleteOptionalContentGroup(ByVal OptionalContentGroupID As Integer) As Integer
            Dim D As Document = Doc()
            Dim Item As PdfItem = Nothing
            If D Is Nothing OrElse Not D.Groups.TryGetValue(OptionalContentGroupID, Item) Then Return 0
            D.Groups.Remove(OptionalContentGroupID)
            Dim Catalog As PdfDictionary = D.Pdf.Internals.Catalog
            Dim Properties As PdfDictionary = Catalog.Elements.GetDictionary("/OCProperties")
            If Properties Is Nothing Then Return 0
            RemoveFromArrays(Properties, Item, 0)
            Dim Groups As PdfArray = Properties.Elements.GetArray("/OCGs")
            If Groups Is Nothing OrElse Groups.Elements.Count = 0 Then Catalog.Elements.Remove("/OCProperties")
            Return 1
        End Function

        Private Shared Sub RemoveFromArrays(ByVal Container As PdfItem, ByVal Item As PdfItem, ByVal Depth As Integer)
            If Depth > 8 Then Exit Sub
            Container = Deref(Container)
            If TypeOf Container Is PdfArray Then
                Dim Elements As PdfArray.ArrayElements = CType(Container, PdfArray).Elements
                For I As Integer = Elements.Count - 1 To 0 Step -1
                    If SameObject(Elements(I), Item) Then
                        Elements.RemoveAt(I)
                    Else
                        RemoveFromArrays(Elements(I), Item, Depth + 1)
                    End If
                Next
            ElseIf TypeOf Container Is PdfDictionary AndAlso Depth < 3 Then
                For Each Key As String In CType(Container, PdfDictionary).Elements.Keys.ToArray()
                    RemoveFromArrays(CType(Container, PdfDictionary).Elements(Key), Item, Depth + 1)
                Next
            End If
        End Sub

        Private Shared Function Deref(ByVal Item As PdfItem) As PdfItem
            If TypeOf Item Is PdfReference Then Return CType(Item, PdfReference).Value
            Return Item
        End Function

        Private Shared Function SameObject(ByVal A As PdfItem, ByVal B As PdfItem) As Boolean
            Return A IsNot Nothing AndAlso Deref(A) Is Deref(B)
        End Function

        '------------------------------------------ Outlines -------------------------------------------

        Public Function OutlineCount() As Integer
            Dim D As Document = Doc()
            If D Is Nothing Then Return 0
            Return D.Index.Count
        End Function

        Public Function GetOutlineID(ByVal Index As Integer) As Integer
            Dim D As Document = Doc()
            If D Is Nothing OrElse Index < 1 OrElse Index > D.Index.Count Then Return 0
            Return D.Index(Index - 1).ID
        End Function

        Public Function NewOutline(ByVal ParentOutline As Integer, ByVal Title As String, ByVal DestPage As Integer, ByVal DestPosition As Double) As Integer
            Dim D As Document = Doc()
            If D Is Nothing Then Return 0
            Dim O As New Outline With {.ID = NewID(), .Title = Title, .Page = DestPage, .DestType = 1}
            O.DestValues(2) = DestPosition
            If ParentOutline <> 0 Then
                O.Parent = Find(ParentOutline)
                If O.Parent Is Nothing Then Return 0
            End If
            Siblings(D, O).Add(O)
            D.Index.Add(O)
            Return O.ID
        End Function

        Public Function RemoveOutline(ByVal OutlineID As Integer) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing Then Return 0
            Dim D As Document = Doc()
            Siblings(D, O).Remove(O)
            RemoveFromIndex(D, O)
            Return 1
        End Function

        Private Shared Sub RemoveFromIndex(ByVal D As Document, ByVal O As Outline)
            D.Index.Remove(O)
            For Each Child As Outline In O.Children
                RemoveFromIndex(D, Child)
            Next
        End Sub

        ''' <summary>
        ''' Puts the outline right after the target, under the target's parent. Refused when the target
        ''' lies inside the moved outline.
        ''' </summary>
        Public Function MoveOutlineAfter(ByVal OutlineID As Integer, ByVal SiblingID As Integer) As Integer
            Dim O As Outline = Find(OutlineID)
            Dim Target As Outline = Find(SiblingID)
            If O Is Nothing OrElse Target Is Nothing Then Return 0
            Dim P As Outline = Target
            While P IsNot Nothing
                If P Is O Then Return 0
                P = P.Parent
            End While
            Dim D As Document = Doc()
            Siblings(D, O).Remove(O)
            O.Parent = Target.Parent
            Dim List As List(Of Outline) = Siblings(D, Target)
            List.Insert(List.IndexOf(Target) + 1, O)
            Return 1
        End Function

        Public Function GetFirstOutline() As Integer
            Dim D As Document = Doc()
            If D Is Nothing OrElse D.Roots.Count = 0 Then Return 0
            Return D.Roots(0).ID
        End Function

        Public Function GetFirstChildOutline(ByVal OutlineID As Integer) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing OrElse O.Children.Count = 0 Then Return 0
            Return O.Children(0).ID
        End Function

        Public Function GetNextOutline(ByVal OutlineID As Integer) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing Then Return 0
            Dim List As List(Of Outline) = Siblings(Doc(), O)
            Dim I As Integer = List.IndexOf(O)
            If I + 1 >= List.Count Then Return 0
            Return List(I + 1).ID
        End Function

        Public Function GetParentOutline(ByVal OutlineID As Integer) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing OrElse O.Parent Is Nothing Then Return 0
            Return O.Parent.ID
        End Function

        Public Function CompareOutlines(ByVal FirstOutlineID As Integer, ByVal SecondOutlineID As Integer) As Integer
            If FirstOutlineID = SecondOutlineID AndAlso Find(FirstOutlineID) IsNot Nothing Then Return 1
            Return 0
        End Function

        Public Function CloseOutline(ByVal OutlineID As Integer) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing Then Return 0
            O.Closed = True
            Return 1
        End Function

        Public Function OutlineTitle(ByVal OutlineID As Integer) As String
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing Then Return ""
            Return O.Title
        End Function

        Public Function GetOutlinePage(ByVal OutlineID As Integer) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing Then Return 0
            Return O.Page
        End Function

        ''' <summary>
        ''' 0 when the outline has no explicit destination, else the ID of its destination.
        ''' </summary>
        Public Function GetOutlineDest(ByVal OutlineID As Integer) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing OrElse O.DestType = 0 Then Return 0
            Return O.ID
        End Function

        Public Function GetDestPage(ByVal DestID As Integer) As Integer
            Return GetOutlinePage(DestID)
        End Function

        Public Function GetDestType(ByVal DestID As Integer) As Integer
            Dim O As Outline = Find(DestID)
            If O Is Nothing Then Return 0
            Return O.DestType
        End Function

        Public Function GetDestValue(ByVal DestID As Integer, ByVal ValueKey As Integer) As Double
            Dim O As Outline = Find(DestID)
            If O Is Nothing OrElse ValueKey < 1 OrElse ValueKey > 5 Then Return 0
            Return O.DestValues(ValueKey)
        End Function

        Public Function SetOutlineDestinationFull(ByVal OutlineID As Integer, ByVal DestPage As Integer, ByVal Zoom As Double, ByVal DestType As Integer,
                                                  ByVal Left As Double, ByVal Top As Double, ByVal Right As Double, ByVal Bottom As Double) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing OrElse DestType < 1 OrElse DestType > 8 Then Return 0
            O.Page = DestPage
            O.DestType = DestType
            O.DestValues = New Double() {0, Left, Top, Right, Bottom, Zoom}
            Return 1
        End Function

        Public Function GetOutlineColor(ByVal OutlineID As Integer, ByVal ColorComponent As Integer) As Double
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing OrElse ColorComponent < 0 OrElse ColorComponent > 2 Then Return 0
            Return O.Color(ColorComponent)
        End Function

        Public Function SetOutlineColor(ByVal OutlineID As Integer, ByVal Red As Double, ByVal Green As Double, ByVal Blue As Double) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing Then Return 0
            O.Color = New Double() {Red, Green, Blue}
            Return 1
        End Function

        Public Function GetOutlineStyle(ByVal OutlineID As Integer) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing Then Return 0
            Return O.Style
        End Function

        Public Function SetOutlineStyle(ByVal OutlineID As Integer, ByVal Italic As Integer, ByVal Bold As Integer) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing Then Return 0
            O.Style = If(Italic <> 0, 1, 0) Or If(Bold <> 0, 2, 0)
            Return 1
        End Function

        Public Function GetOutlineJavaScript(ByVal OutlineID As Integer) As String
            Dim O As Outline = Find(OutlineID)
            Return If(O Is Nothing, "", O.JavaScript)
        End Function

        Public Function SetOutlineJavaScript(ByVal OutlineID As Integer, ByVal JavaScript As String) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing Then Return 0
            O.JavaScript = JavaScript
            Return 1
        End Function

        Public Function GetOutlineOpenFile(ByVal OutlineID As Integer) As String
            Dim O As Outline = Find(OutlineID)
            Return If(O Is Nothing, "", O.OpenFile)
        End Function

        Public Function SetOutlineOpenFile(ByVal OutlineID As Integer, ByVal FileName As String) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing Then Return 0
            O.OpenFile = FileName
            Return 1
        End Function

        Public Function GetOutlineWebLink(ByVal OutlineID As Integer) As String
            Dim O As Outline = Find(OutlineID)
            Return If(O Is Nothing, "", O.WebLink)
        End Function

        Public Function SetOutlineWebLink(ByVal OutlineID As Integer, ByVal Link As String) As Integer
            Dim O As Outline = Find(OutlineID)
            If O Is Nothing Then Return 0
            O.WebLink = Link
            Return 1
        End Function

        '----------------------------------- Reading and writing outlines -----------------------------------

        Private Sub ReadOutlines(ByVal D As Document)
            Dim Root As PdfDictionary = D.Pdf.Internals.Catalog.Elements.GetDictionary("/Outlines")
            If Root IsNot Nothing Then ReadLevel(D, Root.Elements.GetDictionary("/First"), Nothing, New HashSet(Of PdfDictionary))
        End Sub

        Private Sub ReadLevel(ByVal D As Document, ByVal Item As PdfDictionary, ByVal Parent As Outline, ByVal Seen As HashSet(Of PdfDictionary))
            While Item IsNot Nothing AndAlso Seen.Add(Item)
                Dim O As New Outline With {.ID = NewID(), .Parent = Parent, .Title = Item.Elements.GetString("/Title")}
                O.Closed = Item.Elements.GetInteger("/Count") < 0
                O.Style = Item.Elements.GetInteger("/F") And 3
                Dim Color As PdfArray = Item.Elements.GetArray("/C")
                If Color IsNot Nothing AndAlso Color.Elements.Count = 3 Then
                    For I As Integer = 0 To 2
                        O.Color(I) = Color.Elements.GetReal(I)
                    Next
                End If
                Dim Dest As PdfItem = Item.Elements("/Dest")
                Dim Action As PdfDictionary = Item.Elements.GetDictionary("/A")
                If Action IsNot Nothing Then
                    Select Case Action.Elements.GetName("/S")
                        Case "/GoTo" : Dest = Action.Elements("/D")
                        Case "/JavaScript" : O.JavaScript = TextOf(Action.Elements("/JS"))
                        Case "/Launch" : O.OpenFile = TextOf(Action.Elements("/F"))
                        Case "/URI" : O.WebLink = Action.Elements.GetString("/URI")
                    End Select
                End If
                ReadDest(D, O, Dest)
                If Parent Is Nothing Then D.Roots.Add(O) Else Parent.Children.Add(O)
                D.Index.Add(O)
                ReadLevel(D, Item.Elements.GetDictionary("/First"), O, Seen)
                Item = Item.Elements.GetDictionary("/Next")
            End While
        End Sub

        ''' <summary>
        ''' A string, a text stream, or a file specification's /UF or /F.
        ''' </summary>
        Private Shared Function TextOf(ByVal Item As PdfItem) As String
            Item = Deref(Item)
            If TypeOf Item Is PdfString Then Return CType(Item, PdfString).Value
            If TypeOf Item Is PdfDictionary Then
                Dim Dict As PdfDictionary = CType(Item, PdfDictionary)
                If Dict.Stream IsNot Nothing Then Return Text.Encoding.UTF8.GetString(Dict.Stream.UnfilteredValue)
                If Dict.Elements.ContainsKey("/UF") Then Return Dict.Elements.GetString("/UF")
                Return Dict.Elements.GetString("/F")
            End If
            Return ""
        End Function

        Private Sub ReadDest(ByVal D As Document, ByVal O As Outline, ByVal Dest As PdfItem)
            Dim Target As PdfArray = ResolveDest(D, Dest, 0)
            If Target Is Nothing OrElse Target.Elements.Count < 2 Then Exit Sub
            Dim PageRef As PdfItem = Target.Elements(0)
            If TypeOf PageRef Is PdfInteger Then
                O.Page = CType(PageRef, PdfInteger).Value + 1
            Else
                For N As Integer = 0 To D.Pdf.PageCount - 1
                    If SameObject(PageRef, D.Pdf.Pages(N)) Then O.Page = N + 1
                Next
            End If
            O.DestType = Math.Max(Array.IndexOf(DestNames, Target.Elements.GetName(1)), 0)
            Dim Order As Integer() = ValueOrder(O.DestType)
            For I As Integer = 0 To Order.Length - 1
                If I + 2 < Target.Elements.Count Then O.DestValues(Order(I)) = If(Target.Elements.GetNullableReal(I + 2), 0)
            Next
        End Sub

        ''' <summary>
        ''' Which of the values (1 left, 2 top, 3 right, 4 bottom, 5 zoom) follow the type's name in a
        ''' destination array, in their order there.
        ''' </summary>
        Private Shared Function ValueOrder(ByVal DestType As Integer) As Integer()
            Select Case DestType
                Case 1 : Return {1, 2, 5}
                Case 3, 7 : Return {2}
                Case 4, 8 : Return {1}
                Case 5 : Return {1, 4, 3, 2}
                Case Else : Return {}
            End Select
        End Function

        ''' <summary>
        ''' An explicit destination array, found directly or by name in /Dests or the /Names tree.
        ''' </summary>
        Private Function ResolveDest(ByVal D As Document, ByVal Dest As PdfItem, ByVal Depth As Integer) As PdfArray
            Dest = Deref(Dest)
            If Depth > 4 OrElse Dest Is Nothing Then Return Nothing
            If TypeOf Dest Is PdfArray Then Return CType(Dest, PdfArray)
            If TypeOf Dest Is PdfDictionary Then Return ResolveDest(D, CType(Dest, PdfDictionary).Elements("/D"), Depth + 1)
            Dim Name As String
            If TypeOf Dest Is PdfName Then
                Name = CType(Dest, PdfName).Value
            ElseIf TypeOf Dest Is PdfString Then
                Name = CType(Dest, PdfString).Value
            Else
                Return Nothing
            End If
            Dim Catalog As PdfDictionary = D.Pdf.Internals.Catalog
            Dim Dests As PdfDictionary = Catalog.Elements.GetDictionary("/Dests")
            If Dests IsNot Nothing AndAlso Dests.Elements.ContainsKey(PdfName.AddSlash(Name.TrimStart("/"c))) Then
                Return ResolveDest(D, Dests.Elements(PdfName.AddSlash(Name.TrimStart("/"c))), Depth + 1)
            End If
            Dim Names As PdfDictionary = Catalog.Elements.GetDictionary("/Names")
            If Names Is Nothing Then Return Nothing
            Return ResolveDest(D, FindInNameTree(Names.Elements.GetDictionary("/Dests"), Name, 0), Depth + 1)
        End Function

        Private Shared Function FindInNameTree(ByVal Node As PdfDictionary, ByVal Name As String, ByVal Depth As Integer) As PdfItem
            If Node Is Nothing OrElse Depth > 16 Then Return Nothing
            Dim Pairs As PdfArray = Node.Elements.GetArray("/Names")
            If Pairs IsNot Nothing Then
                For I As Integer = 0 To Pairs.Elements.Count - 2 Step 2
                    If Pairs.Elements.GetString(I) = Name Then Return Pairs.Elements(I + 1)
                Next
            End If
            Dim Kids As PdfArray = Node.Elements.GetArray("/Kids")
            If Kids IsNot Nothing Then
                For I As Integer = 0 To Kids.Elements.Count - 1
                    Dim Found As PdfItem = FindInNameTree(Kids.Elements.GetDictionary(I), Name, Depth + 1)
                    If Found IsNot Nothing Then Return Found
                Next
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Replaces the document's outline tree with the model's.
        ''' </summary>
        Private Sub WriteOutlines(ByVal D As Document)
            Dim Catalog As PdfDictionary = D.Pdf.Internals.Catalog
            Catalog.Elements.Remove("/Outlines")
            If D.Roots.Count = 0 Then Exit Sub
            Dim Root As New PdfDictionary(D.Pdf)
            D.Pdf.Internals.AddObject(Root)
            Root.Elements.SetName("/Type", "/Outlines")
            Root.Elements.SetInteger("/Count", WriteLevel(D, D.Roots, Root))
            Catalog.Elements.SetReference("/Outlines", Root)
        End Sub

        ''' <summary>
        ''' Writes the items of one level under Parent and returns how many of them show when the
        ''' parent is open.
        ''' </summary>
        Private Function WriteLevel(ByVal D As Document, ByVal Items As List(Of Outline), ByVal Parent As PdfDictionary) As Integer
            Dim Visible As Integer = 0
            Dim Previous As PdfDictionary = Nothing
            For Each O As Outline In Items
                Dim Item As New PdfDictionary(D.Pdf)
                D.Pdf.Internals.AddObject(Item)
                Item.Elements("/Title") = New PdfString(O.Title, If(O.Title.Any(Function(C) AscW(C) > 126), PdfStringEncoding.Unicode, PdfStringEncoding.PDFDocEncoding))
                Item.Elements.SetReference("/Parent", Parent)
                If Previous Is Nothing Then
                    Parent.Elements.SetReference("/First", Item)
                Else
                    Previous.Elements.SetReference("/Next", Item)
                    Item.Elements.SetReference("/Prev", Previous)
                End If
                Parent.Elements.SetReference("/Last", Item)
                WriteTarget(D, O, Item)
                If O.Color.Any(Function(C) C <> 0) Then Item.Elements("/C") = New PdfArray(D.Pdf, New PdfReal(O.Color(0)), New PdfReal(O.Color(1)), New PdfReal(O.Color(2)))
                If O.Style <> 0 Then Item.Elements.SetInteger("/F", O.Style)
                Visible += 1
                If O.Children.Count > 0 Then
                    Dim Below As Integer = WriteLevel(D, O.Children, Item)
                    Item.Elements.SetInteger("/Count", If(O.Closed, -Below, Below))
                    If Not O.Closed Then Visible += Below
                End If
                Previous = Item
            Next
            Return Visible
        End Function

        Private Sub WriteTarget(ByVal D As Document, ByVal O As Outline, ByVal Item As PdfDictionary)
            Dim Action As PdfDictionary = Nothing
            If O.WebLink <> "" Then
                Action = NewAction(D, "/URI")
                Action.Elements("/URI") = New PdfString(O.WebLink)
            ElseIf O.OpenFile <> "" Then
                Action = NewAction(D, "/Launch")
                Action.Elements("/F") = New PdfString(O.OpenFile)
            ElseIf O.JavaScript <> "" Then
                Action = NewAction(D, "/JavaScript")
                Action.Elements("/JS") = New PdfString(O.JavaScript)
            End If
            If Action IsNot Nothing Then
                Item.Elements("/A") = Action
                Exit Sub
            End If
            If O.DestType = 0 OrElse O.Page < 1 OrElse O.Page > D.Pdf.PageCount Then Exit Sub
            Dim Dest As New PdfArray(D.Pdf, D.Pdf.Pages(O.Page - 1).Reference, New PdfName(DestNames(O.DestType)))
            Dim Order As Integer() = ValueOrder(O.DestType)
            For Each Key As Integer In Order
                If Key = 5 AndAlso O.DestValues(5) = 0 Then
                    Dest.Elements.Add(PdfNull.Value)
                Else
                    Dest.Elements.Add(New PdfReal(O.DestValues(Key)))
                End If
            Next
            Item.Elements("/Dest") = Dest
        End Sub

        Private Shared Function NewAction(ByVal D As Document, ByVal Kind As String) As PdfDictionary
            Dim Action As New PdfDictionary(D.Pdf)
            Action.Elements.SetName("/S", Kind)
            Return Action
        End Function

    End Class

End Namespace
