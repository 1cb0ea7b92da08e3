Imports Microsoft.Office.Interop

''' <summary>The Info dialog, and the message and error helpers as the add-in calls them.</summary>
Public Class HelperTests
    <Fact>
    Sub Info_ZeigtNameLinkLizenz_SchliessenSchliesst()
        Dim app As Word.Application = Nothing
        Dim ribbon = Starte(app)
        Dim gesagt = Antworte(AddressOf Knopf(ribbon, "btn_Info").PerformClick, "Schließen").Single()
        For Each erwartet In {"Abschnitt-Tools 1.0", "www.abschnitt-tools.example", "Gewährleistung", "[Schließen]"}
            Assert.Contains(erwartet, gesagt)
        Next
        ' No frm_Info may remain in OpenForms once Schließen has been answered.
        Assert.Empty(Application.OpenForms.OfType(Of frm_Info))
    End Sub

    <Fact>
    Sub ClickMeldung_DreiArten()
        ' Each of the three message kinds is shown once, in enum order, and each gets one OK.
        Dim mh As New cls_MessageHandler
        Dim gesagt = Antworte(Sub()
                                  For Each art In {cls_MessageHandler.enmMeldungsArt.Standard_Information, cls_MessageHandler.enmMeldungsArt.Wichtige_Information, cls_MessageHandler.enmMeldungsArt.Fehler}
                                      mh.Show_ClickMeldung("Text", art)
                                  Next
                              End Sub, "OK", "OK", "OK")
        Assert.StartsWith("Information..." & vbLf & "Text", gesagt(0))
        Assert.StartsWith("Wichtige Information..." & vbLf & "Text", gesagt(1))
        ' Only the Fehler kind adds a blank line and "Unvorhergesehener Fehler!" after the text,
        ' joined with vbCrLf twice, while the heading is joined with vbLf.
        Assert.StartsWith("Fehler..." & vbLf & "Text" & vbCrLf & vbCrLf & "Unvorhergesehener Fehler!", gesagt(2))
    End Sub

    <Fact>
    Sub ProzessMeldung_EinFormularBisKill()
        Dim mh As New cls_MessageHandler
        mh.Show_ProzessMeldung("Eins")
        Dim frm = Application.OpenForms.OfType(Of frm_Mldg).Single()
        ' A second call must reuse the open frm_Mldg rather than open another one.
        mh.Show_ProzessMeldung("Zwei")
        Assert.Same(frm, Application.OpenForms.OfType(Of frm_Mldg).Single())
        ' The form's text list holds only "Zwei", so the earlier text was replaced, not appended.
        Assert.Equal({"Zwei"}, Texte(frm))
        mh.Kill_Meldung()
        Assert.Empty(Application.OpenForms.OfType(Of frm_Mldg))
        mh.Show_ProzessMeldung("Drei")
        ' After Kill_Meldung a new call creates a fresh instance, not the closed one.
        Assert.NotSame(frm, Application.OpenForms.OfType(Of frm_Mldg).Single())
        ' This closes the form so that later tests which expect no frm_Mldg in OpenForms are not
        ' affected.
        mh.Kill_Meldung()
    End Sub

    <Theory>
    <InlineData("Eins", 1)>
    <InlineData("Drei", 3)>
    Sub MsgResult_LeererTitelVerstecktKnopf_StandardHatFokus(klick As String, erwartet As Byte)
        Dim nr As Byte
        ' The empty second title hides that button, so only two buttons show, yet the result is
        ' the title's position: clicking "Drei" returns 3, not 2.
        Dim gesagt = Antworte(Sub() nr = New cls_MessageHandler().Get_msgResult_Nr("Welche?", "Eins", "", "Drei", erwartet), klick).Single()
        Assert.EndsWith("Fokus: " & klick, gesagt)
        Assert.Equal(erwartet, nr)
        ' There are exactly two bracketed button entries, and none for the empty title.
        Assert.Equal({"[Drei]", "[Eins]"}, gesagt.Split(CChar(vbLf)).Where(Function(t) t.StartsWith("[")))
        Assert.Contains("Welche?", gesagt)
    End Sub

    <Fact>
    Sub Fehlerbehandlung_BerichtNurMitAnzeige()
        Dim eh As New cls_ErrorHandler
        Dim ex As Exception = Nothing
        ' The exception is thrown and caught so that TargetSite is set, because an exception that
        ' was never thrown has TargetSite Nothing and ex.TargetSite.ToString would fail.
        Try
            Throw New InvalidOperationException("Kaputt")
        Catch e As Exception
            ex = e
        End Try
        Dim gesagt = Antworte(Sub() eh.DoFehlerbehandlung(ex, "Abschnitt 3", True), "OK").Single()
        For Each erwartet In {"Nicht behandelte Fehlersituation:", "Kaputt", "Abschnitt 3", "Fehler in Modul: " & ex.TargetSite.ToString}
            Assert.Contains(erwartet, gesagt)
        Next
        ' With the show flag False no dialog appears, so Antworte returns an empty list.
        Assert.Empty(Antworte(Sub() eh.DoFehlerbehandlung(ex, False)))
    End Sub
End Class
