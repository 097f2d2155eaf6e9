Public Class HandleOfficeTests
    Private ReadOnly Root As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName(), "image")).Parent.FullName

    ' Writes ROOT/image/Help<j>.png of the given size and returns its path.
    Private Function Shot(j As Integer, width As Integer, height As Integer) As String
        Dim file = IO.Path.Combine(Root, "image", "Help" & j & ".png")
        Using img As New Drawing.Bitmap(width, height)
            img.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    <Fact>
    Sub WordWritesANewDocumentAndAppendsToAnExistingOne()
        Dim pictures = {"[picture " & Shot(1, 40, 30) & "]", "[picture " & Shot(2, 30, 40) & "]"}
        Dim doc = IO.Path.Combine(Root, "T.doc")

        Assert.True(New HandleWord().OpenFile(doc, 3, Root, False, "T"))
        Assert.Equal({"Tの操作手順"}.Concat(pictures), IO.File.ReadAllLines(doc).Where(Function(l) l <> ""))

        Assert.True(New HandleWord().OpenFile(doc, 3, Root, True, "T"))
        Assert.Equal({"Tの操作手順"}.Concat(pictures).Concat(pictures), IO.File.ReadAllLines(doc).Where(Function(l) l <> ""))
    End Sub
End Class
