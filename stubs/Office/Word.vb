' Stand-in for Word (Microsoft.Office.Interop.Word): an in-memory Word with the members that the
' add-in calls. A document's text is a string of paragraphs, each ending in a paragraph mark (CR)
' or in a section break; a section's formatting and headers/footers belong to its break, the last
' section's to the document's end, as in Word.
'
' The file format that Documents.Open reads (plain UTF-8 text, a line each):
'   any other line      a paragraph
'   #Abschnitt          a section break: the lines after it belong to the next section
'   #Seite              a manual page break
'   #Kopfzeile Text     the section's primary header (not linked); fields as { NUMPAGES }
'   #Fusszeile Text     the section's primary footer (not linked)
'   #Quer               the section's pages are landscape
'   #Neustart N         the section's page numbering restarts at N
'   #Rahmen Text        a paragraph that holds a frame with that text
' A section that names no header or footer keeps it linked to the previous section.

Namespace Microsoft.Office.Interop.Word
    Public Enum WdCollapseDirection
        wdCollapseEnd = 0
        wdCollapseStart = 1
    End Enum

    Public Enum WdInformation
        wdActiveEndAdjustedPageNumber = 1
        wdActiveEndSectionNumber = 2
    End Enum

    Public Enum WdWordDialog
        wdDialogFilePrint = 88
    End Enum

    Public Enum WdPrintOutRange
        wdPrintRangeOfPages = 4
    End Enum

    Public Enum WdUnits
        wdCharacter = 1
    End Enum

    Public Enum WdHeaderFooterIndex
        wdHeaderFooterPrimary = 1
        wdHeaderFooterFirstPage = 2
        wdHeaderFooterEvenPages = 3
    End Enum

    Public Enum WdBreakType
        wdSectionBreakNextPage = 2
    End Enum

    Public Enum WdRecoveryType
        wdFormatOriginalFormatting = 16
    End Enum

    Public Enum WdSaveOptions
        wdDoNotSaveChanges = 0
    End Enum

    ''' <summary>A collection that counts from 1, as Word's do.</summary>
    Public Class Coll(Of T)
        Inherits List(Of T)

        Default Public Shadows ReadOnly Property Item(Index As Integer) As T
            Get
                Return MyBase.Item(Index - 1)
            End Get
        End Property
    End Class

    Public Class Application
        Public Const SectionBreak As Char = ChrW(12), PageBreak As Char = ChrW(14), FrameMark As Char = ChrW(1)
        Public ReadOnly Documents As New Documents(Me)
        Public ScreenUpdating As Boolean = True
        ' Word's own clipboard: the text, the sections whose breaks it holds, and the document's
        ' last section when the copy reached the document's end.
        Friend ClipText As String = ""
        Friend ClipSections As New List(Of Section)
        Friend ClipLast As Section

        Public ReadOnly Property ActiveDocument As Document
            Get
                If Documents.Count = 0 Then Throw New System.Runtime.InteropServices.COMException("Dieser Befehl ist nicht verfügbar, weil kein Dokument geöffnet ist.")
                Return Documents(Documents.Count)
            End Get
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return ActiveDocument.Selection
            End Get
        End Property

        Public ReadOnly Property Dialogs(Index As WdWordDialog) As Dialog
            Get
                Return New Dialog With {.Name = Index.ToString}
            End Get
        End Property
    End Class

    Public Class Dialog
        Friend Name As String
        Public Range As WdPrintOutRange
        Public Pages As String

        ''' <summary>Writes what the dialog would show, and returns as its OK button.</summary>
        Public Function Show() As Integer
            Console.WriteLine(Name & ": Range=" & Range.ToString & " Pages=" & Pages)
            Return -1
        End Function
    End Class

    Public Class Documents
        Inherits Coll(Of Document)
        Private ReadOnly _app As Application

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Public Overloads Function Add() As Document
            Dim d As New Document(_app)
            MyBase.Add(d)
            Return d
        End Function

        Public Function Open(FileName As Object) As Document
            Dim d = Add(), s = d.Sections(1), t As New Text.StringBuilder
            For Each line In IO.File.ReadAllLines(CStr(FileName))
                Dim w = line.Split({" "c}, 2)
                Select Case w(0)
                    Case "#Abschnitt"
                        If t.Length > 0 AndAlso t(t.Length - 1) = vbCr Then t.Length -= 1
                        t.Append(Application.SectionBreak)
                        s = New Section(d)
                        d.Sections.Add(s)
                    Case "#Seite"
                        t.Append(Application.PageBreak & vbCr)
                    Case "#Kopfzeile", "#Fusszeile"
                        Dim hf = If(w(0) = "#Kopfzeile", s.Headers, s.Footers)(WdHeaderFooterIndex.wdHeaderFooterPrimary)
                        hf.LinkToPrevious = False
                        hf.Text = w(1)
                    Case "#Quer"
                        s.PageSetup.Orientation = 1
                        s.PageSetup.PageWidth = 841.9F
                        s.PageSetup.PageHeight = 595.3F
                    Case "#Neustart"
                        s.PageNumbers.RestartNumberingAtSection = True
                        s.PageNumbers.StartingNumber = CInt(w(1))
                    Case "#Rahmen"
                        t.Append(Application.FrameMark & w(1) & Application.FrameMark & vbCr)
                    Case Else
                        t.Append(line & vbCr)
                End Select
            Next
            If t.Length = 0 OrElse t(t.Length - 1) <> vbCr Then t.Append(vbCr)
            d.Text = t.ToString
            Return d
        End Function
    End Class

    ''' <summary>A text that ranges point into: a document's main text or a header/footer.</summary>
    Public Class Story
        Public Text As String = ""

        Friend Overridable Sub Replace(s As Integer, e As Integer, t As String, Optional pasted As List(Of Section) = Nothing)
            Text = Text.Substring(0, s) & t & Text.Substring(e)
        End Sub
    End Class

    Public Class Document
        Inherits Story
        Public ReadOnly Sections As New Coll(Of Section)
        Public ReadOnly Application As Application
        Public ReadOnly Selection As Selection

        Friend Sub New(app As Application)
            Application = app
            Text = vbCr
            Sections.Add(New Section(Me))
            Selection = New Selection(Me)
        End Sub

        Public Function Range(Optional Start As Integer = 0, Optional [End] As Integer = -1) As Range
            Return New Range(Me, Start, If([End] < 0, Text.Length, [End]))
        End Function

        Public Sub Close(Optional SaveChanges As WdSaveOptions = WdSaveOptions.wdDoNotSaveChanges)
            Application.Documents.Remove(Me)
        End Sub

        Friend Function Breaks(s As Integer, e As Integer) As Integer
            Return Text.Substring(s, e - s).Count(Function(c) c = Application.SectionBreak)
        End Function

        ''' <summary>
        ''' Sections whose break is replaced end; each break in the new text starts a section before
        ''' the one it lands in: a pasted one brings its own formatting, an inserted one copies the
        ''' formatting of the section it lands in, which then shows its headers/footers linked.
        ''' </summary>
        Friend Overrides Sub Replace(s As Integer, e As Integer, t As String, Optional pasted As List(Of Section) = Nothing)
            ' The document's last paragraph mark stays.
            If e = Text.Length AndAlso e > s Then e -= 1
            Dim k = Breaks(0, s)
            Sections.RemoveRange(k, Breaks(s, e))
            Dim added = t.Count(Function(c) c = Application.SectionBreak)
            For i = added - 1 To 0 Step -1
                Dim model = If(pasted Is Nothing, Sections(k + 1), pasted(i))
                Sections.Insert(k, model.CopyFor(Me))
                If pasted Is Nothing Then model.Headers.Concat(model.Footers).ToList.ForEach(Sub(hf) hf.Linked = True)
            Next
            MyBase.Replace(s, e, t)
        End Sub
    End Class

    Public Class PageSetup
        Public PaperSize, Orientation, MirrorMargins, GutterPos, GutterStyle, VerticalAlignment, DifferentFirstPageHeaderFooter, OddAndEvenPagesHeaderFooter As Integer
        Public PageWidth As Single = 595.3F, PageHeight As Single = 841.9F, Gutter As Single
        Public TopMargin As Single = 70.9F, BottomMargin As Single = 56.7F, LeftMargin As Single = 70.9F, RightMargin As Single = 70.9F
        Public HeaderDistance As Single = 35.4F, FooterDistance As Single = 35.4F

        Friend Function Copy() As PageSetup
            Return CType(MemberwiseClone(), PageSetup)
        End Function
    End Class

    Public Class PageNumbers
        Public NumberStyle, HeadingLevelForChapter, ChapterPageSeparator As Integer
        Public IncludeChapterNumber, RestartNumberingAtSection As Boolean
        Public StartingNumber As Integer = 1

        Friend Function Copy() As PageNumbers
            Return CType(MemberwiseClone(), PageNumbers)
        End Function
    End Class

    Public Class Section
        Public ReadOnly Parent As Document
        Public PageSetup As New PageSetup
        ' The section's page numbering, shared by its headers and footers.
        Friend PageNumbers As New PageNumbers
        Public ReadOnly Headers As New HeadersFooters, Footers As New HeadersFooters

        Friend Sub New(doc As Document)
            Parent = doc
            For i = 1 To 3
                Headers.Add(New HeaderFooter(Me, Headers, i))
                Footers.Add(New HeaderFooter(Me, Footers, i))
            Next
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return Parent.Sections.IndexOf(Me) + 1
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                Dim starts = Enumerable.Range(0, Parent.Text.Length).Where(Function(i) Parent.Text(i) = Application.SectionBreak).Select(Function(i) i + 1).ToList
                starts.Insert(0, 0)
                starts.Add(Parent.Text.Length)
                Return New Range(Parent, starts(Index - 1), starts(Index))
            End Get
        End Property

        ''' <summary>This section's formatting and headers/footers, for another document.</summary>
        Friend Function CopyFor(doc As Document) As Section
            Dim s As New Section(doc)
            s.TakeFormat(Me)
            Return s
        End Function

        Friend Sub TakeFormat(other As Section)
            PageSetup = other.PageSetup.Copy
            PageNumbers = other.PageNumbers.Copy
            For i = 1 To 3
                Headers(i).Take(other.Headers(i))
                Footers(i).Take(other.Footers(i))
            Next
        End Sub
    End Class

    Public Class HeadersFooters
        Inherits Coll(Of HeaderFooter)
    End Class

    Public Class HeaderFooter
        Inherits Story
        Private ReadOnly _sec As Section, _kind As HeadersFooters
        Public ReadOnly Index As Integer
        Friend Linked As Boolean = True

        Friend Sub New(sec As Section, kind As HeadersFooters, index As Integer)
            _sec = sec
            _kind = kind
            Me.Index = index
        End Sub

        ''' <summary>The header/footer whose text this one shows: the previous section's while linked.</summary>
        Friend Function Shown() As HeaderFooter
            If Not LinkToPrevious Then Return Me
            Dim prev = _sec.Parent.Sections(_sec.Index - 1)
            Return If(_kind Is _sec.Headers, prev.Headers, prev.Footers)(Index).Shown()
        End Function

        Public Property LinkToPrevious As Boolean
            Get
                Return Linked AndAlso _sec.Index > 1
            End Get
            Set(value As Boolean)
                If Not value Then Text = Shown().Text
                Linked = value
            End Set
        End Property

        Public ReadOnly Property Range As Range
            Get
                Dim hf = Shown()
                Return New Range(hf, 0, hf.Text.Length)
            End Get
        End Property

        Public ReadOnly Property PageNumbers As PageNumbers
            Get
                Return _sec.PageNumbers
            End Get
        End Property

        Friend Sub Take(other As HeaderFooter)
            Text = other.Text
            Linked = other.LinkToPrevious
        End Sub
    End Class

    Public Class Range
        Public ReadOnly Story As Story
        Public Start, [End] As Integer

        Friend Sub New(story As Story, s As Integer, e As Integer)
            Me.Story = story
            Start = s
            [End] = e
        End Sub

        Private ReadOnly Property Doc As Document
            Get
                Return CType(Story, Document)
            End Get
        End Property

        Public Property Text As String
            Get
                Return Story.Text.Substring(Start, [End] - Start)
            End Get
            Set(value As String)
                Story.Replace(Start, [End], value)
                [End] = Start + value.Length
            End Set
        End Property

        Public Sub Delete()
            Text = ""
        End Sub

        Public Sub Collapse(Optional Direction As WdCollapseDirection = WdCollapseDirection.wdCollapseStart)
            If Direction = WdCollapseDirection.wdCollapseStart Then [End] = Start Else Start = [End]
        End Sub

        Public Function MoveStart(Optional Unit As WdUnits = WdUnits.wdCharacter, Optional Count As Integer = 1) As Integer
            Start = Math.Max(0, Math.Min([End], Start + Count))
            Return Count
        End Function

        Public Sub InsertAfter(Text As String)
            Text = Text.Replace(vbCrLf, vbCr)
            Story.Replace([End], [End], Text)
            [End] += Text.Length
        End Sub

        ''' <summary>Inserts the break before the range, which stays after it.</summary>
        Public Sub InsertBreak(Optional Type As WdBreakType = WdBreakType.wdSectionBreakNextPage)
            Doc.Replace(Start, Start, Application.SectionBreak)
            Start += 1
            [End] += 1
        End Sub

        Public ReadOnly Property Information(Type As WdInformation) As Object
            Get
                Dim d = Doc, n = d.Breaks(0, [End]) + 1
                If Type = WdInformation.wdActiveEndSectionNumber Then Return n
                Dim page = 0
                For Each s In d.Sections
                    page = If(s.PageNumbers.RestartNumberingAtSection, s.PageNumbers.StartingNumber, page + 1)
                    Dim r = s.Range
                    If s.Index = n Then r.End = [End]
                    page += r.Text.Count(Function(c) c = Application.PageBreak)
                    If s.Index = n Then Return page
                Next
                Return page
            End Get
        End Property

        Public ReadOnly Property Sections As Coll(Of Section)
            Get
                Dim d = Doc, c As New Coll(Of Section)
                c.AddRange(d.Sections.Skip(d.Breaks(0, Start)).Take(d.Breaks(Start, [End]) + 1))
                Return c
            End Get
        End Property

        Public ReadOnly Property Paragraphs As Coll(Of Paragraph)
            Get
                Dim c As New Coll(Of Paragraph), a = 0, t = Story.Text
                For i = 0 To t.Length - 1
                    If t(i) = vbCr OrElse t(i) = Application.SectionBreak Then
                        If i >= Start AndAlso a < Math.Max([End], Start + 1) Then c.Add(New Paragraph With {.Range = New Range(Story, a, i + 1)})
                        a = i + 1
                    End If
                Next
                Return c
            End Get
        End Property

        ''' <summary>The frames anchored in the range's paragraphs, each written between two frame marks.</summary>
        Public ReadOnly Property Frames As Coll(Of Frame)
            Get
                Dim c As New Coll(Of Frame), t = Story.Text
                For Each p In Paragraphs
                    Dim i = t.IndexOf(Application.FrameMark, p.Range.Start)
                    While i >= 0 AndAlso i < p.Range.End
                        Dim j = t.IndexOf(Application.FrameMark, i + 1)
                        c.Add(New Frame With {.Range = New Range(Story, i, j + 1)})
                        i = t.IndexOf(Application.FrameMark, j + 1)
                    End While
                Next
                Return c
            End Get
        End Property

        ''' <summary>The fields in the range, written as { CODE }; a field's Code is what stands between the braces.</summary>
        Public ReadOnly Property Fields As Coll(Of Field)
            Get
                Dim c As New Coll(Of Field), t = Story.Text, i = t.IndexOf("{"c, Start)
                While i >= 0 AndAlso i < [End]
                    Dim j = t.IndexOf("}"c, i)
                    If j < 0 OrElse j >= [End] Then Exit While
                    c.Add(New Field With {.Code = New Range(Story, i + 1, j)})
                    i = t.IndexOf("{"c, j)
                End While
                Return c
            End Get
        End Property

        Public Sub Copy()
            Dim d = Doc, app = d.Application
            app.ClipText = Text
            app.ClipSections = d.Sections.Skip(d.Breaks(0, Start)).Take(d.Breaks(Start, [End])).ToList
            app.ClipLast = If([End] >= d.Text.Length, d.Sections(d.Sections.Count), Nothing)
        End Sub

        ''' <summary>Pastes Word's clipboard over the range; content copied up to its document's end
        ''' brings that document's last section's formatting onto the section pasted into.</summary>
        Public Sub Paste()
            Dim app = Doc.Application
            Doc.Replace(Start, [End], app.ClipText, app.ClipSections)
            [End] = Start + app.ClipText.Length
            If app.ClipLast IsNot Nothing Then Doc.Sections(Doc.Breaks(0, [End]) + 1).TakeFormat(app.ClipLast)
        End Sub

        Public Sub PasteAndFormat(Type As WdRecoveryType)
            Paste()
        End Sub
    End Class

    Public Class Selection
        Inherits Range

        Friend Sub New(doc As Document)
            MyBase.New(doc, 0, 0)
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Story, Start, [End])
            End Get
        End Property
    End Class

    Public Class Paragraph
        Public Range As Range
    End Class

    Public Class Frame
        Friend Range As Range
        Public LockAnchor As Boolean

        Public Sub Cut()
            Range.Copy()
            Range.Delete()
        End Sub
    End Class

    Public Class Field
        Public Code As Range

        ''' <summary>Results are worked out when the text is shown, so there is nothing to redo.</summary>
        Public Function Update() As Boolean
            Return True
        End Function
    End Class
End Namespace
