<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MsgBox
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_MsgBox))
        Me.lbl_1 = New System.Windows.Forms.Label()
        Me.btn_1 = New System.Windows.Forms.Button()
        Me.btn_2 = New System.Windows.Forms.Button()
        Me.btn_3 = New System.Windows.Forms.Button()
        Me.lbl_Titel = New System.Windows.Forms.Label()
        Me.pnl_Fuss = New System.Windows.Forms.Panel()
        Me.pnl_Haupt = New System.Windows.Forms.Panel()
        Me.pnl_Fuss.SuspendLayout()
        Me.pnl_Haupt.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_1
        '
        resources.ApplyResources(Me.lbl_1, "lbl_1")
        Me.lbl_1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lbl_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_1.Name = "lbl_1"
        '
        'btn_1
        '
        resources.ApplyResources(Me.btn_1, "btn_1")
        Me.btn_1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btn_1.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btn_1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gainsboro
        Me.btn_1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.btn_1.Name = "btn_1"
        Me.btn_1.UseVisualStyleBackColor = False
        '
        'btn_2
        '
        resources.ApplyResources(Me.btn_2, "btn_2")
        Me.btn_2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btn_2.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btn_2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gainsboro
        Me.btn_2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.btn_2.Name = "btn_2"
        Me.btn_2.UseVisualStyleBackColor = False
        '
        'btn_3
        '
        resources.ApplyResources(Me.btn_3, "btn_3")
        Me.btn_3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btn_3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_3.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btn_3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gainsboro
        Me.btn_3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.btn_3.Name = "btn_3"
        Me.btn_3.UseVisualStyleBackColor = False
        '
        'lbl_Titel
        '
        Me.lbl_Titel.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.lbl_Titel, "lbl_Titel")
        Me.lbl_Titel.Name = "lbl_Titel"
        '
        'pnl_Fuss
        '
        Me.pnl_Fuss.BackColor = System.Drawing.Color.LightSteelBlue
        Me.pnl_Fuss.Controls.Add(Me.btn_3)
        Me.pnl_Fuss.Controls.Add(Me.btn_2)
        Me.pnl_Fuss.Controls.Add(Me.btn_1)
        resources.ApplyResources(Me.pnl_Fuss, "pnl_Fuss")
        Me.pnl_Fuss.Name = "pnl_Fuss"
        '
        'pnl_Haupt
        '
        Me.pnl_Haupt.BackColor = System.Drawing.Color.LightSteelBlue
        Me.pnl_Haupt.Controls.Add(Me.lbl_1)
        resources.ApplyResources(Me.pnl_Haupt, "pnl_Haupt")
        Me.pnl_Haupt.Name = "pnl_Haupt"
        '
        'frm_MsgBox
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightYellow
        Me.Controls.Add(Me.pnl_Haupt)
        Me.Controls.Add(Me.pnl_Fuss)
        Me.Controls.Add(Me.lbl_Titel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "frm_MsgBox"
        Me.ShowInTaskbar = False
        Me.pnl_Fuss.ResumeLayout(False)
        Me.pnl_Haupt.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lbl_1 As Label
    Friend WithEvents btn_1 As Button
    Friend WithEvents btn_2 As Button
    Friend WithEvents btn_3 As Button
    Friend WithEvents lbl_Titel As Label
    Friend WithEvents pnl_Fuss As Panel
    Friend WithEvents pnl_Haupt As Panel
End Class
