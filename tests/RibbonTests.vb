Imports Microsoft.Office.Interop

''' <summary>The ribbon's jobs, started as the host window starts them.</summary>
Public Class RibbonTests
    ''' <summary>
    ''' There are three sections. Section 1 has header K1, a footer with PAGE/NUMPAGES fields and
    ''' body Eins. Section 2 is landscape, with header K2, a frame "Bild" and body Zwei. Section 3
    ''' sets no header or footer of its own.
    ''' </summary>
    Private Const Drei = "#Kopfzeile K1" & vbLf & "#Fusszeile Seite { PAGE } von { NUMPAGES }" & vbLf & "Eins" & vbLf &
                         "#Abschnitt" & vbLf & "#Quer" & vbLf & "#Kopfzeile K2" & vbLf & "#Rahmen Bild" & vbLf & "Zwei" & vbLf &
                         "#Abschnitt" & vbLf & "Drei"
    ''' <summary>
    ''' The same app is passed to every Starte call and is then read by Kopf and the assertions.
    ''' </summary>
    Private app As Word.Application

    ''' <summary>
    ''' Sections are 1-based, as in Word, and only the primary header or footer is returned.
    ''' </summary>
    Private Shared Function Kopf(app As Word.Application, i As Integer, Optional fuss As Boolean = False) As Word.HeaderFooter
        Dim s = app.ActiveDocument.Sections(i)
        Return If(fuss, s.Footers, s.Headers)(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary)
    End Function

    <Fact>
    Sub Start_ZeigtTabMitGruppenUndKnoepfen()
        Dim ribbon = Starte(app, Drei)
        Dim tab = ribbon.Tabs.Single(Function(t) t.Label = "Tools für Abschnitte")
        ' The groups must appear in this order and hold 3, 2 and 1 buttons.
        Assert.Equal({"Anfügen und Entfernen:3", "Drucken:2", "Info:1"}, tab.Groups.Select(Function(g) g.Label & ":" & g.Items.Count))
        ' Every button in the tab needs both a label and an image.
        Assert.All(tab.Groups.SelectMany(Function(g) g.Items), Sub(b) Assert.True(b.Label <> "" AndAlso b.Image IsNot Nothing))
    End Sub

    <Fact>
    Sub Entfernen_MittlererAbschnitt()
        Dim ribbon = Starte(app, Drei)
        Setze_Cursor(app, "Zwei")
        Dim gesagt = Antworte(AddressOf Knopf(ribbon, "btn_Entfernen").PerformClick, "Yes")
        ' A middle section is named by its number in the confirmation text.
        Assert.Contains("den 2. Abschnitt löschen", gesagt.Single())
        ' Word's document Text ends with a paragraph mark (vbCr), and one section break now
        ' separates the two remaining bodies.
        Assert.Equal("Eins" & Word.Application.SectionBreak & "Drei" & vbCr, app.ActiveDocument.Text)
        ' The former section 3 keeps what it showed through its links, now as its own.
        Assert.Equal({"K2", "Seite { PAGE } von { NUMPAGES }"}, {Kopf(app, 2).Range.Text, Kopf(app, 2, True).Range.Text})
        ' The former section 3 must no longer be linked, or it would show section 1's header K1
        ' instead of K2.
        Assert.False(Kopf(app, 2).LinkToPrevious)
        ' No progress message may stay open after the removal.
        Assert.Empty(Application.OpenForms.OfType(Of frm_Mldg))
    End Sub

    <Fact>
    Sub Entfernen_ErsterUndLetzterAbschnitt()
        Dim ribbon = Starte(app, Drei)
        Setze_Cursor(app, "Eins")
        ' The first section gets its own wording, "den ersten Abschnitt", instead of a number.
        Assert.Contains("den ersten Abschnitt", Antworte(AddressOf Knopf(ribbon, "btn_Entfernen").PerformClick, "Yes").Single())
        Assert.Equal(2, app.ActiveDocument.Sections.Count)
        ' After section 1 is gone, the document begins with section 2's frame.
        Assert.StartsWith(Word.Application.FrameMark & "Bild", app.ActiveDocument.Text)

        ' Starte is called again with the same text, which gives a fresh three-section document
        ' for the last-section case.
        ribbon = Starte(app, Drei)
        Setze_Cursor(app, "Drei")
        Antworte(AddressOf Knopf(ribbon, "btn_Entfernen").PerformClick, "Yes")
        ' No empty section is left, and section 2 keeps its own page setup and header.
        Assert.Equal(2, app.ActiveDocument.Sections.Count)
        Assert.EndsWith("Zwei" & vbCr, app.ActiveDocument.Text)
        ' Orientation 1 is wdOrientLandscape, so section 2 kept the landscape setup it had from
        ' #Quer.
        Assert.Equal(1, app.ActiveDocument.Sections(2).PageSetup.Orientation)
        Assert.Equal("K2", Kopf(app, 2).Range.Text)
    End Sub

    <Fact>
    Sub Entfernen_NeinUndEinzigerAbschnitt()
        Dim ribbon = Starte(app, Drei)
        Setze_Cursor(app, "Zwei")
        Dim vorher = app.ActiveDocument.Text
        Assert.Contains("[No]", Antworte(AddressOf Knopf(ribbon, "btn_Entfernen").PerformClick, "No").Single())
        ' Answering No must leave the document text unchanged.
        Assert.Equal(vorher, app.ActiveDocument.Text)

        ribbon = Starte(app, "Nur ein Abschnitt")
        ' A document with one section cannot lose it, so only an OK message appears.
        Assert.Contains("Der einzige Absatz", Antworte(AddressOf Knopf(ribbon, "btn_Entfernen").PerformClick, "OK").Single())
    End Sub

    <Fact>
    Sub KeinDokument_JederKnopfMeldetEs()
        Dim ribbon = Starte(app)
        Dim gesagt = Antworte(Sub()
                                  For Each b In {"btn_Entfernen", "btn_AbschnittDrucken", "btn_AnfuegenNeu"}
                                      Knopf(ribbon, b).PerformClick()
                                  Next
                              End Sub, "OK", "OK", "OK")
        ' Entfernen reports the missing document in its own wording, while the other two buttons
        ' share the same message.
        Assert.Contains("Es ist kein Dokument aktiv, in dem", gesagt(0))
        Assert.Contains("Es ist kein Dokument aktiv!", gesagt(1))
        Assert.Contains("Es ist kein Dokument aktiv!", gesagt(2))
    End Sub

    <Theory>
    <InlineData("btn_AbschnittDrucken", "Zwei", "#Neustart 1", "Pages=s2")>
    <InlineData("btn_AktuelleSeiteDrucken", "Drei b", "#Neustart 1", "Pages=p2s3")>
    <InlineData("btn_AktuelleSeiteDrucken", "Drei b", "", "Pages=p4s3")>
    Sub Drucken_ZeigtDruckdialogMitSeiten(knopfName As String, cursor As String, neustart As String, erwartet As String)
        Dim ribbon = Starte(app, "Eins" & vbLf & "#Abschnitt" & vbLf & "Zwei" & vbLf & "#Abschnitt" & vbLf & neustart & vbLf &
                                 "Drei a" & vbLf & "#Seite" & vbLf & "Drei b")
        Setze_Cursor(app, cursor)
        Assert.Equal("wdDialogFilePrint: Range=wdPrintRangeOfPages " & erwartet, Ausgabe(AddressOf Knopf(ribbon, knopfName).PerformClick).Trim())
    End Sub

    <Fact>
    Sub AnfuegenNeu_HaengtLeerenAbschnittAn()
        Dim ribbon = Starte(app, Drei)
        Dim doc = app.ActiveDocument
        Knopf(ribbon, "btn_AnfuegenNeu").PerformClick()
        ' The new section must be added to the open document, with no second document created.
        Assert.Same(doc, app.ActiveDocument)
        Assert.Equal(1, app.Documents.Count)
        Assert.Equal(4, doc.Sections.Count)
        Dim neu = Kopf(app, 4, True)
        ' The new footer is empty, is not linked, and restarts page numbering at 1.
        Assert.Equal({"", "False", "True", "1"}, {neu.Range.Text, neu.LinkToPrevious.ToString, neu.PageNumbers.RestartNumberingAtSection.ToString, neu.PageNumbers.StartingNumber.ToString})
        ' Section 1's NUMPAGES field becomes SectionPages, so the page total counts within each
        ' section.
        Assert.Equal("Seite { PAGE } von { SectionPages }", Kopf(app, 1, True).Range.Text)
    End Sub

    <Fact>
    Sub AnfuegenVorhanden_HaengtGewaehlteDateiAn_AbbrechenLaesstAlles()
        Dim ribbon = Starte(app, Drei)
        Dim vorher = app.ActiveDocument.Text
        ' Cancelling the file dialog must leave the document unchanged.
        Antworte(AddressOf Knopf(ribbon, "btn_AnfuegenVorhanden").PerformClick, "Cancel")
        Assert.Equal(vorher, app.ActiveDocument.Text)

        Dim datei = Helfer.Datei("#Fusszeile { numpages } Seiten" & vbLf & "Anhang")
        ' The dialog's answer carries the file path and the Open button, separated by "|".
        Antworte(AddressOf Knopf(ribbon, "btn_AnfuegenVorhanden").PerformClick, datei & "|Open")
        Dim doc = app.ActiveDocument
        Assert.Equal(4, doc.Sections.Count)
        ' The original text stays in front, and the chosen file's content becomes section 4.
        Assert.StartsWith(vorher, doc.Text)
        Assert.Equal("Anhang" & vbCr, doc.Sections(4).Range.Text)
        ' Even the lowercase numpages field in the appended file becomes SectionPages, and its
        ' section restarts numbering.
        Assert.Equal("{ SectionPages } Seiten", Kopf(app, 4, True).Range.Text)
        Assert.True(Kopf(app, 4, True).PageNumbers.RestartNumberingAtSection)
    End Sub
End Class
