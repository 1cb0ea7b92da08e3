''' <summary>
''' Presents messages to the user in three ways. A three-choice question dialog returns the chosen
''' number. Click-to-dismiss message boxes take their style from an enum. A single non-modal
''' progress notice is created once, updated in place and closed on request. The notice lives in
''' _frm, which Show_ProzessMeldung and Kill_Meldung share, so a run of notices should end with
''' Kill_Meldung. Errors go to an owned cls_ErrorHandler: the question dialog shows them to the
''' user, and the notice records them without a box.
''' </summary>
Public Class cls_MessageHandler

    Public Enum enmMeldungsArt
        Standard_Information
        Wichtige_Information
        Fehler
    End Enum

    Private _eh As cls_ErrorHandler

    Private _frm As frm_Mldg = Nothing

    Public Sub New()
        _eh = New cls_ErrorHandler
    End Sub

    ''' <summary>
    ''' If the dialog throws, the function name is never assigned, so the result is 0.
    ''' </summary>
    Public Function Get_msgResult_Nr(ByVal Frage As String, ByVal msgResult1 As String,
                 ByVal msgResult2 As String,
                 ByVal msgResult3 As String,
                 Optional ByVal Default_msgResult As Integer = 1) As Byte

        Try
            ' Using disposes the dialog, because a form shown with ShowDialog is not disposed when
            ' it closes.
            Using frm = New frm_MsgBox(Frage, msgResult1, msgResult2, msgResult3, Default_msgResult)
                frm.ShowDialog()
                Get_msgResult_Nr = frm.msgResult
            End Using
        Catch ex As Exception
            _eh.DoFehlerbehandlung(ex, True)
        End Try

    End Function

    Public Sub Show_ClickMeldung(ByVal strMeldung As String, ByVal Art As enmMeldungsArt)

        Try

            ' An Art value outside the three members shows nothing, and any error here is
            ' swallowed.
            Select Case Art

                Case enmMeldungsArt.Standard_Information
                    MsgBox(strMeldung, vbInformation, "Information...")

                Case enmMeldungsArt.Wichtige_Information
                    MsgBox(strMeldung, vbExclamation, "Wichtige Information...")

                Case enmMeldungsArt.Fehler
                    MsgBox(strMeldung & vbCrLf & vbCrLf & "Unvorhergesehener Fehler! Bitte wenden Sie sich an den Programmierer!", vbCritical, "Fehler...")

            End Select

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Reuses one notice form. The first call opens it, and later calls only replace its text,
    ''' until the user closes it.
    ''' </summary>
    Public Sub Show_ProzessMeldung(ByVal strMeldung As String,
                         Optional ByVal strTitel As String = "Einen Moment Geduld bitte!")

        Try
            ' Closing a form shown with Show disposes it, so after the user closes the notice a
            ' new form is built.
            If _frm Is Nothing OrElse _frm.IsDisposed Then
                _frm = New frm_Mldg
                _frm.txt_Meldung.Text = strMeldung
                _frm.Show()
                _frm.Refresh()
            Else
                ' DoEvents lets pending messages run first. Refresh then repaints at once, so the
                ' new text appears even while the caller keeps the UI thread busy.
                System.Windows.Forms.Application.DoEvents()
                _frm.txt_Meldung.Text = strMeldung
                _frm.Refresh()
            End If
            ' Activate brings the notice to the front on every call, whether it is new or reused.
            _frm.Activate()
        Catch ex As Exception
            _eh.DoFehlerbehandlung(ex, False)
        End Try


    End Sub
    ''' <summary>
    ''' Clearing _frm makes the next Show_ProzessMeldung build a fresh form. Any error while closing
    ''' is ignored.
    ''' </summary>
    Public Sub Kill_Meldung()

        Try
            If Not _frm Is Nothing Then
                System.Windows.Forms.Application.DoEvents()
                _frm.Close()
                _frm.Dispose()
                _frm = Nothing
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
