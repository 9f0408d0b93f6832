Imports Microsoft.Office.Tools.Ribbon
Imports StoryPlannerMethods
Imports Word = Microsoft.Office.Interop.Word

Public Class JobTests
    ''' <summary>
    ''' The Word instance the add-in runs in; documents created through it become the active one,
    ''' which is where the ribbon handlers under test are expected to act.
    ''' </summary>
    Private ReadOnly mobjApp As Word.Application = AddIn.Application

    ''' <summary>
    ''' A new active document holding the text, with the selection from pintStart to pintEnd.
    ''' </summary>
    Private Function NewDocument(ByVal pstrText As String, Optional ByVal pintStart As Integer = 0, Optional ByVal pintEnd As Integer = 0) As Word.Document
        ' Documents.Add makes the new document active, so the Selection below refers to it; the
        ' text is set first so pintStart and pintEnd are character offsets into pstrText, and the
        ' defaults 0, 0 leave a bare caret at the start.
        Dim objDocument As Word.Document = mobjApp.Documents.Add()
        objDocument.Range().Text = pstrText
        mobjApp.Selection.Start = pintStart
        mobjApp.Selection.End = pintEnd
        Return objDocument
    End Function

    Private Function ControlNamed(ByVal pstrName As String) As RibbonControl
        ' Single fails the test unless the ribbon has exactly one tab and the name matches exactly
        ' one control across all its groups.
        Return AddIn.Ribbon.Tabs.Single.Groups.SelectMany(Function(objGroup) objGroup.Items).Single(Function(objControl) objControl.Name = pstrName)
    End Function

    <Theory>
    <InlineData("ddlDramaticElements", "DramaticElements.txt")>
    <InlineData("ddlCharacters", "Characters.txt")>
    <InlineData("ddlEmotions", "Emotions.txt")>
    <InlineData("ddlBodyLanguage", "BodyLanguage.txt")>
    <InlineData("ddlDisorders", "MentalDisorders.txt")>
    Public Sub ChoosingAnEntryShowsItsText(ByVal pstrDropDown As String, ByVal pstrFile As String)
        Dim ddlList As RibbonDropDown = ControlNamed(pstrDropDown)
        ddlList.SelectedItemIndex = 1
        ' The selection handler is run by raising the event directly, as a user's choice would.
        Call ddlList.RaiseSelectionChanged()

        ' Field 0 of the matching data line is expected as the window title and field 1 as its
        ' body.
        Dim arrEntry() As String = DataLine(pstrFile, 1)
        Assert.Equal(arrEntry(1), WindowText(arrEntry(0)))
    End Sub

    <Theory>
    <InlineData("btnHumorKinds", "Kinds Of Humor", "HumorKinds.txt")>
    <InlineData("btnHumorWDRules", "WD Rules", "HumorWDRules.txt")>
    <InlineData("btnHelp", "Story Planner Tools Help", "Help.txt")>
    Public Sub ButtonsShowTheirTexts(ByVal pstrButton As String, ByVal pstrTitle As String, ByVal pstrFile As String)
        Call CType(ControlNamed(pstrButton), RibbonButton).RaiseClick()
        ' The file is read line by line and rejoined with vbNewLine, so the expected body does not
        ' depend on the file's own line endings.
        Assert.Equal(String.Join(vbNewLine, File.ReadAllLines(AppDataPath & pstrFile)), WindowText(pstrTitle))
    End Sub

    <Fact>
    Public Sub WordClosingClosesTheLibrarysWindows()
        Call AddIn.Ribbon.btnHelp.RaiseClick()
        ' The newest open form is taken to be the one the Help click just opened.
        Dim frmHelp As Form = Application.OpenForms.Cast(Of Form).Last()
        Call AddIn.Ribbon.RaiseClose()
        ' Closing the ribbon is expected to dispose the forms the library opened, not just hide
        ' them.
        Assert.True(frmHelp.IsDisposed)
    End Sub

    <Fact>
    Public Sub AMissingListFileLeavesItsArrayNothing()
        ' A missing list file must yield Nothing rather than throw or give an empty array.
        Assert.Null(New StoryPlannerLibrary().LoadList("NoSuchList"))
    End Sub

    <Fact>
    Public Sub APlotIsInsertedAtTheSelection()
        ' Offset 7 is just after "Begin. " (six characters plus the space), so the plot lands
        ' between the two sentences.
        Dim objDocument As Word.Document = NewDocument("Begin. End.", 7, 7)
        AddIn.Ribbon.ddlPlots.SelectedItemIndex = 0
        Call AddIn.Ribbon.ddlPlots.RaiseSelectionChanged()

        Dim arrPlot() As String = DataLine("Plots.txt", 0)
        ' Plot name and plot text each end in a paragraph mark, which is why "End." starts a new
        ' paragraph.
        Assert.Equal("Begin. " & arrPlot(0) & vbCr & arrPlot(1) & vbCr & "End.", objDocument.Range().Text)
    End Sub

    <Fact>
    Public Sub ParseChecksTheSelectionOrElseTheWholeDocument()
        Dim strVery As String = DataLine("ParseRules.txt", 0)(1)
        ' Offsets 0 to 18 cover only "It was very dark. ", so the first parse should find one
        ' "very".
        Call NewDocument("It was very dark. She felt VERY cold; every step hurt.", 0, 18)
        Call AddIn.Ribbon.btnParse.RaiseClick()
        Assert.Equal("very (1): " & strVery & vbNewLine, WindowText("Parse"))

        ' Collapsing the selection to a caret makes Parse fall back to the whole document: "very"
        ' and "VERY" give a count of 2 with case ignored, while "every" is not counted, so
        ' matching is by whole word.
        mobjApp.Selection.End = 0
        Call AddIn.Ribbon.btnParse.RaiseClick()
        Assert.Equal("very (2): " & strVery & vbNewLine & "felt (1): " & DataLine("ParseRules.txt", 4)(1) & vbNewLine, WindowText("Parse"))

        ' With no selection and no listed phrase, the no-match message replaces the list.
        Call NewDocument("Nothing to see.")
        Call AddIn.Ribbon.btnParse.RaiseClick()
        Assert.Equal("None of the problem phrases was found.", WindowText("Parse"))
    End Sub

    <Fact>
    Public Sub FootnotesGoToTheFirstOccurrenceOfEachPhrase()
        Dim objDocument As Word.Document = NewDocument("The mill stood by the Mill pond.")
        Dim strFile As String = Path.GetTempFileName()
        ' Lines are phrase~note; the phrase with no match is reported under Not found, and the
        ' line with no ~ is expected to add to neither the count nor the list.
        File.WriteAllLines(strFile, {"mill~A water mill.", "castle~Not in the text.", "a line without a note"})

        Call New StoryPlannerLibrary().CreateFootnotesFrom(mobjApp, strFile)

        ' "mill" spans offsets 4 to 8, so the reference sits right after its first occurrence;
        ' Single also proves the later "Mill" got no second note.
        Assert.Equal(8, objDocument.Footnotes.Single.Reference.Start)
        Assert.Equal("A water mill.", objDocument.Footnotes.Single.Range.Text)
        Assert.Equal("1 footnote(s) made." & vbNewLine & "Not found:" & vbNewLine & "castle", WindowText("Create Footnote"))
    End Sub

    <Fact>
    Public Sub SynonymsOfAListedAndAnUnlistedWord()
        Dim arrEntry() As String = DataLine("Thesaurus.txt", 0)
        ' The word is upper-cased to show the lookup ignores case, while the window title keeps
        ' the word as given.
        Call New StoryPlannerLibrary().FindSynonymsOf(arrEntry(0).ToUpper)
        Assert.Equal("Synonyms: " & arrEntry(1) & vbNewLine & "Antonyms: " & arrEntry(2), WindowText(arrEntry(0).ToUpper))

        Call New StoryPlannerLibrary().FindSynonymsOf("zyx")
        Assert.Equal("zyx is not in the thesaurus.", WindowText("zyx"))
    End Sub

    <Fact>
    Public Sub AStructureButtonMakesADocumentFromItsTemplate()
        ' Buttons(0) is the first template button, ahead of the Save As and Delete entries.
        Dim btnStructure As RibbonButton = AddIn.Ribbon.ddlStructures.Buttons(0)
        Dim objBefore As Word.Document = mobjApp.ActiveDocument
        Call btnStructure.RaiseClick()

        Assert.NotSame(objBefore, mobjApp.ActiveDocument)
        ' The template's text is expected to begin with its own button label.
        Assert.StartsWith(btnStructure.Label, mobjApp.ActiveDocument.Range().Text)
    End Sub

    <Fact>
    Public Sub SaveAsThenDeleteAStructure()
        Dim objTools As New StoryPlannerLibrary
        Dim strFile As String = AppDataPath & "Structures/Test Mine.docx"
        Call NewDocument("My line" & vbCr & "My second line")
        Call objTools.SaveStructureNamed(mobjApp, "Test Mine", "docx")
        Assert.True(File.Exists(strFile))

        Call objTools.CreateStoryStructure(mobjApp, "Test Mine", "docx")
        Assert.Equal("My line" & vbCr & "My second line", mobjApp.ActiveDocument.Range().Text)

        ' Registered before the delete so the confirmation dialog is answered Yes when it appears.
        Call WhenDialogShows(Sub(frmDialog) frmDialog.DialogResult = DialogResult.Yes)
        Call objTools.DeleteStructureNamed("Test Mine", "docx")
        Assert.False(File.Exists(strFile))

        ' The file is already gone, so the second delete must report that instead of failing.
        Call objTools.DeleteStructureNamed("Test Mine", "docx")
        Assert.Equal("There is no structure named Test Mine.", WindowText("Delete"))
    End Sub
End Class
