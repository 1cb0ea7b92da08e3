<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Mldg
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
        Me.txt_Meldung = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txt_Meldung
        '
        Me.txt_Meldung.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Meldung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Meldung.Multiline = True
        Me.txt_Meldung.Name = "txt_Meldung"
        Me.txt_Meldung.ReadOnly = True
        Me.txt_Meldung.TabIndex = 0
        Me.txt_Meldung.TabStop = False
        '
        'frm_Mldg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 80)
        Me.ControlBox = False
        Me.Controls.Add(Me.txt_Meldung)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frm_Mldg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Einen Moment Geduld bitte!"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_Meldung As System.Windows.Forms.TextBox

End Class
