' Ribbon handlers for a Word add-in that delete the section at the cursor, print the current
' section or page through Word's print dialog, and append a new or chosen document to the active
' one as a new section. Deleting and appending both go through Set_Verknuepfung_Kopf_Fusszeile,
' which sets a section's headers and footers to link or not link to the section before. Before a
' deletion, Apply_Eigenschaften copies the preceding section's layout onto the section being
' removed. Appending rewrites NUMPAGES fields to SECTIONPAGES in both documents, moves the text
' across through the clipboard, and then clears the clipboard. Each handler passes its exceptions
' to _eh, while _mh shows progress messages during longer work.
Option Explicit On
Option Infer On

Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop

''' <summary>
''' Ribbon handlers for deleting, printing and appending sections. The fields are only set in
''' AbschnittsTools_Load, so every handler depends on Load having run first.
''' </summary>
Public Class AbschnittsTools
    Private _app As Word.Application
    Private _eh As cls_ErrorHandler
    Private _mh As cls_MessageHandler

    Private Sub AbschnittsTools_Load(sender As Object, e As RibbonUIEventArgs) Handles MyBase.Load
        _app = Globals.ThisAddIn.Application
        _eh = New cls_ErrorHandler
        _mh = New cls_MessageHandler
    End Sub

    Private Sub btn_Entfernen_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_Entfernen.Click
        Try
            ' Get_ActivesDokument returns Nothing when no document is open, so that case gets a
            ' message here instead of an exception.
            If Get_ActivesDokument IsNot Nothing Then
                ' A Word document keeps at least one section, so the only section is refused
                ' rather than deleted.
                If _app.ActiveDocument.Sections.Count = 1 Then
                    MsgBox("Der einzige Absatz eines Dokumentes kann nicht gelöscht werden!", MsgBoxStyle.Information, "Abschnitt löschen ...")

                Else
                    With _app.Selection
                        ' This collapses the user's real selection. A selection that spans several
                        ' sections then deletes only the section where it starts.
                        .Collapse(Word.WdCollapseDirection.wdCollapseStart)
                    End With
                    Dim sec As Word.Section = _app.Selection.Sections(1)
                    Dim res As MsgBoxResult
                    If sec.Index = 1 Then
                        ' DefaultButton2 makes No the preselected answer, so pressing Enter does
                        ' not delete anything.
                        res = MsgBox("Sind Sie sicher, dass Sie den ersten Abschnitt löschen wollen?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Abschnitt löschen ...")
                    Else
                        res = MsgBox("Sind Sie sicher, dass Sie den " & sec.Index & ". Abschnitt löschen wollen?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Abschnitt löschen ...")
                    End If
                    If res = MsgBoxResult.Yes Then
                        Delete_Abschnitt(sec)
                    End If
                End If
            Else
                _mh.Show_ClickMeldung("Es ist kein Dokument aktiv, in dem wir etwas löschen könnten!", cls_MessageHandler.enmMeldungsArt.Standard_Information)
            End If
        Catch ex As Exception
            _eh.DoFehlerbehandlung(ex, True)
        End Try
    End Sub

    Private Sub btn_Drucken_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_AktuelleSeiteDrucken.Click, btn_AbschnittDrucken.Click
        Dim akt_seite As Integer
        Dim akt_abschnitt As Integer
        Try
            Dim act_doc As Word.Document = Get_ActivesDokument()
            Dim btn As RibbonButton = TryCast(sender, RibbonButton)

            If act_doc IsNot Nothing Then
                ' The collapse below acts on this Range object, not on the Selection, so the
                ' user's selection is left as it was.
                Dim sel = _app.Selection.Range
                sel.Collapse(Word.WdCollapseDirection.wdCollapseStart)

                akt_abschnitt = sel.Information(Word.WdInformation.wdActiveEndSectionNumber)
                ' The adjusted page number follows any numbering restarts, which matches the
                ' page-within-section form used in the Pages string.
                akt_seite = sel.Information(Word.WdInformation.wdActiveEndAdjustedPageNumber)

                Dim dlg As Word.Dialog = _app.Dialogs(Word.WdWordDialog.wdDialogFilePrint)
                dlg.Range = Word.WdPrintOutRange.wdPrintRangeOfPages

                ' Both print buttons share this handler, and the clicked button's name picks the
                ' range.
                Select Case btn.Name
                    Case "btn_AbschnittDrucken"
                        ' In Word's page range syntax, "s3" means all of section 3. With the
                        ' cursor on page 2 of section 3, the other button builds "p2s3".
                        dlg.Pages = "s" & akt_abschnitt
                    Case "btn_AktuelleSeiteDrucken"
                        dlg.Pages = "p" & akt_seite & "s" & akt_abschnitt
                End Select
                ' The dialog opens with these values preset. Nothing prints until the user
                ' confirms.
                dlg.Show()
                dlg = Nothing
            Else
                MsgBox("Es ist kein Dokument aktiv!", MsgBoxStyle.Information, "Aktuellen Abschnitt drucken...")

            End If
        Catch ex As Exception
            _eh.DoFehlerbehandlung(ex, True)
        End Try
    End Sub

    Private Sub Anfuegen(sender As Object, e As RibbonControlEventArgs)
        Try
            Dim act_doc As Word.Document = Get_ActivesDokument()
            Dim btn As RibbonButton = TryCast(sender, RibbonButton)

            If act_doc IsNot Nothing Then
                Dim neu_doc As Word.Document = Nothing
                Select Case btn.Name
                    Case "btn_AnfuegenNeu"
                        ' A new blank document is appended, which leaves an empty new section at
                        ' the end of the active document.
                        neu_doc = _app.Documents.Add()
                    Case "btn_AnfuegenVorhanden"
                        Using dlg As New OpenFileDialog With {.Title = "Dokument zum Anfügen auswählen ..."}
                            If dlg.ShowDialog() = DialogResult.OK Then neu_doc = _app.Documents.Open(dlg.FileName)
                        End Using
                End Select

                ' Cancelling the file dialog leaves neu_doc empty, and nothing is appended.
                If neu_doc IsNot Nothing Then
                    Append_Dokument(act_doc, neu_doc)
                    ' The source document is closed without saving. The header, numbering and
                    ' field changes that Append_Dokument made to it are discarded, so its file
                    ' stays unchanged.
                    neu_doc.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
                End If
            Else
                MsgBox("Es ist kein Dokument aktiv!", MsgBoxStyle.Information, "Dokument anfügen...")
            End If
        Catch ex As Exception
            _eh.DoFehlerbehandlung(ex, True)
        End Try
    End Sub

    Private Sub btn_Info_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_Info.Click
        Try
            Dim frm As New frm_Info
            frm.ShowDialog()
        Catch ex As Exception
            _eh.DoFehlerbehandlung(ex, True)
        End Try
    End Sub

    Private Sub Delete_Abschnitt(sec As Word.Section)

        Dim doc As Word.Document
        Dim anz_abschnitte As Integer

        Try

            _mh.Show_ProzessMeldung("Löschen wird vorbereitet...", "Einen Moment Geduld bitte!")

            ' Screen updates are paused for the many layout changes below. The Finally block turns
            ' them back on even if a step fails.
            _app.ScreenUpdating = False
            doc = sec.Parent
            anz_abschnitte = doc.Sections.Count
            ' The first section has no predecessor to copy properties from, so its range,
            ' including its own break, is deleted directly.
            If sec.Index = 1 Then
                sec.Range.Delete()
            ElseIf sec.Index < anz_abschnitte Then

                _mh.Show_ProzessMeldung("Eventuelle Verknüpfungen der Kopf- und Fußzeilen des Folgeabsatzes zu dem zu löschenden Absatz werden aufgehoben ...", "Einen Moment Geduld bitte!")
                ' The following section is unlinked first, so it keeps its current headers and
                ' footers instead of taking them from whichever section comes before it after the
                ' deletion.
                Set_Verknuepfung_Kopf_Fusszeile(doc.Sections(sec.Index + 1), False)


                ' The layout and page numbering of the preceding section are copied onto the
                ' doomed section before its range is removed.
                Apply_Eigenschaften(doc.Sections(sec.Index - 1), sec)
                _mh.Show_ProzessMeldung("Ich lösche ...", "Einen Moment Geduld bitte!")

                Dim rng As Word.Range = sec.Range
                rng.Delete()
            Else
                Apply_Eigenschaften(doc.Sections(sec.Index - 1), sec)
                _mh.Show_ProzessMeldung("Ich lösche ...", "Einen Moment Geduld bitte!")

                With sec.Range
                    ' The last section has no break of its own. Moving the start back one
                    ' character takes in the break that ends the previous section, so the previous
                    ' section becomes the last one.
                    .MoveStart(Word.WdUnits.wdCharacter, -1)
                    .Delete()
                End With

            End If
        Catch ex As Exception
            _eh.DoFehlerbehandlung(ex, True)
        Finally
            _mh.Kill_Meldung()
            _app.ScreenUpdating = True
        End Try

    End Sub

    Private Sub Set_Verknuepfung_Kopf_Fusszeile(sec As Word.Section, Optional VerknuepftZuVorherigemAbsatz As Boolean = True, Optional ByVal Kopf_Fusszeilen_leeren As Boolean = False)
        Try
            ' Section 1 has nothing to link to, so a call with the first section changes nothing.
            If sec.Index > 1 Then
                With sec

                    Dim kf As Word.HeaderFooter = Nothing
                    ' Each section has three headers and three footers: primary, first page and
                    ' even pages. Each one is set on its own, and a failure on one does not stop
                    ' the rest.
                    For Each kf In .Headers

                        Try
                            kf.LinkToPrevious = VerknuepftZuVorherigemAbsatz
                            If Kopf_Fusszeilen_leeren = True Then kf.Range.Delete()
                        Catch ex As Exception
                            _eh.DoFehlerbehandlung(ex, "Nummer des übergebenen Abschnitts:" & kf.Index, True)
                        End Try
                    Next

                    For Each kf In .Footers
                        Try
                            kf.LinkToPrevious = VerknuepftZuVorherigemAbsatz
                            If Kopf_Fusszeilen_leeren = True Then kf.Range.Delete()
                        Catch ex As Exception
                            _eh.DoFehlerbehandlung(ex, "Nummer des übergebenen Abschnitts:" & kf.Index, False)
                        End Try
                    Next

                End With
            End If

        Catch ex As Exception
            _eh.DoFehlerbehandlung(ex, True)

        End Try
    End Sub

    Private Sub Apply_Eigenschaften(sec_1 As Word.Section, sec_2 As Word.Section)
        ' Linking to the previous section and then breaking the link leaves sec_2 with its own
        ' copy of sec_1's headers and footers. This only has an effect when sec_2 is not the first
        ' section.
        Set_Verknuepfung_Kopf_Fusszeile(sec_2)
        Set_Verknuepfung_Kopf_Fusszeile(sec_2, False)
        Dim ps_2 As Word.PageSetup
        Dim ps_1 As Word.PageSetup = sec_1.PageSetup
        ps_2 = sec_2.PageSetup

        ' Frames anchored in the first paragraph are cut and pasted at the start of the second
        ' paragraph. This goes through the clipboard, and a section with a single paragraph keeps
        ' its frames.
        For Each frm As Word.Frame In sec_2.Range.Paragraphs(1).Range.Frames
            If sec_2.Range.Paragraphs.Count > 1 Then
                frm.LockAnchor = False
                frm.Cut()
                With sec_2.Range.Paragraphs(2).Range
                    .Collapse(Word.WdCollapseDirection.wdCollapseStart)
                    .Paste()
                End With

            End If
        Next

        With ps_2
            .PaperSize = ps_1.PaperSize
            .PageHeight = ps_1.PageHeight
            .PageWidth = ps_1.PageWidth

            ' Setting the orientation can throw. The failure is ignored so the remaining margins
            ' and header settings are still copied.
            Try
                .Orientation = ps_1.Orientation
            Catch ex As Exception
            End Try


            .TopMargin = ps_1.TopMargin
            .BottomMargin = ps_1.BottomMargin
            .LeftMargin = ps_1.LeftMargin
            .RightMargin = ps_1.RightMargin
            .MirrorMargins = ps_1.MirrorMargins
            .Gutter = ps_1.Gutter
            .GutterPos = ps_1.GutterPos
            .GutterStyle = ps_1.GutterStyle
            .VerticalAlignment = ps_1.VerticalAlignment
            .HeaderDistance = ps_1.HeaderDistance
            .FooterDistance = ps_1.FooterDistance
            .DifferentFirstPageHeaderFooter = ps_1.DifferentFirstPageHeaderFooter
            .OddAndEvenPagesHeaderFooter = ps_1.OddAndEvenPagesHeaderFooter
        End With

        Dim index As Integer = 0
        ' The loop maps 1, 2 and 3 to the primary, first-page and even-page headers, and copies
        ' each one's page numbering settings from sec_1 to sec_2.
        For i = 1 To 3
            Select Case i
                Case 1
                    index = Word.WdHeaderFooterIndex.wdHeaderFooterPrimary
                Case 2
                    index = Word.WdHeaderFooterIndex.wdHeaderFooterFirstPage
                Case 3
                    index = Word.WdHeaderFooterIndex.wdHeaderFooterEvenPages
            End Select
            Dim p As Word.PageNumbers = sec_1.Headers(index).PageNumbers

            With sec_2.Headers(index).PageNumbers
                .NumberStyle = p.NumberStyle
                .HeadingLevelForChapter = p.HeadingLevelForChapter
                .IncludeChapterNumber = p.IncludeChapterNumber
                .ChapterPageSeparator = p.ChapterPageSeparator
                .RestartNumberingAtSection = p.RestartNumberingAtSection
                .StartingNumber = p.StartingNumber
            End With

        Next


    End Sub

    Private Function Get_ActivesDokument() As Word.Document
        ' The function result starts as Nothing, and any exception from ActiveDocument, such as
        ' when no window is open, leaves it that way.
        Get_ActivesDokument = Nothing
        Try
            Get_ActivesDokument = _app.ActiveDocument
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Makes numbering restart at StartNr in all three headers and all three footers of the
    ''' section. The default StartNr of 1 gives pages 1, 2, 3 from the section start.
    ''' </summary>
    Private Sub Set_Kopf_Fusszeilen_Seiten_Nummerierung(sec As Word.Section, Optional ByVal StartNr As Integer = 1)
        Dim kf As Word.HeadersFooters = Nothing

        Dim arr As Array = {Word.WdHeaderFooterIndex.wdHeaderFooterEvenPages, Word.WdHeaderFooterIndex.wdHeaderFooterFirstPage,
                            Word.WdHeaderFooterIndex.wdHeaderFooterPrimary}
        For i As Byte = 1 To 2
            If i = 1 Then
                kf = sec.Headers
            Else
                kf = sec.Footers
            End If
            For j As Byte = 0 To arr.GetUpperBound(0)
                With kf(arr(j)).PageNumbers
                    .RestartNumberingAtSection = True
                    .StartingNumber = StartNr
                End With
            Next
        Next

    End Sub

    ''' <summary>
    ''' Has the same effect as calling Set_Kopf_Fusszeilen_Seiten_Nummerierung with 1, but walks
    ''' each collection instead of a fixed list of indexes.
    ''' </summary>
    Private Sub Restart_HeaderFooter_Seiten_Nummerierung(sec As Word.Section)
        For i As Byte = 1 To 2
            Dim kf
            If i = 1 Then
                kf = sec.Headers
            Else
                kf = sec.Footers
            End If
            For Each hf As Word.HeaderFooter In kf
                With hf.PageNumbers
                    .RestartNumberingAtSection = True
                    .StartingNumber = 1
                End With
            Next

        Next
    End Sub

    Private Sub Append_Dokument(doc1 As Word.Document, doc2 As Word.Document)
        Dim rng As Word.Range
        Try

            With doc1
                ' Adds an extra paragraph mark at the end of doc1 before the section break is
                ' inserted.
                .Range.InsertAfter(vbCrLf)
            End With

            _mh.Show_ProzessMeldung("Gleich ist es so weit! Ich hänge das Dokument jetzt an ...", "Einen Moment Geduld bitte!")

            With doc2
                Set_Verknuepfung_Kopf_Fusszeile(.Sections(1), False)
                ' Numbering in the appended document restarts at 1, so its pages keep their own
                ' numbers after the merge.
                Set_Kopf_Fusszeilen_Seiten_Nummerierung(.Sections(1), 1)
            End With

            ' NUMPAGES counts the whole merged document, whereas SECTIONPAGES counts only the
            ' current section. After the rewrite, a "page X of Y" line shows the section's page
            ' count.
            For Each s In doc1.Sections
                Change_Felder_Seitennummerierung(s, "Numpages", "SectionPages")
            Next

            For Each s In doc2.Sections
                Change_Felder_Seitennummerierung(s, "Numpages", "SectionPages")
            Next

            With doc2
                ' The whole of doc2 goes to the clipboard and replaces whatever the user had
                ' there.
                .Range.Copy()
            End With

            With doc1
                rng = .Range

                rng.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                ' The next-page break starts a new, empty last section that will receive the
                ' pasted text.
                rng.InsertBreak(Word.WdBreakType.wdSectionBreakNextPage)

                ' The new last section is unlinked and its headers and footers are emptied before
                ' the paste.
                Set_Verknuepfung_Kopf_Fusszeile(doc1.Sections(doc1.Sections.Count), False, True)

                rng.Collapse(Word.WdCollapseDirection.wdCollapseStart)

                ' Original formatting keeps doc2's own formatting instead of applying doc1's
                ' styles to the pasted text.
                rng.PasteAndFormat(Word.WdRecoveryType.wdFormatOriginalFormatting)

            End With

            _mh.Kill_Meldung()
            ' Clears doc2's content from the clipboard once the paste is done.
            Clear_Zwischenablage()


        Catch ex As Exception
            _eh.DoFehlerbehandlung(ex, True)

        Finally
            _mh.Kill_Meldung()
        End Try
    End Sub

    Private Sub Change_Felder_Seitennummerierung(sec As Word.Section, alt As String, neu As String)
        ' The section's text and all its headers and footers. A field's type is the first word of
        ' its code, compared without regard to case.
        Dim ranges As New List(Of Word.Range) From {sec.Range}
        For Each kf In {sec.Headers, sec.Footers}
            For Each hf As Word.HeaderFooter In kf
                ranges.Add(hf.Range)
            Next
        Next

        For Each rng In ranges
            Dim flds = rng.Fields
            ' Backwards, so a changed code does not move the fields still to come.
            For i = flds.Count To 1 Step -1
                ' Example: " NUMPAGES \* Arabic " is trimmed to "NUMPAGES \* Arabic", and its
                ' first word matches "Numpages" with case ignored.
                Dim code As String = flds(i).Code.Text.Trim
                If code.Split(" "c)(0).Equals(alt, StringComparison.OrdinalIgnoreCase) Then
                    ' Continuing the example, Substring(8) keeps " \* Arabic", so the new code is
                    ' " SectionPages \* Arabic ". The match guarantees the first word has exactly
                    ' alt's length.
                    flds(i).Code.Text = " " & neu & code.Substring(alt.Length) & " "
                    ' Update recalculates the field result, so the new count shows at once.
                    flds(i).Update()
                End If
            Next
        Next
    End Sub

    Public Sub Clear_Zwischenablage()
        Try
            ' Clipboard.Clear throws when another process holds the clipboard. That failure is
            ' ignored because the append itself has already finished.
            Windows.Forms.Clipboard.Clear()
        Catch ex As Exception

        End Try
    End Sub
End Class
