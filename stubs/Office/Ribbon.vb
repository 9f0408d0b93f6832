' Stand-in for the VSTO runtime's ribbon types (Microsoft.Office.Tools.Ribbon), which can't be had here:
' only the members that the add-in calls, plus the Raise methods through which WordHost plays Word's part.

Namespace Microsoft.Office.Tools.Ribbon

    Public Enum RibbonControlIdType
        Custom
        Office
    End Enum

    ''' <summary>
    ''' These event arguments carry no Control, unlike VSTO's RibbonControlEventArgs, whose Control
    ''' names the control that raised the event, so a handler run under WordHost can learn the
    ''' control only from sender.
    ''' </summary>
    Public Class RibbonControlEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonControlId
        Public ControlIdType As RibbonControlIdType
    End Class

    ''' <summary>
    ''' What every ribbon control shares. The layout calls do nothing: WordHost lays the tab out itself.
    ''' </summary>
    Public Class RibbonControl
        Public Name, Label, ScreenTip, SuperTip, KeyTip As String
        Public Tag As Object
        Public Enabled As Boolean = True
        Public Visible As Boolean = True

        Public Sub SuspendLayout()
        End Sub
        Public Sub ResumeLayout(ByVal performLayout As Boolean)
        End Sub
        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonTab
        Inherits RibbonControl
        Public ReadOnly ControlId As New RibbonControlId
        Public ReadOnly Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonGroup
        Inherits RibbonControl
        Public ReadOnly Items As New List(Of RibbonControl)
    End Class

    Public Class RibbonDropDownItem
        Inherits RibbonControl
    End Class

    Public Class RibbonButton
        Inherits RibbonControl
        Public Event Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs)

        Public Sub RaiseClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs)
        End Sub
    End Class

    Public Class RibbonDropDown
        Inherits RibbonControl
        Public ReadOnly Items As New List(Of RibbonDropDownItem)
        Public ReadOnly Buttons As New List(Of RibbonButton)
        Public SelectedItemIndex As Integer
        Public Event SelectionChanged(ByVal sender As Object, ByVal e As RibbonControlEventArgs)

        Public Sub RaiseSelectionChanged()
            RaiseEvent SelectionChanged(Me, New RibbonControlEventArgs)
        End Sub
    End Class

    Public Class RibbonFactory
        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab
        End Function
        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup
        End Function
        Public Function CreateRibbonDropDown() As RibbonDropDown
            Return New RibbonDropDown
        End Function
        Public Function CreateRibbonDropDownItem() As RibbonDropDownItem
            Return New RibbonDropDownItem
        End Function
        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton
        End Function
    End Class

    Public Class RibbonBase
        Inherits System.ComponentModel.Component
        Public ReadOnly Factory As RibbonFactory
        Public ReadOnly Tabs As New List(Of RibbonTab)
        Public Name, RibbonType As String
        Public Event Load(ByVal sender As Object, ByVal e As RibbonUIEventArgs)
        Public Event Close(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New(ByVal factory As RibbonFactory)
            Me.Factory = factory
        End Sub

        Public Sub RaiseLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs)
        End Sub
        Public Sub RaiseClose()
            RaiseEvent Close(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace

Namespace Microsoft.Office.Tools.Word
    Public Class ApplicationFactory
        Public Function GetRibbonFactory() As Microsoft.Office.Tools.Ribbon.RibbonFactory
            Return New Microsoft.Office.Tools.Ribbon.RibbonFactory
        End Function
    End Class
End Namespace
