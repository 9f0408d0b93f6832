Imports StoryPlannerMethods
Imports StoryPlannerToolsAddin_2015
Imports Word = Microsoft.Office.Interop.Word

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the add-in started as WordHost starts it, the answer to a modal dialog, and the
''' library's windows.
''' </summary>
Module Host
    Private mobjAddIn As ThisAddIn
    Friend ReadOnly AppDataPath As String = New StoryPlannerLibrary().AppDataPath

    ''' <summary>
    ''' Word's Application with one blank document, then ThisAddIn; the evaluation form is passed with
    ''' Continue, as a user does.
    ''' </summary>
    Friend Function StartAddIn() As ThisAddIn
        Dim objApp As New Word.Application
        Call objApp.Documents.Add()
        Call WhenDialogShows(Sub(frmDialog) CType(frmDialog, StillEvaluation).btnContinue.PerformClick())
        Return New ThisAddIn(New Microsoft.Office.Tools.Word.ApplicationFactory, objApp)
    End Function

    Friend ReadOnly Property AddIn As ThisAddIn
        Get
            If mobjAddIn Is Nothing Then mobjAddIn = StartAddIn()
            Return mobjAddIn
        End Get
    End Property

    ''' <summary>
    ''' Answers the next modal dialog from a timer, which ticks inside its ShowDialog.
    ''' </summary>
    Friend Sub WhenDialogShows(ByVal pobjAnswer As Action(Of Form))
        Dim tmrAnswer As New Timer With {.Interval = 50}
        AddHandler tmrAnswer.Tick,
            Sub()
                Dim frmDialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(frm) frm.Modal)
                If frmDialog Is Nothing Then Exit Sub
                tmrAnswer.Dispose()
                Call pobjAnswer(frmDialog)
            End Sub
        tmrAnswer.Start()
    End Sub

    Friend Function WindowText(ByVal pstrTitle As String) As String
        Return Application.OpenForms.Cast(Of Form).Last(Function(frm) frm.Text = pstrTitle).Controls(0).Text
    End Function

    Friend Function DataLine(ByVal pstrFile As String, ByVal pintLine As Integer) As String()
        Return File.ReadAllLines(AppDataPath & pstrFile)(pintLine).Split("~"c)
    End Function
End Module
