<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Info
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Info))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.lbl_Lizenz = New System.Windows.Forms.Label()
        Me.lnk_Privofen = New System.Windows.Forms.LinkLabel()
        Me.lbl_Programmname = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(535, 28)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(77, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(536, 34)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Schließen"
        '
        'lbl_Lizenz
        '
        Me.lbl_Lizenz.Location = New System.Drawing.Point(12, 59)
        Me.lbl_Lizenz.Name = "lbl_Lizenz"
        Me.lbl_Lizenz.Size = New System.Drawing.Size(600, 51)
        Me.lbl_Lizenz.TabIndex = 1
        Me.lbl_Lizenz.Text = resources.GetString("lbl_Lizenz.Text")
        '
        'lnk_Privofen
        '
        Me.lnk_Privofen.ActiveLinkColor = System.Drawing.Color.Red
        Me.lnk_Privofen.AutoSize = True
        Me.lnk_Privofen.LinkColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lnk_Privofen.Location = New System.Drawing.Point(11, 39)
        Me.lnk_Privofen.Name = "lnk_Privofen"
        Me.lnk_Privofen.Size = New System.Drawing.Size(96, 13)
        Me.lnk_Privofen.TabIndex = 2
        Me.lnk_Privofen.TabStop = True
        Me.lnk_Privofen.Text = "www.abschnitt-tools.example"
        '
        'lbl_Programmname
        '
        Me.lbl_Programmname.AutoSize = True
        Me.lbl_Programmname.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Programmname.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Programmname.Name = "lbl_Programmname"
        Me.lbl_Programmname.Size = New System.Drawing.Size(145, 20)
        Me.lbl_Programmname.TabIndex = 3
        Me.lbl_Programmname.Text = "Abschnitt-Tools 1.0"
        '
        'frm_Info
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(625, 132)
        Me.ControlBox = False
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.lbl_Programmname)
        Me.Controls.Add(Me.lnk_Privofen)
        Me.Controls.Add(Me.lbl_Lizenz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Info"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Informationen zu diesem Add-In"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lbl_Lizenz As System.Windows.Forms.Label
    Friend WithEvents lnk_Privofen As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_Programmname As System.Windows.Forms.Label

End Class
