' Builds the add-in's ribbon menus from data held by one StoryPlannerLibrary instance and routes
' each ribbon click or selection to a matching method on that instance. The structure menu is
' filled from the .docx templates found in a Structures folder under the library's data path, and
' Save As and Delete buttons are appended after them. The other drop-downs are filled from the
' library's string arrays. Selection handlers turn the selected index back into a string by
' indexing that same array, so each drop-down's item order must stay in step with its source
' array. BuildDropDownLists sets the structures path before filling any menu, then shows an
' evaluation dialog when no purchase code is stored.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports Microsoft.Office.Tools.Ribbon
Imports StoryPlannerMethods

Public Class Ribbon1
    ''' <summary>
    ''' Folder scanned for structure templates. It stays empty until BuildDropDownLists sets it, so
    ''' structureDDL must run after that assignment.
    ''' </summary>
    Private mstrStructuresPath As String

    ''' <summary>
    ''' Single library instance shared by every handler; its arrays are read both when the
    ''' drop-downs are built and again on each selection.
    ''' </summary>
    Private mobjTools As StoryPlannerLibrary = New StoryPlannerLibrary

    ''' <summary>
    ''' Each item array runs parallel to a library array: element i is built from element i of the
    ''' source array and maps back to it. An item array stays Nothing when its source array is
    ''' empty.
    ''' </summary>
    Private mddiCharacters() As RibbonDropDownItem
    ''' <summary>
    ''' Holds one button per template found, followed by the Save As and Delete buttons.
    ''' </summary>
    Private mcbbStructures() As RibbonButton
    Private mddiEmotions() As RibbonDropDownItem
    Private mddiBodyLanguage() As RibbonDropDownItem
    Private mddiMentalDisorders() As RibbonDropDownItem
    Private mddiDramaticElements() As RibbonDropDownItem
    Private mddiPlots() As RibbonDropDownItem

    ''' <summary>
    ''' Fills every ribbon menu, then prompts for evaluation status. Each list method catches its
    ''' own exceptions, so a failure in one list does not stop the others from being built.
    ''' </summary>
    Private Sub BuildDropDownLists()
        ' The suffix is concatenated directly, so AppDataPath must already end with a path
        ' separator for the folder to resolve under it.
        mstrStructuresPath = mobjTools.AppDataPath & "Structures\"
        ' structureDDL comes first only because it is the one call that reads mstrStructuresPath;
        ' the remaining calls are independent of each other.
        Call structureDDL()
        Call charactersDDL()
        Call emotionDDL()
        Call bodyLanguageDDL()
        Call mentalDisordersDDL()
        Call dramaticElementsDDL()
        Call plotsDDL()

        ' An empty customer code means no purchase is recorded, so the evaluation form is shown
        ' with the shared library.
        If mobjTools.PurchasedCustomerCode = "" Then
            Dim frmEval As StillEvaluation = New StillEvaluation
            With frmEval
                .ToolsLibrary = mobjTools
                .TopLevel = True

                ' ShowDialog blocks until the user closes the form; Hide and Dispose then release
                ' it before the method returns.
                .ShowDialog()
                .Hide()
                .Dispose()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Forwards Word's closing to the library. Any exception is swallowed so that closing the
    ''' ribbon is never interrupted.
    ''' </summary>
    Private Sub WordClosing() Handles Me.Close
        Try
            Call mobjTools.WordClosing()
        Catch Ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Lists the template files, drops the sptNormal file, and turns each remaining file name into
    ''' a button on the structures menu. The Save As and Delete buttons are then appended.
    ''' </summary>
    Private Sub structureDDL()

        Try
            ' GetFiles throws if the folder does not exist; the catch below reports it and the
            ' menu stays empty.
            Dim arrFiles() As String = Directory.GetFiles(mstrStructuresPath, "*.docx")
            Dim idx As Integer = 0
            Dim arrStructures() As String = {}
            For iFile As Integer = 0 To arrFiles.Length - 1
                Dim strFile As String = Path.GetFileNameWithoutExtension(arrFiles(iFile))
                If strFile <> "sptNormal" Then
                    ' The array grows by one slot for each kept file, so after the loop idx equals
                    ' the number of structures.
                    ReDim Preserve arrStructures(idx)
                    arrStructures(idx) = strFile
                    idx += 1
                End If
            Next

            ' With no templates, nothing is added to the menu, not even the Save As and Delete
            ' buttons.
            If arrStructures.Length <> 0 Then
                ReDim mcbbStructures(arrStructures.Length - 1)

                'Build out the list
                For iStruct As Integer = 0 To arrStructures.Length - 1
                    mcbbStructures(iStruct) = Me.Factory.CreateRibbonButton
                    With mcbbStructures(iStruct)
                        ' Name holds the file name without extension; btnStructures_Click reads it
                        ' back to choose which template to open.
                        .Name = arrStructures(iStruct)
                        .Label = arrStructures(iStruct)
                        .KeyTip = "S"
                        .ScreenTip = arrStructures(iStruct)
                        .Enabled = True
                        .SuperTip = "Create a " & arrStructures(iStruct) & " File."
                        .Tag = arrStructures(iStruct) & "Story Structure"
                        .Visible = True
                    End With

                    ' All template buttons share one click handler and are told apart only by
                    ' their Name.
                    AddHandler mcbbStructures(iStruct).Click, AddressOf btnStructures_Click
                Next
                ' Worked count: with 3 templates the array holds 3 buttons, Save As goes in at
                ' index 3 to make 4, and Delete goes in at index 4 to make 5.
                If mcbbStructures.Length > 0 Then
                    ' ReDim Preserve to the old Length adds exactly one slot, because the new
                    ' upper bound equals the old count.
                    ReDim Preserve mcbbStructures(mcbbStructures.Length)
                    mcbbStructures(mcbbStructures.Length - 1) = Me.Factory.CreateRibbonButton
                    With mcbbStructures(mcbbStructures.Length - 1)
                        .Name = "SPTSaveAs"
                        .Label = "Save As"
                        .KeyTip = "A"
                        .ScreenTip = "Save a Word .doc file as a Story Structure template."
                        .Enabled = True
                        .SuperTip = "Save a Word .doc file as a Story Structure template."
                        .Tag = "New Story Structure"
                        .Visible = True
                    End With

                    AddHandler mcbbStructures(mcbbStructures.Length - 1).Click, AddressOf btnStructuresSaveAs_Click
                End If

                If mcbbStructures.Length > 1 Then
                    ReDim Preserve mcbbStructures(mcbbStructures.Length)
                    mcbbStructures(mcbbStructures.Length - 1) = Me.Factory.CreateRibbonButton
                    With mcbbStructures(mcbbStructures.Length - 1)
                        .Name = "SPTDelete"
                        .Label = "Delete"
                        .KeyTip = "D"
                        .ScreenTip = "Delete a Story Structure template."
                        .Enabled = True
                        .SuperTip = "Delete a Story Structure template."
                        .Tag = "Delete a Story Structure"
                        .Visible = True
                    End With

                    AddHandler mcbbStructures(mcbbStructures.Length - 1).Click, AddressOf btnStructuresDelete_Click
                End If

                ' Buttons are handed to the ribbon only after the whole array is built, in the
                ' order templates, Save As, Delete.
                For iStructure As Integer = 0 To mcbbStructures.Length - 1
                    Me.ddlStructures.Buttons.Add(mcbbStructures(iStructure))
                Next
            End If
        Catch Ex As Exception
            ' Shows the message and stack trace instead of letting the exception escape from
            ' ribbon construction.
            MsgBox(Ex.Message & vbNewLine & Ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one drop-down item per entry in arrEmotions and wires the selection handler. The same
    ''' pattern is used by each of the list methods that follow.
    ''' </summary>
    Private Sub emotionDDL()

        Try
            With mobjTools

                ' If the library's array is Nothing, reading Length throws, and the catch below
                ' reports it.
                Dim intEmotions As Integer = .arrEmotions.Length

                If intEmotions <> 0 Then
                    ReDim mddiEmotions(intEmotions - 1)
                    For iEmotion As Integer = 0 To intEmotions - 1
                        mddiEmotions(iEmotion) = Me.Factory.CreateRibbonDropDownItem
                        With mddiEmotions(iEmotion)
                            .Label = mobjTools.arrEmotions(iEmotion)
                            .ScreenTip = mobjTools.arrEmotions(iEmotion)
                            .SuperTip = "How to show " & mobjTools.arrEmotions(iEmotion) & "."
                            .Tag = mobjTools.arrEmotions(iEmotion) & " Emotion"
                        End With
                    Next
                    ' The handler is attached only when items exist. Calling this method a second
                    ' time would add every item again and attach a second handler, so each
                    ' selection would then be handled twice.
                    AddHandler ddlEmotions.SelectionChanged, AddressOf btnEmotions_Click
                    For iEmotDDL As Integer = 0 To intEmotions - 1
                        ddlEmotions.Items.Add(mddiEmotions(iEmotDDL))
                    Next
                End If

            End With
        Catch Ex As Exception
            MsgBox(Ex.Message & vbNewLine & Ex.StackTrace)
        End Try

    End Sub
    ''' <summary>
    ''' Same pattern as emotionDDL, built from arrBodyLanguage into ddlBodyLanguage.
    ''' </summary>
    Private Sub bodyLanguageDDL()

        Try
            With mobjTools

                Dim intBodyLanguage As Integer = .arrBodyLanguage.Length

                If intBodyLanguage <> 0 Then
                    ReDim mddiBodyLanguage(intBodyLanguage - 1)
                    For iBodyLanguage = 0 To intBodyLanguage - 1
                        mddiBodyLanguage(iBodyLanguage) = Me.Factory.CreateRibbonDropDownItem
                        With mddiBodyLanguage(iBodyLanguage)
                            .Label = mobjTools.arrBodyLanguage(iBodyLanguage)
                            .ScreenTip = mobjTools.arrBodyLanguage(iBodyLanguage)
                            .SuperTip = "How to show " & mobjTools.arrBodyLanguage(iBodyLanguage) & "."
                            .Tag = mobjTools.arrBodyLanguage(iBodyLanguage) & " Emotion"
                        End With
                    Next
                    AddHandler ddlBodyLanguage.SelectionChanged, AddressOf btnBodyLanguage_Click
                    For iBLDDL As Integer = 0 To intBodyLanguage - 1
                        ddlBodyLanguage.Items.Add(mddiBodyLanguage(iBLDDL))
                    Next
                End If
            End With
        Catch Ex As Exception
            MsgBox(Ex.Message & vbNewLine & Ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern, built from arrMentalDisorders into ddlDisorders.
    ''' </summary>
    Private Sub mentalDisordersDDL()

        Try
            With mobjTools

                Dim intMentalDisorders As Integer = .arrMentalDisorders.Length

                If intMentalDisorders <> 0 Then
                    ReDim mddiMentalDisorders(intMentalDisorders - 1)
                    For iMentDisorder = 0 To intMentalDisorders - 1
                        mddiMentalDisorders(iMentDisorder) = Me.Factory.CreateRibbonDropDownItem
                        With mddiMentalDisorders(iMentDisorder)
                            .Label = mobjTools.arrMentalDisorders(iMentDisorder)
                            .ScreenTip = mobjTools.arrMentalDisorders(iMentDisorder)
                            .SuperTip = "How to show " & mobjTools.arrMentalDisorders(iMentDisorder) & "."
                            .Tag = mobjTools.arrMentalDisorders(iMentDisorder) & " Emotion"
                        End With
                    Next
                    AddHandler ddlDisorders.SelectionChanged, AddressOf btnDisorders_Click
                    For iMDDDL As Integer = 0 To intMentalDisorders - 1
                        ddlDisorders.Items.Add(mddiMentalDisorders(iMDDDL))
                    Next
                End If
            End With
        Catch Ex As Exception
            MsgBox(Ex.Message & vbNewLine & Ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern, built from arrCharacters into ddlCharacters, with a character-type description
    ''' as the super tip.
    ''' </summary>
    Private Sub charactersDDL()

        Try
            With mobjTools
                Dim intCharacters As Integer = .arrCharacters.Length

                If intCharacters <> 0 Then
                    ReDim mddiCharacters(intCharacters - 1)

                    For iCharDDL As Integer = 0 To intCharacters - 1
                        mddiCharacters(iCharDDL) = Me.Factory.CreateRibbonDropDownItem
                        With mddiCharacters(iCharDDL)
                            .Label = mobjTools.arrCharacters(iCharDDL)
                            .ScreenTip = mobjTools.arrCharacters(iCharDDL)
                            .SuperTip = "Description of the " & mobjTools.arrCharacters(iCharDDL) & " character type."
                            .Tag = mobjTools.arrCharacters(iCharDDL) & " Character"
                        End With
                    Next

                    AddHandler ddlCharacters.SelectionChanged, AddressOf btnCharacters_Click
                    For iCharDDL As Integer = 0 To intCharacters - 1
                        ddlCharacters.Items.Add(mddiCharacters(iCharDDL))
                    Next
                End If
            End With
        Catch Ex As Exception
            MsgBox(Ex.Message & vbNewLine & Ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern, built from arrDramaticEls into ddlDramaticElements.
    ''' </summary>
    Private Sub dramaticElementsDDL()
        Try
            With mobjTools
                Dim intDramaticEls As Integer = .arrDramaticEls.Length

                If intDramaticEls <> 0 Then
                    ReDim mddiDramaticElements(intDramaticEls - 1)

                    For iElems As Integer = 0 To intDramaticEls - 1
                        mddiDramaticElements(iElems) = Me.Factory.CreateRibbonDropDownItem
                        With mddiDramaticElements(iElems)
                            .Label = mobjTools.arrDramaticEls(iElems)
                            .ScreenTip = mobjTools.arrDramaticEls(iElems)
                            .SuperTip = "How to show " & mobjTools.arrDramaticEls(iElems) & "."
                            .Tag = mobjTools.arrDramaticEls(iElems) & " DramaticEls"
                        End With
                    Next

                    AddHandler ddlDramaticElements.SelectionChanged, AddressOf btnDramaticEle_Click
                    For iElDDL As Integer = 0 To intDramaticEls - 1
                        ddlDramaticElements.Items.Add(mddiDramaticElements(iElDDL))
                    Next
                End If
            End With
        Catch Ex As Exception
            MsgBox(Ex.Message & vbNewLine & Ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, built from arrPlots into ddlPlots.
    ''' </summary>
    Private Sub plotsDDL()
        Try
            With mobjTools
                Dim intPlots As Integer = .arrPlots.Length

                If intPlots <> 0 Then
                    ReDim mddiPlots(intPlots - 1)

                    For iPlot As Integer = 0 To intPlots - 1
                        mddiPlots(iPlot) = Me.Factory.CreateRibbonDropDownItem
                        With mddiPlots(iPlot)
                            .Label = mobjTools.arrPlots(iPlot)
                            .ScreenTip = mobjTools.arrPlots(iPlot)
                            .SuperTip = "Inserts the Plot " & mobjTools.arrPlots(iPlot) & " into the structure."
                            .Tag = mobjTools.arrPlots(iPlot) & " Plot"
                        End With
                    Next

                    AddHandler ddlPlots.SelectionChanged, AddressOf btnPlots_Click
                    For iPlots As Integer = 0 To intPlots - 1
                        ddlPlots.Items.Add(mddiPlots(iPlots))
                    Next
                End If
            End With
        Catch Ex As Exception
            MsgBox(Ex.Message & vbNewLine & Ex.StackTrace)
        End Try

    End Sub

    Private Sub Ribbon1_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyClass.Load

    End Sub

    ''' <summary>
    ''' Maps the selected position back to the library array and shows that emotion.
    ''' </summary>
    Private Sub btnEmotions_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Dim mRDropDown As RibbonDropDown = sender 'cast the sender to a dropdown
        ' The index is a position, not a label: picking the third item gives 2, which reads
        ' arrEmotions(2). This works only while the items were added in the same order as the
        ' array.
        Dim iEmotion As Integer = mRDropDown.SelectedItemIndex
        Dim strEmotion As String = mobjTools.arrEmotions(iEmotion)

        Call mobjTools.DisplayEmotion(strEmotion)
    End Sub
    ''' <summary>
    ''' Same index-to-array mapping, applied to arrBodyLanguage.
    ''' </summary>
    Private Sub btnBodyLanguage_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Dim mRDropDown As RibbonDropDown = sender 'cast the sender to a dropdown
        Dim iBodyLanguage As Integer = mRDropDown.SelectedItemIndex
        Dim strBodyLanguage As String = mobjTools.arrBodyLanguage(iBodyLanguage)

        Call mobjTools.DisplayBodyLanguage(strBodyLanguage)
    End Sub
    ''' <summary>
    ''' Same index-to-array mapping, applied to arrMentalDisorders.
    ''' </summary>
    Private Sub btnDisorders_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Dim mRDropDown As RibbonDropDown = sender 'cast the sender to a dropdown
        Dim iMentalDisorder As Integer = mRDropDown.SelectedItemIndex
        Dim strMentalDisorder As String = mobjTools.arrMentalDisorders(iMentalDisorder)

        Call mobjTools.DisplayMentalDisorder(strMentalDisorder)
    End Sub
    ''' <summary>
    ''' Same index-to-array mapping, applied to arrCharacters.
    ''' </summary>
    Private Sub btnCharacters_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Dim mRDropDown As RibbonDropDown = sender
        Dim iCharacter As Integer = mRDropDown.SelectedItemIndex
        Dim strCharacter As String = mobjTools.arrCharacters(iCharacter)

        Call mobjTools.DisplayCharacter(strCharacter)
    End Sub
    ''' <summary>
    ''' Hands the running Word application to the library, which parses the document there.
    ''' </summary>
    Private Sub btnParse_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnParse.Click
        Call mobjTools.ParseDoc(Globals.ThisAddIn.Application)
    End Sub
    ''' <summary>
    ''' Hands the running Word application to the library's footnote creation.
    ''' </summary>
    Private Sub btnInsertNote_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnInsertNote.Click
        Call mobjTools.CreateFootnote(Globals.ThisAddIn.Application)
    End Sub
    ''' <summary>
    ''' Same index-to-array mapping, applied to arrDramaticEls.
    ''' </summary>
    Private Sub btnDramaticEle_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Dim mRDropDown As RibbonDropDown = sender
        Dim iElems As Integer = mRDropDown.SelectedItemIndex
        Dim strElems As String = mobjTools.arrDramaticEls(iElems)

        Call mobjTools.DisplayDramaticEls(strElems)
    End Sub
    ''' <summary>
    ''' Delegates directly to the library's synonym lookup with no arguments.
    ''' </summary>
    Private Sub btnFindSynonyms_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnFindSynonyms.Click
        Call mobjTools.FindSynonyms()
    End Sub
    ''' <summary>
    ''' The sender is the clicked template button, and its Name is the template's base file name.
    ''' </summary>
    Private Sub btnStructures_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Dim mRButton As RibbonButton = sender
        Dim strStructure As String = mRButton.Name

        ' The extension is passed separately as "docx", which matches the filter used when the
        ' templates were listed.
        Call mobjTools.CreateStoryStructure(Globals.ThisAddIn.Application, strStructure, "docx")
    End Sub
    ''' <summary>
    ''' Same index-to-array mapping, applied to arrPlots; the Word application is passed along
    ''' because the overview goes into the document.
    ''' </summary>
    Private Sub btnPlots_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Dim mRDropDown As RibbonDropDown = sender
        Dim iPlot As Integer = mRDropDown.SelectedItemIndex
        Dim strPlot As String = mobjTools.arrPlots(iPlot)

        Call mobjTools.DisplayPlotOverview(Globals.ThisAddIn.Application, strPlot)
    End Sub

    ''' <summary>
    ''' Delegates directly to the library's humor-kinds display.
    ''' </summary>
    Private Sub btnHumorKinds_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnHumorKinds.Click
        Call mobjTools.DisplayHumorKinds()
    End Sub

    ''' <summary>
    ''' Delegates directly to the library's humor rules display.
    ''' </summary>
    Private Sub btnHumorWDRules_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnHumorWDRules.Click
        Call mobjTools.DisplayHumorWDRules()
    End Sub

    ''' <summary>
    ''' Saves through the running Word application under the same "docx" extension the menu scans
    ''' for.
    ''' </summary>
    Private Sub btnStructuresSaveAs_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Call mobjTools.SaveStructureAs(Globals.ThisAddIn.Application, "docx")
    End Sub
    ''' <summary>
    ''' Deletes using the same "docx" extension that the structures menu lists.
    ''' </summary>
    Private Sub btnStructuresDelete_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Call mobjTools.DeleteStructure(Globals.ThisAddIn.Application, "docx")
    End Sub
    ''' <summary>
    ''' Delegates directly to the library's help display.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnHelp.Click
        Call mobjTools.help()
    End Sub
End Class
