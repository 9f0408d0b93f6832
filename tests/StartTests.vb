Imports StoryPlannerMethods

Public Class StartTests
    <Fact>
    Public Sub StartBuildsTheTabFromTheLibrary()
        ' StartAddIn gives a freshly started add-in, and a separate library instance supplies the
        ' expected lists, so both must load the same data files.
        Dim objRibbon As StoryPlannerToolsAddin_2015.Ribbon1 = StartAddIn().Ribbon
        Dim objTools As New StoryPlannerLibrary

        ' Group labels are compared in order, so reordering the groups fails this test.
        Assert.Equal({"Writing", "Layout", "Emotion", "Humor", "Extra Features", "Parsing", "Help"}, objRibbon.Tabs.Single.Groups.Select(Function(objGroup) objGroup.Label))
        Assert.Equal(objTools.arrDramaticEls, objRibbon.ddlDramaticElements.Items.Select(Function(objItem) objItem.Label))
        Assert.Equal(objTools.arrCharacters, objRibbon.ddlCharacters.Items.Select(Function(objItem) objItem.Label))
        Assert.Equal(objTools.arrPlots, objRibbon.ddlPlots.Items.Select(Function(objItem) objItem.Label))
        Assert.Equal(objTools.arrEmotions, objRibbon.ddlEmotions.Items.Select(Function(objItem) objItem.Label))
        Assert.Equal(objTools.arrBodyLanguage, objRibbon.ddlBodyLanguage.Items.Select(Function(objItem) objItem.Label))
        Assert.Equal(objTools.arrMentalDisorders, objRibbon.ddlDisorders.Items.Select(Function(objItem) objItem.Label))
        ' Structure buttons are expected one per .docx under Structures, named without the
        ' extension and in GetFiles order, followed by the fixed Save As and Delete entries.
        Assert.Equal(Directory.GetFiles(AppDataPath & "Structures", "*.docx").Select(AddressOf Path.GetFileNameWithoutExtension).Concat({"Save As", "Delete"}),
                     objRibbon.ddlStructures.Buttons.Select(Function(btnStructure) btnStructure.Label))
    End Sub
End Class
