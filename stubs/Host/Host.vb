' The host window: stands in for Word's window. It opens a document in the Word stand-in, starts
' the add-in as Word does (ThisAddIn with Word's Application, its ribbons created and loaded) and
' shows the ribbon's tab and the active document. A click on a ribbon button first sets Word's
' selection from the caret in the document view.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Ribbon

Module Host
    <STAThread>
    Sub Main(args As String())
        Dim app As New Word.Application
        If args.Length > 0 Then app.Documents.Open(args(0)) Else app.Documents.Add()
        Dim ribbons = New AbschnittsTools.ThisAddIn(app).CreateRibbonObjects()
        For Each r In ribbons
            r.PerformLoad()
        Next
        Application.Run(New HostForm(app, ribbons))
    End Sub
End Module

Public Class HostForm
    Inherits Form
    Private ReadOnly _app As Word.Application
    Private ReadOnly _view As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .HideSelection = False, .WordWrap = False}
    Private ReadOnly _sections As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Right, .Width = 440, .WordWrap = False}
    ' For each character of the view, the position in the document that it shows.
    Private _map As New List(Of Integer)

    Public Sub New(app As Word.Application, ribbons As RibbonBase())
        _app = app
        Text = "Word (Stand-in)"
        Size = New Size(1100, 700)
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 120}
        For Each t In ribbons.SelectMany(Function(r) r.Tabs).Where(Function(x) x.ControlId.ControlIdType = RibbonControlIdType.Custom)
            bar.Controls.Add(New Label With {.Text = t.Label, .AutoSize = True, .Font = New Font(Font, FontStyle.Bold)})
            For Each g In t.Groups
                Dim box As New GroupBox With {.Text = g.Label, .Height = 110, .Width = g.Items.Count * 118 + 10}
                For Each b In g.Items
                    Dim btn As New Button With {.Text = b.Label, .Image = If(b.ShowImage, b.Image, Nothing), .TextImageRelation = TextImageRelation.ImageAboveText, .Size = New Size(114, 84), .Left = box.Controls.Count * 118 + 6, .Top = 18, .Name = b.Name}
                    Dim rb = b
                    AddHandler btn.Click, Sub() Click_Ribbon(rb)
                    box.Controls.Add(btn)
                Next
                bar.Controls.Add(box)
            Next
        Next
        Dim close As New Button With {.Text = "Dokument schließen", .AutoSize = True}
        AddHandler close.Click, Sub()
                                    If _app.Documents.Count > 0 Then _app.ActiveDocument.Close()
                                    Show_Document()
                                End Sub
        bar.Controls.Add(close)
        Controls.Add(_view)
        Controls.Add(_sections)
        Controls.Add(bar)
        Show_Document()
    End Sub

    Private Sub Click_Ribbon(b As RibbonButton)
        If _app.Documents.Count > 0 Then
            Dim sel = _app.Selection, n = _map.Count
            ' Word keeps its selection in step with the caret all the time, while this host copies
            ' the text box's caret into Word's selection only here, just before a button's click.
            ' A caret at or past the end of the mapped text lands on the document's last
            ' character, its final paragraph mark, and an end past it collapses onto the start.
            sel.Start = If(_view.SelectionStart < n, _map(_view.SelectionStart), _app.ActiveDocument.Text.Length - 1)
            sel.End = If(_view.SelectionStart + _view.SelectionLength < n, _map(_view.SelectionStart + _view.SelectionLength), sel.Start)
        End If
        b.PerformClick()
        Show_Document()
    End Sub

    ''' <summary>The document a paragraph a line, breaks as marker lines; beside it, its sections.</summary>
    Private Sub Show_Document()
        Dim v As New Text.StringBuilder, info As New Text.StringBuilder
        _map.Clear()
        If _app.Documents.Count = 0 Then
            _view.Text = "(kein Dokument geöffnet)"
            _sections.Text = ""
            Return
        End If
        Dim doc = _app.ActiveDocument, rahmen = False
        For i = 0 To doc.Text.Length - 1
            Dim s As String
            Select Case doc.Text(i)
                Case vbCr : s = vbCrLf
                Case Word.Application.SectionBreak : s = vbCrLf & "==== Abschnittswechsel (Neue Seite) ====" & vbCrLf
                Case Word.Application.PageBreak : s = "---- Seitenumbruch ----"
                Case Word.Application.FrameMark : rahmen = Not rahmen : s = If(rahmen, "[Rahmen: ", "]")
                Case Else : s = doc.Text(i)
            End Select
            v.Append(s)
            _map.AddRange(Enumerable.Repeat(i, s.Length))
        Next
        For Each sec In doc.Sections
            ' Only the primary header and footer (index 1) are listed, though Word also keeps
            ' first-page and even-page ones for each section.
            Dim ps = sec.PageSetup, pn = sec.Headers(1).PageNumbers
            info.AppendLine("Abschnitt " & sec.Index & ": " & If(ps.Orientation = 1, "Querformat", "Hochformat") &
                            ", Ränder o/u/l/r " & ps.TopMargin & "/" & ps.BottomMargin & "/" & ps.LeftMargin & "/" & ps.RightMargin)
            For Each kind In {"Kopfzeile", "Fußzeile"}
                Dim hf = If(kind = "Kopfzeile", sec.Headers, sec.Footers)(1)
                info.AppendLine("  " & kind & ": """ & hf.Range.Text & """" & If(hf.LinkToPrevious, " (mit vorigem verknüpft)", " (eigene)"))
            Next
            info.AppendLine("  Seitenzahlen: " & If(pn.RestartNumberingAtSection, "beginnen bei " & pn.StartingNumber, "fortlaufend"))
        Next
        _view.Text = v.ToString
        _sections.Text = info.ToString
    End Sub
End Class
