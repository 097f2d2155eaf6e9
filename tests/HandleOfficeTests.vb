''' <summary>
''' Each test writes blank PNG screenshots under a fresh temporary root, runs one handler with no
''' existing file and then again on the file it just wrote, and compares the saved lines. The Office
''' types here save a document as plain text lines, with each picture written as bracketed text, so
''' the expected lines are built from the paths that Shot returns.
''' </summary>
Public Class HandleOfficeTests
    ''' <summary>
    ''' CreateDirectory makes ROOT/image under a random temp folder, and Parent gives back ROOT, so
    ''' tests never share files.
    ''' </summary>
    Private ReadOnly Root As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName(), "image")).Parent.FullName

    ' Writes ROOT/image/Help<j>.png of the given size and returns its path.
    Private Function Shot(j As Integer, width As Integer, height As Integer) As String
        Dim file = IO.Path.Combine(Root, "image", "Help" & j & ".png")
        ' The bitmap stays blank because only its width and height feed the expected picture
        ' sizes.
        Using img As New Drawing.Bitmap(width, height)
            img.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    <Fact>
    Sub WordWritesANewDocumentAndAppendsToAnExistingOne()
        Dim pictures = {"[picture " & Shot(1, 40, 30) & "]", "[picture " & Shot(2, 30, 40) & "]"}
        Dim doc = IO.Path.Combine(Root, "T.doc")

        ' Passing 3 means Help1 and Help2 exist, the same one-past-last count that Program's loop
        ' produces.
        Assert.True(New HandleWord().OpenFile(doc, 3, Root, False, "T"))
        Assert.Equal({"Tの操作手順"}.Concat(pictures), IO.File.ReadAllLines(doc).Where(Function(l) l <> ""))

        Assert.True(New HandleWord().OpenFile(doc, 3, Root, True, "T"))
        Assert.Equal({"Tの操作手順"}.Concat(pictures).Concat(pictures), IO.File.ReadAllLines(doc).Where(Function(l) l <> ""))
    End Sub

    <Fact>
    Sub PowerPointScalesStepsToThe360PointLongSideAndAppendsAfterExistingSlides()
        ' A 1920x1080 shot scales its long side to 360, so 1080*360/1920 = 202.5 is written as
        ' 202; a 300x720 shot becomes 150x360.
        Dim steps = {vbTab & "28" & vbTab & "[picture " & Shot(1, 1920, 1080) & " at 100,110 360x202]", vbTab & "28" & vbTab & "[picture " & Shot(2, 300, 720) & " at 100,110 150x360]"}
        Dim ppt = IO.Path.Combine(Root, "T.ppt")

        Call New HandlePPT().OpenFile(ppt, 3, Root, False, "T")
        Assert.Equal({"Tの操作手順" & vbTab & "46", "手順1" & steps(0), "手順2" & steps(1)}, IO.File.ReadAllLines(ppt))

        Call New HandlePPT().OpenFile(ppt, 3, Root, True, "T")
        ' Appended slides continue the step numbering as 手順3 and 手順4.
        Assert.Equal({"Tの操作手順" & vbTab & "46", "手順1" & steps(0), "手順2" & steps(1), "手順3" & steps(0), "手順4" & steps(1)}, IO.File.ReadAllLines(ppt))
    End Sub

    <Fact>
    Sub ExcelStacksScaledScreenshotsOnAFreshSheet()
        ' The second picture's top, 222, is the first picture's top 10, plus its height 202, plus
        ' a 10-point gap.
        Dim sheet = "[picture " & Shot(1, 1920, 1080) & " at 10,10 360x202]" & vbTab & "[picture " & Shot(2, 300, 720) & " at 10,222 150x360]"
        Dim xls = IO.Path.Combine(Root, "T.xls")

        Call New HandleExcel().OpenFile(xls, 3, Root, False, "T")
        ' The leading empty line is the workbook's initial empty sheet; the pictures land on a
        ' second, added sheet.
        Assert.Equal({"", sheet}, IO.File.ReadAllLines(xls))

        Dim out = Console.Out, shown As New IO.StringWriter
        Console.SetOut(shown)
        Call New HandleExcel().OpenFile(xls, 3, Root, True, "T")
        Console.SetOut(out)
        ' Setting Visible prints the sheets, which shows the appended third sheet even though the
        ' file on disk still holds two lines. TrimEnd drops WriteLine's trailing newline.
        Assert.Equal(String.Join(vbLf, {"", sheet, sheet}), shown.ToString().TrimEnd())
        Assert.Equal({"", sheet}, IO.File.ReadAllLines(xls))
    End Sub
End Class
