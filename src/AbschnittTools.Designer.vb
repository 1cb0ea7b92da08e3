Option Explicit On
Option Infer On

Partial Class AbschnittsTools
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Für die Unterstützung von Windows Forms-Designer erforderlich.
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        AddHandler btn_AnfuegenNeu.Click, AddressOf Anfuegen
        AddHandler btn_AnfuegenVorhanden.Click, AddressOf Anfuegen
    End Sub

    'Die Komponente überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Komponenten-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur wird vom Komponenten-Designer benötigt.
    'Das Bearbeiten ist mit dem Komponenten-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AbschnittsTools))
        Me.Tab1 = Me.Factory.CreateRibbonTab
        Me.Group1 = Me.Factory.CreateRibbonGroup
        Me.tab_AbschnittTools = Me.Factory.CreateRibbonTab
        Me.grp_Plus_Minus = Me.Factory.CreateRibbonGroup
        Me.btn_AnfuegenNeu = Me.Factory.CreateRibbonButton
        Me.btn_AnfuegenVorhanden = Me.Factory.CreateRibbonButton
        Me.btn_Entfernen = Me.Factory.CreateRibbonButton
        Me.grp_Drucken = Me.Factory.CreateRibbonGroup
        Me.btn_AbschnittDrucken = Me.Factory.CreateRibbonButton
        Me.btn_AktuelleSeiteDrucken = Me.Factory.CreateRibbonButton
        Me.grp_Info = Me.Factory.CreateRibbonGroup
        Me.btn_Info = Me.Factory.CreateRibbonButton
        Me.Tab1.SuspendLayout()
        Me.tab_AbschnittTools.SuspendLayout()
        Me.grp_Plus_Minus.SuspendLayout()
        Me.grp_Drucken.SuspendLayout()
        Me.grp_Info.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.Tab1.Groups.Add(Me.Group1)
        Me.Tab1.Label = "TabAddIns"
        Me.Tab1.Name = "Tab1"
        '
        'Group1
        '
        Me.Group1.Label = "Group1"
        Me.Group1.Name = "Group1"
        '
        'tab_AbschnittTools
        '
        Me.tab_AbschnittTools.Groups.Add(Me.grp_Plus_Minus)
        Me.tab_AbschnittTools.Groups.Add(Me.grp_Drucken)
        Me.tab_AbschnittTools.Groups.Add(Me.grp_Info)
        Me.tab_AbschnittTools.Label = "Tools für Abschnitte"
        Me.tab_AbschnittTools.Name = "tab_AbschnittTools"
        '
        'grp_Plus_Minus
        '
        Me.grp_Plus_Minus.Items.Add(Me.btn_AnfuegenNeu)
        Me.grp_Plus_Minus.Items.Add(Me.btn_AnfuegenVorhanden)
        Me.grp_Plus_Minus.Items.Add(Me.btn_Entfernen)
        Me.grp_Plus_Minus.Label = "Anfügen und Entfernen"
        Me.grp_Plus_Minus.Name = "grp_Plus_Minus"
        '
        'btn_AnfuegenNeu
        '
        Me.btn_AnfuegenNeu.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_AnfuegenNeu.Image = CType(resources.GetObject("btn_AnfuegenNeu.Image"), System.Drawing.Image)
        Me.btn_AnfuegenNeu.Label = "Anfügen neues Dokument"
        Me.btn_AnfuegenNeu.Name = "btn_AnfuegenNeu"
        Me.btn_AnfuegenNeu.ShowImage = True
        '
        'btn_AnfuegenVorhanden
        '
        Me.btn_AnfuegenVorhanden.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_AnfuegenVorhanden.Image = CType(resources.GetObject("btn_AnfuegenVorhanden.Image"), System.Drawing.Image)
        Me.btn_AnfuegenVorhanden.Label = "Anfügen Dokument"
        Me.btn_AnfuegenVorhanden.Name = "btn_AnfuegenVorhanden"
        Me.btn_AnfuegenVorhanden.ShowImage = True
        '
        'btn_Entfernen
        '
        Me.btn_Entfernen.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_Entfernen.Image = CType(resources.GetObject("btn_Entfernen.Image"), System.Drawing.Image)
        Me.btn_Entfernen.Label = "Abschnitt entfernen"
        Me.btn_Entfernen.Name = "btn_Entfernen"
        Me.btn_Entfernen.ShowImage = True
        '
        'grp_Drucken
        '
        Me.grp_Drucken.Items.Add(Me.btn_AbschnittDrucken)
        Me.grp_Drucken.Items.Add(Me.btn_AktuelleSeiteDrucken)
        Me.grp_Drucken.Label = "Drucken"
        Me.grp_Drucken.Name = "grp_Drucken"
        '
        'btn_AbschnittDrucken
        '
        Me.btn_AbschnittDrucken.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_AbschnittDrucken.Image = CType(resources.GetObject("btn_AbschnittDrucken.Image"), System.Drawing.Image)
        Me.btn_AbschnittDrucken.Label = "Aktuellen Abschnitt drucken"
        Me.btn_AbschnittDrucken.Name = "btn_AbschnittDrucken"
        Me.btn_AbschnittDrucken.ShowImage = True
        '
        'btn_AktuelleSeiteDrucken
        '
        Me.btn_AktuelleSeiteDrucken.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_AktuelleSeiteDrucken.Image = CType(resources.GetObject("btn_AktuelleSeiteDrucken.Image"), System.Drawing.Image)
        Me.btn_AktuelleSeiteDrucken.Label = "Aktuelle Seite drucken"
        Me.btn_AktuelleSeiteDrucken.Name = "btn_AktuelleSeiteDrucken"
        Me.btn_AktuelleSeiteDrucken.ShowImage = True
        '
        'grp_Info
        '
        Me.grp_Info.Items.Add(Me.btn_Info)
        Me.grp_Info.Label = "Info"
        Me.grp_Info.Name = "grp_Info"
        '
        'btn_Info
        '
        Me.btn_Info.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_Info.Image = CType(resources.GetObject("btn_Info.Image"), System.Drawing.Image)
        Me.btn_Info.Label = "Informationen zu diesem AddIn"
        Me.btn_Info.Name = "btn_Info"
        Me.btn_Info.ShowImage = True
        '
        'AbschnittsTools
        '
        Me.Name = "AbschnittsTools"
        Me.RibbonType = "Microsoft.Word.Document"
        Me.Tabs.Add(Me.Tab1)
        Me.Tabs.Add(Me.tab_AbschnittTools)
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.tab_AbschnittTools.ResumeLayout(False)
        Me.tab_AbschnittTools.PerformLayout()
        Me.grp_Plus_Minus.ResumeLayout(False)
        Me.grp_Plus_Minus.PerformLayout()
        Me.grp_Drucken.ResumeLayout(False)
        Me.grp_Drucken.PerformLayout()
        Me.grp_Info.ResumeLayout(False)
        Me.grp_Info.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents Group1 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents tab_AbschnittTools As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents grp_Plus_Minus As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btn_AnfuegenVorhanden As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_Entfernen As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents grp_Drucken As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btn_AbschnittDrucken As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_AktuelleSeiteDrucken As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents grp_Info As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btn_Info As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_AnfuegenNeu As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class

Partial Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonReadOnlyCollection

    <System.Diagnostics.DebuggerNonUserCode()>
    Friend ReadOnly Property AbschnittsTools() As AbschnittsTools
        Get
            Return Me.GetRibbon(Of AbschnittsTools)()
        End Get
    End Property
End Class
