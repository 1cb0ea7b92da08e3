Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop

''' <summary>
''' The add-in's start. Word creates it with its Application and then asks it for its ribbons.
''' </summary>
Public Class ThisAddIn
    Public ReadOnly Application As Word.Application

    Public Sub New(Application As Word.Application)
        Me.Application = Application
        Globals.ThisAddIn = Me
    End Sub

    Public Function CreateRibbonObjects() As RibbonBase()
        Return {New AbschnittsTools}
    End Function
End Class

Friend NotInheritable Class Globals
    Friend Shared ThisAddIn As ThisAddIn
    Friend Shared ReadOnly Factory As New Microsoft.Office.Tools.Word.ApplicationFactory
End Class
