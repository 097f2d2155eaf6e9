' Puts ROOT/image/Help1.png, Help2.png, … into ROOT/TITLE.doc, ROOT/TITLE.ppt and ROOT/TITLE.xls,
' appending to each of them that exists already.
Module Program
    Sub Main(args As String())
        Dim root = args(0), title = args(1), i = 1
        While IO.File.Exists(IO.Path.Combine(root, "image", "Help" & i & ".png"))
            i += 1
        End While
        Dim doc = IO.Path.Combine(root, title & ".doc")
        Dim ppt = IO.Path.Combine(root, title & ".ppt")
        Dim xls = IO.Path.Combine(root, title & ".xls")
        Call New HandleWord().OpenFile(doc, i, root, IO.File.Exists(doc), title)
        Call New HandlePPT().OpenFile(ppt, i, root, IO.File.Exists(ppt), title)
        Call New HandleExcel().OpenFile(xls, i, root, IO.File.Exists(xls), title)
    End Sub
End Module
