Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Ribbon

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the add-in as the host window does, and answers its dialogs as a user would.</summary>
Module Helfer
    ''' <summary>Word with the given documents (stand-in format) open, the last one active; then
    ''' ThisAddIn, its ribbon and Load.</summary>
    Function Starte(ByRef app As Word.Application, ParamArray dokumente As String()) As RibbonBase
        app = New Word.Application
        For Each d In dokumente
            app.Documents.Open(Datei(d))
        Next
        Dim ribbon = New ThisAddIn(app).CreateRibbonObjects()(0)
        ribbon.PerformLoad()
        Return ribbon
    End Function

    Function Datei(inhalt As String) As String
        Dim pfad = IO.Path.GetTempFileName()
        IO.File.WriteAllText(pfad, inhalt)
        Return pfad
    End Function

    Function Knopf(ribbon As RibbonBase, name As String) As RibbonButton
        Return ribbon.Tabs.SelectMany(Function(t) t.Groups).SelectMany(Function(g) g.Items).Single(Function(b) b.Name = name)
    End Function

    ''' <summary>Puts the caret where the text first stands in the active document.</summary>
    Sub Setze_Cursor(app As Word.Application, text As String)
        Dim i = app.ActiveDocument.Text.IndexOf(text)
        app.Selection.Start = i
        app.Selection.End = i
    End Sub

    ''' <summary>Runs the action and answers each modal dialog it opens, in turn: "Eingabe|Knopf"
    ''' types Eingabe into the dialog's input box and clicks the button with that caption; a dialog
    ''' beyond them is closed. Returns,
    ''' for each dialog, its title, message, the texts of its visible controls and the focused one.</summary>
    Function Antworte(aktion As Action, ParamArray klicks As String()) As List(Of String)
        Dim gesagt As New List(Of String), erledigt As New HashSet(Of Form)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not erledigt.Contains(x))
                               If f Is Nothing Then Return
                               erledigt.Add(f)
                               Dim msg = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                               gesagt.Add(f.Text & vbLf & If(msg?.GetValue(f), "") & vbLf & String.Join(vbLf, Texte(f)) & vbLf & "Fokus: " & f.ActiveControl?.Text)
                               If gesagt.Count > klicks.Length Then f.Close() : Return
                               Dim k = klicks(gesagt.Count - 1).Split("|"c)
                               If k.Length = 2 Then Alle(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = k(0)
                               Alle(f).OfType(Of Button).First(Function(b) b.Text = k.Last).PerformClick()
                           End Sub
        t.Start()
        Try
            aktion()
        Finally
            t.Dispose()
        End Try
        Return gesagt
    End Function

    Function Alle(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Alle(x)))
    End Function

    Function Texte(c As Control) As IEnumerable(Of String)
        Return Alle(c).Where(Function(x) x.Visible AndAlso x.Text <> "").Select(Function(x) If(TypeOf x Is Button, "[" & x.Text & "]", x.Text))
    End Function

    ''' <summary>What Word's dialogs write to standard output while the action runs.</summary>
    Function Ausgabe(aktion As Action) As String
        Dim alt = Console.Out, neu As New IO.StringWriter
        Console.SetOut(neu)
        Try
            aktion()
        Finally
            Console.SetOut(alt)
        End Try
        Return neu.ToString
    End Function
End Module
