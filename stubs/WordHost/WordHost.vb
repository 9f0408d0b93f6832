' Stand-in for Word, which can't be had here: the host program that plays Word's part for the add-in and
' no more. It loads the add-in with the add-in's own app.config, as VSTO does, shows the ribbon's tabs as
' menus, and under them the active document's text and its footnotes. Load is raised at the start, Close
' when the window closes.
Imports Microsoft.Office.Tools.Ribbon
Imports StoryPlannerToolsAddin_2015
Imports Word = Microsoft.Office.Interop.Word

Public Class WordHost
    Inherits Form

    Private ReadOnly mobjApp As New Word.Application
    Private ReadOnly mobjRibbon As RibbonBase
    Private ReadOnly txtDocument As New TextBox With {.Multiline = True, .HideSelection = False, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}
    Private ReadOnly txtFootnotes As New TextBox With {.Multiline = True, .ReadOnly = True, .Height = 120, .Dock = DockStyle.Bottom}

    ''' <summary>
    ''' As VSTO does, the add-in runs in an AppDomain of its own whose configuration is the add-in's .dll.config.
    ''' </summary>
    <STAThread>
    Public Shared Sub Main()
        If AppDomain.CurrentDomain.FriendlyName <> "AddIn" Then
            Dim objSetup As New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = GetType(ThisAddIn).Assembly.Location & ".config"}
            AppDomain.CreateDomain("AddIn", Nothing, objSetup).ExecuteAssembly(GetType(WordHost).Assembly.Location)
            Exit Sub
        End If
        Application.Run(New WordHost)
    End Sub

    Public Sub New()
        Text = "Word"
        Size = New Drawing.Size(900, 600)
        Call mobjApp.Documents.Add()
        mobjRibbon = New ThisAddIn(New Microsoft.Office.Tools.Word.ApplicationFactory, mobjApp).Ribbon

        Dim mnuRibbon As New MenuStrip
        For Each objTab As RibbonTab In mobjRibbon.Tabs
            For Each objGroup As RibbonGroup In objTab.Groups
                Dim mnuGroup As New ToolStripMenuItem(objGroup.Label)
                For Each objControl As RibbonControl In objGroup.Items
                    If TypeOf objControl Is RibbonDropDown Then
                        Dim ddlControl As RibbonDropDown = objControl
                        Dim mnuDropDown As New ToolStripMenuItem(ddlControl.Label)
                        For intItem As Integer = 0 To ddlControl.Items.Count - 1
                            Dim intIndex As Integer = intItem
                            mnuDropDown.DropDownItems.Add(ddlControl.Items(intItem).Label, Nothing,
                                Sub()
                                    ddlControl.SelectedItemIndex = intIndex
                                    Call RunCommand(AddressOf ddlControl.RaiseSelectionChanged)
                                End Sub)
                        Next
                        For Each btnControl As RibbonButton In ddlControl.Buttons
                            mnuDropDown.DropDownItems.Add(btnControl.Label, Nothing, Sub() RunCommand(AddressOf btnControl.RaiseClick))
                        Next
                        mnuGroup.DropDownItems.Add(mnuDropDown)
                    Else
                        Dim btnControl As RibbonButton = objControl
                        mnuGroup.DropDownItems.Add(btnControl.Label, Nothing, Sub() RunCommand(AddressOf btnControl.RaiseClick))
                    End If
                Next
                mnuRibbon.Items.Add(mnuGroup)
            Next
        Next
        Controls.AddRange({txtDocument, txtFootnotes, mnuRibbon})
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Call mobjRibbon.RaiseLoad()
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        Call mobjRibbon.RaiseClose()
        MyBase.OnFormClosed(e)
    End Sub

    ''' <summary>
    ''' Word's document and Selection take the text box's text and selection before a command runs; the
    ''' active document, maybe a new one, is shown after it. Word ends a paragraph with vbCr.
    ''' </summary>
    Private Sub RunCommand(ByVal pobjCommand As Action)
        mobjApp.ActiveDocument.Range().Text = txtDocument.Text.Replace(vbNewLine, vbCr)
        mobjApp.Selection.Start = txtDocument.Text.Substring(0, txtDocument.SelectionStart).Replace(vbNewLine, vbCr).Length
        mobjApp.Selection.End = mobjApp.Selection.Start + txtDocument.SelectedText.Replace(vbNewLine, vbCr).Length
        Call pobjCommand()

        Dim objDocument As Word.Document = mobjApp.ActiveDocument
        txtDocument.Text = objDocument.Range().Text.Replace(vbCr, vbNewLine)
        txtDocument.Select(mobjApp.Selection.Start, mobjApp.Selection.End - mobjApp.Selection.Start)
        txtFootnotes.Text = "Footnotes:"
        For Each objNote As Word.Footnote In objDocument.Footnotes
            txtFootnotes.AppendText(vbNewLine & objDocument.Footnotes.IndexOf(objNote) + 1 & ". " & objNote.Range.Text &
                "   (after """ & objDocument.Range(Math.Max(0, objNote.Reference.Start - 25), objNote.Reference.Start).Text & """)")
        Next
    End Sub
End Class
