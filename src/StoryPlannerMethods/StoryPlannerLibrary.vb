Imports Word = Microsoft.Office.Interop.Word

''' <summary>
''' The add-in's library: the lists behind the ribbon's dropdowns, read from plain text files in AppData
''' (a line an entry, Name~Text), and the jobs that the ribbon's handlers hand on.
''' </summary>
Public Class StoryPlannerLibrary
    ''' <summary>
    ''' AppData beside this DLL, ending with a separator. CodeBase names the DLL where it was installed;
    ''' Location may name a shadow copy.
    ''' </summary>
    Public ReadOnly AppDataPath As String = Path.GetDirectoryName(New Uri(GetType(StoryPlannerLibrary).Assembly.CodeBase).LocalPath) & "\AppData\"

    Public arrCharacters() As String
    Public arrDramaticEls() As String
    Public arrEmotions() As String
    Public arrBodyLanguage() As String
    Public arrMentalDisorders() As String
    Public arrPlots() As String

    Private ReadOnly marrParseRules() As String
    ''' <summary>
    ''' Each entry's text, keyed by its list's file name, "~" and its name.
    ''' </summary>
    Private ReadOnly mdicTexts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly mlstWindows As New List(Of Form)

    Public Sub New()
        arrCharacters = LoadList("Characters")
        arrDramaticEls = LoadList("DramaticElements")
        arrEmotions = LoadList("Emotions")
        arrBodyLanguage = LoadList("BodyLanguage")
        arrMentalDisorders = LoadList("MentalDisorders")
        arrPlots = LoadList("Plots")
        marrParseRules = LoadList("ParseRules")
        Call LoadList("Thesaurus")
    End Sub

    ''' <summary>
    ''' Returns the names in file order, or Nothing when the file is missing.
    ''' </summary>
    Friend Function LoadList(ByVal pstrList As String) As String()
        Dim strFile As String = AppDataPath & pstrList & ".txt"
        If Not File.Exists(strFile) Then Return Nothing

        Dim lstNames As New List(Of String)
        For Each strLine As String In File.ReadAllLines(strFile)
            Dim arrParts() As String = strLine.Split(New Char() {"~"c}, 2)
            If arrParts.Length = 2 Then
                lstNames.Add(arrParts(0))
                mdicTexts(pstrList & "~" & arrParts(0)) = arrParts(1)
            End If
        Next
        Return lstNames.ToArray
    End Function

    ''' <summary>
    ''' "" until a purchase is registered; the code is kept in the data folder.
    ''' </summary>
    Public Property PurchasedCustomerCode As String
        Get
            If File.Exists(AppDataPath & "PurchasedCustomerCode.txt") Then Return File.ReadAllText(AppDataPath & "PurchasedCustomerCode.txt")
            Return ""
        End Get
        Set(ByVal value As String)
            File.WriteAllText(AppDataPath & "PurchasedCustomerCode.txt", value)
        End Set
    End Property

    ''' <summary>
    ''' Every text that the library shows opens in a window of its own, not modal, closed when Word closes.
    ''' </summary>
    Private Sub ShowText(ByVal pstrTitle As String, ByVal pstrText As String)
        Dim frmText As New Form With {.Text = pstrTitle, .Width = 500, .Height = 350}
        frmText.Controls.Add(New TextBox With {.Text = pstrText, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill})
        mlstWindows.Add(frmText)
        frmText.Show()
    End Sub

    Private Sub ShowFile(ByVal pstrTitle As String, ByVal pstrFile As String)
        Call ShowText(pstrTitle, String.Join(vbNewLine, File.ReadAllLines(AppDataPath & pstrFile)))
    End Sub

    Public Sub DisplayCharacter(ByVal pstrCharacter As String)
        Call ShowText(pstrCharacter, mdicTexts("Characters~" & pstrCharacter))
    End Sub
    Public Sub DisplayDramaticEls(ByVal pstrElement As String)
        Call ShowText(pstrElement, mdicTexts("DramaticElements~" & pstrElement))
    End Sub
    Public Sub DisplayEmotion(ByVal pstrEmotion As String)
        Call ShowText(pstrEmotion, mdicTexts("Emotions~" & pstrEmotion))
    End Sub
    Public Sub DisplayBodyLanguage(ByVal pstrBodyLanguage As String)
        Call ShowText(pstrBodyLanguage, mdicTexts("BodyLanguage~" & pstrBodyLanguage))
    End Sub
    Public Sub DisplayMentalDisorder(ByVal pstrMentalDisorder As String)
        Call ShowText(pstrMentalDisorder, mdicTexts("MentalDisorders~" & pstrMentalDisorder))
    End Sub

    Public Sub DisplayHumorKinds()
        Call ShowFile("Kinds Of Humor", "HumorKinds.txt")
    End Sub
    Public Sub DisplayHumorWDRules()
        Call ShowFile("WD Rules", "HumorWDRules.txt")
    End Sub
    Public Sub help()
        Call ShowFile("Story Planner Tools Help", "Help.txt")
    End Sub

    Public Sub WordClosing()
        For Each frmText As Form In mlstWindows
            If Not frmText.IsDisposed Then frmText.Close()
        Next
        mlstWindows.Clear()
    End Sub

    ''' <summary>
    ''' Inserts the plot's name and overview at the cursor, a paragraph each.
    ''' </summary>
    Public Sub DisplayPlotOverview(ByVal pobjApp As Word.Application, ByVal pstrPlot As String)
        Call pobjApp.Selection.TypeText(pstrPlot & vbCr & mdicTexts("Plots~" & pstrPlot) & vbCr)
    End Sub

    ''' <summary>
    ''' Checks the selection, or the whole document when nothing is selected, for the rules' phrases:
    ''' whole words, any case.
    ''' </summary>
    Public Sub ParseDoc(ByVal pobjApp As Word.Application)
        Dim objRange As Word.Range = pobjApp.Selection
        If objRange.Start = objRange.End Then objRange = pobjApp.ActiveDocument.Range()

        Dim strReport As String = ""
        For Each strPhrase As String In marrParseRules
            Dim intFound As Integer = Regex.Matches(objRange.Text, "\b" & Regex.Escape(strPhrase) & "\b", RegexOptions.IgnoreCase).Count
            If intFound > 0 Then strReport &= strPhrase & " (" & intFound & "): " & mdicTexts("ParseRules~" & strPhrase) & vbNewLine
        Next
        If strReport = "" Then strReport = "None of the problem phrases was found."
        Call ShowText("Parse", strReport)
    End Sub

    Public Sub CreateFootnote(ByVal pobjApp As Word.Application)
        Using dlgOpen As New OpenFileDialog With {.Title = "Footnotes file (phrase~note a line)", .Filter = "Text files|*.txt|All files|*.*"}
            If dlgOpen.ShowDialog() = DialogResult.OK Then Call CreateFootnotesFrom(pobjApp, dlgOpen.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' The first occurrence of each line's phrase gets the line's note; a line without "~" is skipped.
    ''' </summary>
    Friend Sub CreateFootnotesFrom(ByVal pobjApp As Word.Application, ByVal pstrFile As String)
        Dim intMade As Integer = 0
        Dim strMissing As String = ""
        For Each strLine As String In File.ReadAllLines(pstrFile)
            Dim arrParts() As String = strLine.Split(New Char() {"~"c}, 2)
            If arrParts.Length = 2 Then
                Dim objRange As Word.Range = pobjApp.ActiveDocument.Range()
                If objRange.Find.Execute(FindText:=arrParts(0)) Then
                    Call pobjApp.ActiveDocument.Footnotes.Add(Range:=pobjApp.ActiveDocument.Range(objRange.End, objRange.End), Text:=arrParts(1))
                    intMade += 1
                Else
                    strMissing &= vbNewLine & arrParts(0)
                End If
            End If
        Next
        If strMissing <> "" Then strMissing = vbNewLine & "Not found:" & strMissing
        Call ShowText("Create Footnote", intMade & " footnote(s) made." & strMissing)
    End Sub

    Public Sub FindSynonyms()
        Dim strWord As String = InputBox("Find the synonyms and antonyms of:", "Synonyms/Antonyms")
        If strWord <> "" Then Call FindSynonymsOf(strWord)
    End Sub

    ''' <summary>
    ''' A thesaurus line is word~synonyms~antonyms.
    ''' </summary>
    Friend Sub FindSynonymsOf(ByVal pstrWord As String)
        Dim strEntry As String = Nothing
        If mdicTexts.TryGetValue("Thesaurus~" & pstrWord, strEntry) Then
            Dim arrParts() As String = (strEntry & "~").Split("~"c)
            Call ShowText(pstrWord, "Synonyms: " & arrParts(0) & vbNewLine & "Antonyms: " & arrParts(1))
        Else
            Call ShowText(pstrWord, pstrWord & " is not in the thesaurus.")
        End If
    End Sub

    Private Function StructureFile(ByVal pstrName As String, ByVal pstrExt As String) As String
        Return AppDataPath & "Structures\" & pstrName & "." & pstrExt
    End Function

    Public Sub CreateStoryStructure(ByVal pobjApp As Word.Application, ByVal pstrStructure As String, ByVal pstrExt As String)
        Call pobjApp.Documents.Add(Template:=StructureFile(pstrStructure, pstrExt))
    End Sub

    Public Sub SaveStructureAs(ByVal pobjApp As Word.Application, ByVal pstrExt As String)
        Dim strName As String = InputBox("Save the document as the structure named:", "Save As")
        If strName <> "" Then Call SaveStructureNamed(pobjApp, strName, pstrExt)
    End Sub

    Friend Sub SaveStructureNamed(ByVal pobjApp As Word.Application, ByVal pstrName As String, ByVal pstrExt As String)
        Call pobjApp.ActiveDocument.SaveAs2(FileName:=StructureFile(pstrName, pstrExt))
    End Sub

    Public Sub DeleteStructure(ByVal pobjApp As Word.Application, ByVal pstrExt As String)
        Dim strName As String = InputBox("Delete the structure named:", "Delete")
        If strName <> "" Then Call DeleteStructureNamed(strName, pstrExt)
    End Sub

    Friend Sub DeleteStructureNamed(ByVal pstrName As String, ByVal pstrExt As String)
        Dim strFile As String = StructureFile(pstrName, pstrExt)
        If Not File.Exists(strFile) Then
            Call ShowText("Delete", "There is no structure named " & pstrName & ".")
        ElseIf MsgBox("Delete the structure " & pstrName & "?", MsgBoxStyle.YesNo, "Delete") = MsgBoxResult.Yes Then
            Call File.Delete(strFile)
        End If
    End Sub
End Class
