' Handles an exception by building a German user message from the exception's text, an optional
' remark and the method that threw, and shows it in a critical message box when asked to. The
' application name and version come from the assembly info or from the constructor arguments. The
' short overload passes an empty remark to the full overload. Option Compare Text makes this
' file's string comparisons ignore case.
Option Compare Text
Public Class cls_ErrorHandler

    Private _LoggingIO As Boolean = True
    Private _ex As Exception

    Private _AppName As String = ""
    Private _AppVersion As String = ""

    Public Sub New()
        _AppName = My.Application.Info.AssemblyName
        _AppVersion = My.Application.Info.Version.ToString
    End Sub

    Public Sub New(AppName As String, Version As String)
        _AppName = AppName
        _AppVersion = Version
    End Sub
    Public Property AppName As String
        Get
            Return _AppName
        End Get
        Set(value As String)
            _AppName = value
        End Set
    End Property

    Public Property AppVersion As String
        Get
            Return _AppVersion
        End Get
        Set(value As String)
            _AppVersion = value
        End Set
    End Property

    ''' <summary>
    ''' Passing an empty remark makes the full overload leave out the remark block. The display flag
    ''' is passed through unchanged.
    ''' </summary>
    Overloads Sub DoFehlerbehandlung(ex As Exception, Optional ByRef MitAnzeigeFuerBenutzer As Boolean = True)
        DoFehlerbehandlung(ex, "", MitAnzeigeFuerBenutzer)
    End Sub

    Overloads Sub DoFehlerbehandlung(ex As Exception, Bemerkungen As String, Optional ByRef MitAnzeigeFuerBenutzer As Boolean = True)

        Dim ie As Exception = Nothing
        Dim msg As String = ""
        Dim AnzeigeMsg As String = ""
        Dim Modul As String
        ' TargetSite is Nothing for an exception that was never thrown, so "-" stands in and the
        ' module line is never blank.
        If ex.TargetSite IsNot Nothing Then
            Modul = ex.TargetSite.ToString
        Else
            Modul = "-"
        End If
        Dim Trace As String = ex.StackTrace

        msg = "" & vbCrLf & Now()
        msg += vbCrLf & "[FEHLER]  " & ex.Message & vbCrLf
        msg += vbCrLf & "[MODUL]  " & Modul & vbCrLf
        msg += vbCrLf & "[KLASSE]  " & ex.GetType().ToString & vbCrLf
        If Not Bemerkungen = "" Then msg += vbCrLf & "[BEMERKUNG]  " & Bemerkungen & vbCrLf
        msg += vbCrLf & "[FEHLERPFAD]  " & vbCrLf & Trace & vbCrLf
        msg += vbCrLf & "[VERSION]  " & _AppVersion


        ' The user text uses vbCr breaks. For message "x" with no remark it reads: "x", the
        ' contact line, a blank line, "Details zum Fehler:", then "Fehler in Modul: -".
        AnzeigeMsg = AnzeigeMsg + ex.Message & vbCr

        AnzeigeMsg += "Bitte informieren Sie den Programmierer: info@abschnitt-tools.example" & vbCr & vbCr
        ' Len of Nothing is 0, so a Nothing remark is treated like an empty one. A remark that is
        ' present sits between blank lines, above the details.
        If Len(Bemerkungen) > 0 Then AnzeigeMsg = AnzeigeMsg & vbCr & Bemerkungen & vbCr & vbCr
        AnzeigeMsg += "Details zum Fehler:" & vbCr
        AnzeigeMsg = AnzeigeMsg + "Fehler in Modul: " & Modul

        Try
            ie = ex.InnerException

            If Not ie Is Nothing Then
                Dim InnerModul As String = "-"
                If ie.TargetSite IsNot Nothing Then InnerModul = ie.TargetSite.ToString
                msg = msg + vbCrLf & "[INNERER FEHLER in Modul " & InnerModul & "] " & vbCrLf & "[FEHLERPFAD] " & ie.StackTrace
            End If


            ' With the flag False, nothing is shown to the user.
            If MitAnzeigeFuerBenutzer Then
                MsgBox(AnzeigeMsg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Nicht behandelte Fehlersituation:")
            End If


        Catch ex2 As Exception
            ' A failure inside this block, including the message box itself, is shown as its full
            ' text in a plain box rather than raised to the caller.
            MsgBox(ex2.ToString)
        End Try

    End Sub

End Class
