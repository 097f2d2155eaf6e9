' Opens or creates a Word document through automation and inserts the images image\Help1.png to
' Help(i-1).png as inline pictures at the selection, separated by blank paragraphs. A new document
' starts with a heading typed from title. The document is always saved as filename and True is
' returned.
Imports System.Drawing

Public Class HandleWord
    Dim oWord, oDoc As Object
    Dim j As Integer
    Dim nFilePath As String
    Dim oPara1 As Word.Paragraph

    Public Function OpenFile(filename As Object, i As Integer, nRootPath As String, flag As Boolean, title As String) As Boolean
        oWord = CreateObject("Word.Application")
        oWord.Visible = True
        If flag Then
            oDoc = oWord.Documents.Open(filename)
            ' Moves the selection down by a very large line count so that it reaches the end of
            ' the text.
            oWord.Selection.Move(Word.WdUnits.wdLine, 60000)
        Else
            oDoc = oWord.Documents.Add
            oWord.Selection.TypeText(title & "の操作手順")
        End If

        For j = 1 To i - 1
            oWord.Selection.TypeParagraph()
            oPara1 = oDoc.Content.Paragraphs.Add
            nFilePath = IO.Path.Combine(nRootPath, "image", "Help" & j & ".png")
            Console.Write(nFilePath)
            ' The picture goes in at the application's current selection rather than in the
            ' paragraph just added.
            oPara1.Application.Selection.InlineShapes.AddPicture(nFilePath)
            oWord.Selection.TypeParagraph()
            oWord.Selection.TypeParagraph()
        Next
        Console.Write(filename)
        oDoc.SaveAs(filename)
        Return True
    End Function
End Class
