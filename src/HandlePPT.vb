' Builds a PowerPoint slide deck through automation, one slide per image image\Help1.png to
' Help(i-1).png, each under a numbered title. With flag true the slides are appended to the
' existing presentation and saved back to filename. Otherwise a new presentation gets a title
' slide first and is saved under nRootPath as title plus ".ppt". The image scaling matches the
' Excel handler.
Imports System.Drawing
Public Class HandlePPT
    Dim objApp, objPresSet, objPres, objSlides, objSlide, objTextRng As Object
    Dim offset As Integer
    Dim j As Integer
    Dim strPic As String
    Dim img As Bitmap
    Dim width As Integer
    Dim height As Integer
    Public Sub OpenFile(filename As Object, i As Integer, nRootPath As String, flag As Boolean, title As String)
        offset = 0
        objApp = CreateObject("PowerPoint.Application")
        objApp.Visible = True
        objPresSet = objApp.Presentations

        If flag Then
            objPres = objPresSet.Open(filename)
            Console.Write("Slides: " & objPres.Slides.Count)
            ' With 5 existing slides, offset is 4, so step slide j is inserted at j+5 and lands
            ' after the last slide.
            offset = objPres.Slides.Count - 1

        Else
            objPres = objPresSet.Add(Microsoft.Office.Core.MsoTriState.msoTrue)

        End If
        objSlides = objPres.Slides

        If flag = False Then
            ' The title slide is inserted at 1 only for a new presentation, because offset stays 0
            ' there.
            objSlide = objSlides.Add(1 + offset, PowerPoint.PpSlideLayout.ppLayoutTitle)
            objTextRng = objSlide.Shapes.Item(1).TextFrame.TextRange
            objTextRng.Text = title & "の操作手順"
            objTextRng.Font.Size = 46
        End If

        For j = 1 To i - 1
            objSlide = objSlides.Add(j + 1 + offset, PowerPoint.PpSlideLayout.ppLayoutTitleOnly)
            objTextRng = objSlide.Shapes.Item(1).TextFrame.TextRange
            ' SlideNumber minus 1 gives step j in a new deck, but in an appended deck of 5 slides
            ' the first step is labelled 5.
            objTextRng.Text = "手順" & objSlide.SlideNumber - 1
            objTextRng.Font.Size = 28
            strPic = IO.Path.Combine(nRootPath, "image", "Help" & j & ".png")
            img = New Bitmap(strPic)
            Console.WriteLine("wid :" & img.Width & " hei: " & img.Height)
            width = img.Width
            height = img.Height
            ' Width is capped at 360 before height. Both ratios use the original size, so 400x800
            ' ends as 180x360.
            If img.Width > 360 Then
                width = 360
                height = 360 * (img.Height / img.Width)
            End If

            If height > 360 Then
                width = 360 * (img.Width / img.Height)
                height = 360
            End If

            ' Every picture is placed at the same point, 100,110, on its own slide.
            objSlide.Shapes.AddPicture(strPic, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoTrue, 100, 110, width, height)
            Console.WriteLine("wid :" & width & " hei: " & height)
            img.Dispose()

        Next

        If flag Then
            objApp.ActivePresentation.SaveAs(filename)
        Else
            objApp.ActivePresentation.SaveAs(nRootPath & "//" & title & ".ppt")

        End If

    End Sub

End Class
