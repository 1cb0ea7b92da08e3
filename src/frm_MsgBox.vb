''' <summary>
''' A three-button prompt dialog: the constructor puts the prompt text in the label, shows only
''' buttons given a non-empty caption, and focuses the chosen default button. Clicking a button
''' stores its number (1, 2 or 3) in msgResult and hides the form. The caller creates the form,
''' shows it, then reads msgResult.
''' </summary>
Public Class frm_MsgBox
    '   1 = btn_1.Clicked
    '   2 = btn_2.Clicked
    '   3 = btn_3.Clicked
    Public Property msgResult() As String
        Get
            ' The Byte field comes back as its digit text, so a click on btn_2 reads back as "2".
            Return _msgResult
        End Get
        Set(ByVal Value As String)
            _msgResult = Value
        End Set
    End Property

    ''' <summary>
    ''' It stays 0 if the form is dismissed without a button click.
    ''' </summary>
    Private _msgResult As Byte = 0

    Private Sub frm_MsgBox_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Public Sub New(Prompt As String, Optional btn1_Caption As String = "", Optional btn2_Caption As String = "", Optional btn3_Caption As String = "", Optional Default_msgResult As Integer = 1)
        InitializeComponent()

        lbl_1.Text = Prompt
        ' A caption that is Nothing compares equal to "", so that button is hidden too.
        If btn1_Caption > "" Then
            btn_1.Text = btn1_Caption
        Else
            btn_1.Visible = False
        End If

        If btn2_Caption > "" Then
            btn_2.Text = btn2_Caption
        Else
            btn_2.Visible = False
        End If

        If btn3_Caption > "" Then
            btn_3.Text = btn3_Caption
        Else
            btn_3.Visible = False
        End If

        ' Values other than 1 to 3 leave focus where the designer put it.
        Select Case Default_msgResult
            Case 1
                Me.ActiveControl = btn_1
            Case 2
                Me.ActiveControl = btn_2
            Case 3
                Me.ActiveControl = btn_3
        End Select

    End Sub

#Region "internal button events"

    Private Sub btn_1_Click(sender As Object, e As EventArgs) Handles btn_1.Click
        msgResult = 1
        ' Hide rather than close, so the instance survives and the caller can still read
        ' msgResult.
        Me.Hide()
    End Sub

    Private Sub btn_2_Click(sender As Object, e As EventArgs) Handles btn_2.Click
        msgResult = 2
        Me.Hide()
    End Sub

    Private Sub btn_3_Click(sender As Object, e As EventArgs) Handles btn_3.Click
        msgResult = 3
        Me.Hide()
    End Sub

    Private Sub lbl_Titel_Click(sender As Object, e As EventArgs) Handles lbl_Titel.Click

    End Sub

#End Region

End Class
