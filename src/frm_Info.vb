''' <summary>
''' Info dialog that closes with a Cancel result and opens its link label's text through the shell.
''' </summary>
Public Class frm_Info

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub frm_Info_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The label's own Text is passed to Process.Start, so it must be an openable target. A failed
    ''' start is ignored.
    ''' </summary>
    Private Sub lnk_Privofen_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnk_Privofen.LinkClicked
        Try
            System.Diagnostics.Process.Start(TryCast(sender, LinkLabel).Text)
        Catch ex As Exception
        End Try

    End Sub

End Class
