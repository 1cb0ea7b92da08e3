' Stand-in for the VSTO runtime (Microsoft.Office.Tools): the ribbon types that the add-in's
' designer code builds its tab with, and the factory it gets them from. It draws nothing: the host
' window shows the ribbon and raises Load and a button's Click through PerformLoad/PerformClick.

Namespace Microsoft.Office.Core
    Public Enum RibbonControlSize
        RibbonControlSizeRegular
        RibbonControlSizeLarge
    End Enum
End Namespace

Namespace Microsoft.Office.Tools.Word
    ''' <summary>The type of the add-in's Globals.Factory.</summary>
    Public Class ApplicationFactory
        Public Function GetRibbonFactory() As Ribbon.RibbonFactory
            Return New Ribbon.RibbonFactory
        End Function
    End Class
End Namespace

Namespace Microsoft.Office.Tools.Ribbon
    Public Enum RibbonControlIdType
        Custom
        Office
    End Enum

    Public Class RibbonControlId
        Public ControlIdType As RibbonControlIdType
    End Class

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonControlEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonFactory
        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab
        End Function

        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup
        End Function

        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton
        End Function
    End Class

    Public Class RibbonComponent
        Inherits System.ComponentModel.Component
        Public Name As String
        Public Label As String

        ''' <summary>
        ''' SuspendLayout, ResumeLayout and PerformLayout do nothing in this stub, whereas in VSTO
        ''' they pause and then apply the ribbon's layout while designer code adds controls.
        ''' </summary>
        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(performLayout As Boolean)
        End Sub

        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonTab
        Inherits RibbonComponent
        Public ReadOnly ControlId As New RibbonControlId
        Public ReadOnly Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent
        Public ReadOnly Items As New List(Of RibbonButton)
    End Class

    Public Class RibbonButton
        Inherits RibbonComponent
        Public ControlSize As Microsoft.Office.Core.RibbonControlSize
        Public Image As System.Drawing.Image
        Public ShowImage As Boolean
        Public Event Click(sender As Object, e As RibbonControlEventArgs)

        Public Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs)
        End Sub
    End Class

    Public Class RibbonBase
        Inherits RibbonComponent
        Public ReadOnly Factory As RibbonFactory
        Public RibbonType As String
        Public ReadOnly Tabs As New List(Of RibbonTab)
        Public Event Load(sender As Object, e As RibbonUIEventArgs)

        Public Sub New(factory As RibbonFactory)
            Me.Factory = factory
        End Sub

        Public Sub PerformLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs)
        End Sub
    End Class

    ''' <summary>The ribbons that an add-in has created, found by their type.</summary>
    Public Class RibbonReadOnlyCollection
        Inherits List(Of RibbonBase)

        Public Function GetRibbon(Of T As RibbonBase)() As T
            Return OfType(Of T)().FirstOrDefault()
        End Function
    End Class
End Namespace
