' Stand-in for PowerPoint and its interop types, for HandlePPT: no Office program runs here.
' A presentation is its slides, each kept as one line: its heading, the heading's font size and
' its pictures, separated by tabs.
Namespace Microsoft.Office.Interop.PowerPoint
    Public Enum PpSlideLayout
        ppLayoutTitle = 1
        ppLayoutTitleOnly = 11
    End Enum

    <System.Runtime.InteropServices.ProgId("PowerPoint.Application")>
    Public Class Application
        Public Visible As Boolean
        Public Presentations As Application = Me
        Public ActivePresentation As Presentation

        Public Function Add(withWindow As Integer) As Presentation
            ActivePresentation = New Presentation
            Return ActivePresentation
        End Function

        Public Function Open(filename As String) As Presentation
            Add(0)
            For Each line In IO.File.ReadAllLines(filename)
                Dim parts = line.Split(vbTab)
                ActivePresentation.Slides.Add(New Slide With {.Owner = ActivePresentation.Slides, .Text = parts(0), .Size = parts(1), .Pictures = parts.Skip(2).ToList()})
            Next
            Return ActivePresentation
        End Function
    End Class

    Public Class Presentation
        Public Slides As New Slides

        Public Sub SaveAs(filename As String)
            IO.File.WriteAllLines(filename, Slides.Select(Function(s) String.Join(vbTab, {s.Text, s.Size}.Concat(s.Pictures))))
        End Sub
    End Class

    Public Class Slides
        Inherits List(Of Slide)

        Public Overloads Function Add(index As Integer, layout As PpSlideLayout) As Slide
            Insert(index - 1, New Slide With {.Owner = Me})
            Return Item(index - 1)
        End Function
    End Class

    ' A slide stands for its shapes, its heading (the first shape), the heading's text and font.
    Public Class Slide
        Inherits Microsoft.Office.Core.Shapes
        Public Shapes As Slide = Me
        Public TextFrame As Slide = Me
        Public TextRange As Slide = Me
        Public Font As Slide = Me
        Public Text, Size As String
        Friend Owner As Slides

        Public ReadOnly Property SlideNumber As Integer
            Get
                Return Owner.IndexOf(Me) + 1
            End Get
        End Property

        Public Function Item(index As Integer) As Slide
            Return Me
        End Function
    End Class
End Namespace
