' Stand-in for Word and its interop types, for HandleWord: no Office program runs here.
' A document is its paragraphs, kept as lines of text; a picture is written as [picture FILE].
Namespace Microsoft.Office.Interop.Word
    Public Enum WdUnits
        wdLine = 5
    End Enum

    Public Interface Paragraph
        ReadOnly Property Application As Object
    End Interface

    <System.Runtime.InteropServices.ProgId("Word.Application")>
    Public Class Application
        Public Visible As Boolean
        Public Documents As Application = Me
        Public Selection As New Selection

        Public Function Add() As Document
            Selection.Doc = New Document With {.App = Me}
            Return Selection.Doc
        End Function

        Public Function Open(filename As String) As Document
            Add().Lines = IO.File.ReadAllLines(filename).ToList()
            Return Selection.Doc
        End Function
    End Class

    ' A document stands for its content and for the paragraph that Paragraphs.Add returns.
    Public Class Document
        Implements Paragraph
        Public Content As Document = Me
        Public Paragraphs As Document = Me
        Friend Lines As New List(Of String) From {""}
        Friend At As Integer
        Friend App As Application

        Public ReadOnly Property Application As Object Implements Paragraph.Application
            Get
                Return App
            End Get
        End Property

        Public Function Add() As Paragraph
            Lines.Add("")
            Return Me
        End Function

        Public Sub SaveAs(filename As String)
            IO.File.WriteAllLines(filename, Lines)
        End Sub
    End Class

    Public Class Selection
        Public InlineShapes As Selection = Me
        Friend Doc As Document

        Public Sub TypeText(text As String)
            Doc.Lines(Doc.At) &= text
        End Sub

        Public Sub TypeParagraph()
            Doc.At += 1
            Doc.Lines.Insert(Doc.At, "")
        End Sub

        Public Sub Move(unit As WdUnits, count As Integer)
            Doc.At = Math.Min(Doc.At + count, Doc.Lines.Count - 1)
        End Sub

        Public Sub AddPicture(file As String)
            TypeText("[picture " & file & "]")
        End Sub
    End Class
End Namespace
