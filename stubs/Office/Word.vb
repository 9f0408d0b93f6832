' Stand-in for Word's object model (Microsoft.Office.Interop.Word), which can't be had here: a document is
' its text, paragraphs split by vbCr as in Word, with its footnotes; .docx files are read and written
' through DocumentFormat.OpenXml. Only the members that the add-in and WordHost call.
Imports DocumentFormat.OpenXml.Packaging
Imports Wp = DocumentFormat.OpenXml.Wordprocessing

Namespace Microsoft.Office.Interop.Word

    Public Class Application
        Public ReadOnly Documents As New Documents

        Public ReadOnly Property ActiveDocument As Document
            Get
                Return Documents.Last
            End Get
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return ActiveDocument.Selection
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The document added last is the active one.
    ''' </summary>
    Public Class Documents
        Inherits List(Of Document)

        Public Overloads Function Add(Optional ByVal Template As Object = Nothing) As Document
            Dim objDocument As New Document
            If Template IsNot Nothing Then
                Using objPackage As WordprocessingDocument = WordprocessingDocument.Open(CStr(Template), False)
                    objDocument.mstrText = String.Join(vbCr, objPackage.MainDocumentPart.Document.Body.Elements(Of Wp.Paragraph).Select(Function(p) p.InnerText))
                End Using
            End If
            Call Add(objDocument)
            Return objDocument
        End Function
    End Class

    Public Class Document
        Friend mstrText As String = ""
        Friend ReadOnly Selection As New Selection(Me)
        Public ReadOnly Footnotes As New Footnotes

        Public Function Range(Optional ByVal Start As Integer = 0, Optional ByVal [End] As Integer = -1) As Range
            Return New Range(Me, Start, If([End] < 0, mstrText.Length, [End]))
        End Function

        Public Sub SaveAs2(ByVal FileName As Object)
            Using objPackage As WordprocessingDocument = WordprocessingDocument.Create(CStr(FileName), DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
                objPackage.AddMainDocumentPart().Document = New Wp.Document(New Wp.Body(mstrText.Split(vbCr).Select(Function(s) New Wp.Paragraph(New Wp.Run(New Wp.Text(s))))))
            End Using
        End Sub
    End Class

    Public Class Range
        Protected ReadOnly mobjDocument As Document
        Public Start, [End] As Integer

        Friend Sub New(ByVal pobjDocument As Document, ByVal pintStart As Integer, ByVal pintEnd As Integer)
            mobjDocument = pobjDocument
            Start = pintStart
            [End] = pintEnd
        End Sub

        ''' <summary>
        ''' Setting the text replaces the range's text; the range then covers the new text.
        ''' </summary>
        Public Property Text As String
            Get
                Return mobjDocument.mstrText.Substring(Start, [End] - Start)
            End Get
            Set(ByVal value As String)
                mobjDocument.mstrText = mobjDocument.mstrText.Substring(0, Start) & value & mobjDocument.mstrText.Substring([End])
                [End] = Start + value.Length
            End Set
        End Property

        Public ReadOnly Property Find As Find
            Get
                Return New Find(Me)
            End Get
        End Property
    End Class

    Public Class Selection
        Inherits Range

        Friend Sub New(ByVal pobjDocument As Document)
            MyBase.New(pobjDocument, 0, 0)
        End Sub

        ''' <summary>
        ''' Replaces the selection with the text and leaves the cursor after it.
        ''' </summary>
        Public Sub TypeText(ByVal Text As String)
            Me.Text = Text
            Start = [End]
        End Sub
    End Class

    Public Class Find
        Private ReadOnly mobjRange As Range

        Friend Sub New(ByVal pobjRange As Range)
            mobjRange = pobjRange
        End Sub

        ''' <summary>
        ''' Case is ignored, as in Word's default. When found, the range shrinks to the found text.
        ''' </summary>
        Public Function Execute(ByVal FindText As String) As Boolean
            Dim intAt As Integer = mobjRange.Text.IndexOf(FindText, StringComparison.CurrentCultureIgnoreCase)
            If intAt < 0 Then Return False
            mobjRange.Start += intAt
            mobjRange.End = mobjRange.Start + FindText.Length
            Return True
        End Function
    End Class

    Public Class Footnotes
        Inherits List(Of Footnote)

        Public Overloads Function Add(ByVal Range As Range, Optional ByVal Reference As Object = Nothing, Optional ByVal Text As String = "") As Footnote
            Dim objNote As New Footnote With {.Reference = Range, .Range = New Document With {.mstrText = Text}.Range()}
            Call Add(objNote)
            Return objNote
        End Function
    End Class

    ''' <summary>
    ''' Reference is where the note is anchored in the text; Range holds the note's own text.
    ''' </summary>
    Public Class Footnote
        Public Reference, Range As Range
    End Class
End Namespace
