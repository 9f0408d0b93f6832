''' <summary>
''' Word starts the add-in here, handing in the VSTO factory and its Application.
''' </summary>
Public Class ThisAddIn
    Public ReadOnly Application As Microsoft.Office.Interop.Word.Application
    Public ReadOnly Ribbon As Ribbon1

    Public Sub New(ByVal pobjFactory As Microsoft.Office.Tools.Word.ApplicationFactory, ByVal pobjApplication As Microsoft.Office.Interop.Word.Application)
        Application = pobjApplication
        Globals.Factory = pobjFactory
        Globals.ThisAddIn = Me
        Ribbon = New Ribbon1
    End Sub
End Class

Friend NotInheritable Class Globals
    Friend Shared Factory As Microsoft.Office.Tools.Word.ApplicationFactory
    Friend Shared ThisAddIn As ThisAddIn
End Class
