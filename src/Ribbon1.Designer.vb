Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    'Required by the Component Designer.
    Private components As System.ComponentModel.IContainer

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()
        BuildDropDownLists()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer.
    'NOTE: The following procedure is required by the Component Designer.
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SPTTab = Me.Factory.CreateRibbonTab
        Me.Writing = Me.Factory.CreateRibbonGroup
        Me.ddlDramaticElements = Me.Factory.CreateRibbonDropDown
        Me.ddlCharacters = Me.Factory.CreateRibbonDropDown
        Me.Layout = Me.Factory.CreateRibbonGroup
        Me.ddlStructures = Me.Factory.CreateRibbonDropDown
        Me.ddlPlots = Me.Factory.CreateRibbonDropDown
        Me.Emotion = Me.Factory.CreateRibbonGroup
        Me.ddlEmotions = Me.Factory.CreateRibbonDropDown
        Me.ddlBodyLanguage = Me.Factory.CreateRibbonDropDown
        Me.ddlDisorders = Me.Factory.CreateRibbonDropDown
        Me.Humor = Me.Factory.CreateRibbonGroup
        Me.btnHumorKinds = Me.Factory.CreateRibbonButton
        Me.btnHumorWDRules = Me.Factory.CreateRibbonButton
        Me.Footnotes = Me.Factory.CreateRibbonGroup
        Me.btnInsertNote = Me.Factory.CreateRibbonButton
        Me.btnFindSynonyms = Me.Factory.CreateRibbonButton
        Me.Parsing = Me.Factory.CreateRibbonGroup
        Me.btnParse = Me.Factory.CreateRibbonButton
        Me.Help = Me.Factory.CreateRibbonGroup
        Me.btnHelp = Me.Factory.CreateRibbonButton
        Me.SPTTab.SuspendLayout()
        Me.Writing.SuspendLayout()
        Me.Layout.SuspendLayout()
        Me.Emotion.SuspendLayout()
        Me.Humor.SuspendLayout()
        Me.Footnotes.SuspendLayout()
        Me.Parsing.SuspendLayout()
        Me.Help.SuspendLayout()
        '
        'SPTTab
        '
        Me.SPTTab.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.SPTTab.Groups.Add(Me.Writing)
        Me.SPTTab.Groups.Add(Me.Layout)
        Me.SPTTab.Groups.Add(Me.Emotion)
        Me.SPTTab.Groups.Add(Me.Humor)
        Me.SPTTab.Groups.Add(Me.Footnotes)
        Me.SPTTab.Groups.Add(Me.Parsing)
        Me.SPTTab.Groups.Add(Me.Help)
        Me.SPTTab.Label = "StoryPlanner"
        Me.SPTTab.Name = "SPTTab"
        '
        'Writing
        '
        Me.Writing.Items.Add(Me.ddlDramaticElements)
        Me.Writing.Items.Add(Me.ddlCharacters)
        Me.Writing.Label = "Writing"
        Me.Writing.Name = "Writing"
        '
        'ddlDramaticElements
        '
        Me.ddlDramaticElements.Label = "Dramatic Elements"
        Me.ddlDramaticElements.Name = "ddlDramaticElements"
        Me.ddlDramaticElements.ScreenTip = "Click here for a list of Dramatic Elements. Then click the one for which you wan" &
    "t more detail."
        Me.ddlDramaticElements.SuperTip = "The author should define Dramatic Elements of the story in an orderly manner. T" &
    "hese lay the groundwork for developing the story."
        '
        'ddlCharacters
        '
        Me.ddlCharacters.Label = "Characters"
        Me.ddlCharacters.Name = "ddlCharacters"
        Me.ddlCharacters.ScreenTip = "Define a character of a particular type. Click here for a list of the common cha" &
    "racter types."
        Me.ddlCharacters.SuperTip = "Character types fulfill different roles in a story. Here is a list of the most c" &
    "ommon types of characters."
        '
        'Layout
        '
        Me.Layout.Items.Add(Me.ddlStructures)
        Me.Layout.Items.Add(Me.ddlPlots)
        Me.Layout.Label = "Layout"
        Me.Layout.Name = "Layout"
        '
        'ddlStructures
        '
        Me.ddlStructures.Label = "Structures"
        Me.ddlStructures.Name = "ddlStructures"
        Me.ddlStructures.ScreenTip = "Create a document of a particular type. Click on a Story Structure type to creat" &
    "e a document of that format."
        Me.ddlStructures.SuperTip = "Stories can be written according to different structures.  Here you have 3 struct" &
    "ure types from which to choose. Click a structure to create a document of that " &
    "type."
        '
        'ddlPlots
        '
        Me.ddlPlots.Label = "Plots"
        Me.ddlPlots.Name = "ddlPlots"
        '
        'Emotion
        '
        Me.Emotion.Items.Add(Me.ddlEmotions)
        Me.Emotion.Items.Add(Me.ddlBodyLanguage)
        Me.Emotion.Items.Add(Me.ddlDisorders)
        Me.Emotion.Label = "Emotion"
        Me.Emotion.Name = "Emotion"
        '
        'ddlEmotions
        '
        Me.ddlEmotions.Label = "Emotions"
        Me.ddlEmotions.Name = "ddlEmotions"
        Me.ddlEmotions.ScreenTip = "Click an emotion here to see examples of how to SHOW it."
        Me.ddlEmotions.SuperTip = "Emotions drive the story. The author must SHOW an emotion not TELL it. Some of t" &
    "he more common emotions are described here."
        '
        'ddlBodyLanguage
        '
        Me.ddlBodyLanguage.Label = "Body Language"
        Me.ddlBodyLanguage.Name = "ddlBodyLanguage"
        '
        'ddlDisorders
        '
        Me.ddlDisorders.Label = "Mental Disorders"
        Me.ddlDisorders.Name = "ddlDisorders"
        '
        'Humor
        '
        Me.Humor.Items.Add(Me.btnHumorKinds)
        Me.Humor.Items.Add(Me.btnHumorWDRules)
        Me.Humor.Label = "Humor"
        Me.Humor.Name = "Humor"
        '
        'btnHumorKinds
        '
        Me.btnHumorKinds.Label = "Kinds Of Humor"
        Me.btnHumorKinds.Name = "btnHumorKinds"
        '
        'btnHumorWDRules
        '
        Me.btnHumorWDRules.Label = "WD Rules"
        Me.btnHumorWDRules.Name = "btnHumorWDRules"
        '
        'Footnotes
        '
        Me.Footnotes.Items.Add(Me.btnInsertNote)
        Me.Footnotes.Items.Add(Me.btnFindSynonyms)
        Me.Footnotes.Label = "Extra Features"
        Me.Footnotes.Name = "Footnotes"
        '
        'btnInsertNote
        '
        Me.btnInsertNote.Label = "Create Footnote"
        Me.btnInsertNote.Name = "btnInsertNote"
        Me.btnInsertNote.ScreenTip = "Create hardcopy or eBook footnotes from a file. In a text file, list words or phr" &
    "ases to be footnoted. Also list the notes. <phrase>~<footnote> The first occuran" &
    "ce only will  be footnoted."
        '
        'btnFindSynonyms
        '
        Me.btnFindSynonyms.Label = "Synonyms/Antonyms"
        Me.btnFindSynonyms.Name = "btnFindSynonyms"
        '
        'Parsing
        '
        Me.Parsing.Items.Add(Me.btnParse)
        Me.Parsing.Label = "Parsing"
        Me.Parsing.Name = "Parsing"
        '
        'btnParse
        '
        Me.btnParse.Label = "Parse"
        Me.btnParse.Name = "btnParse"
        Me.btnParse.ScreenTip = "Parse text for common syntax and writing problems."
        Me.btnParse.SuperTip = "Parse selected text for problematic constructions."
        '
        'Help
        '
        Me.Help.Items.Add(Me.btnHelp)
        Me.Help.Label = "Help"
        Me.Help.Name = "Help"
        '
        'btnHelp
        '
        Me.btnHelp.Label = "Help"
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.ScreenTip = "Help for Story Planner Tools"
        Me.btnHelp.SuperTip = "Help for Story Planner Tools"
        '
        'Ribbon1
        '
        Me.Name = "Ribbon1"
        Me.RibbonType = "Microsoft.Word.Document"
        Me.Tabs.Add(Me.SPTTab)
        Me.SPTTab.ResumeLayout(False)
        Me.SPTTab.PerformLayout()
        Me.Writing.ResumeLayout(False)
        Me.Writing.PerformLayout()
        Me.Layout.ResumeLayout(False)
        Me.Layout.PerformLayout()
        Me.Emotion.ResumeLayout(False)
        Me.Emotion.PerformLayout()
        Me.Humor.ResumeLayout(False)
        Me.Humor.PerformLayout()
        Me.Footnotes.ResumeLayout(False)
        Me.Footnotes.PerformLayout()
        Me.Parsing.ResumeLayout(False)
        Me.Parsing.PerformLayout()
        Me.Help.ResumeLayout(False)
        Me.Help.PerformLayout()

    End Sub

    Friend WithEvents SPTTab As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents Writing As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnParse As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnHelp As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ddlStructures As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddlDramaticElements As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddlCharacters As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddlEmotions As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents Footnotes As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnInsertNote As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnFindSynonyms As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ddlPlots As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents Emotion As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Layout As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Parsing As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ddlBodyLanguage As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents Help As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ddlDisorders As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents Humor As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnHumorKinds As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnHumorWDRules As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class
