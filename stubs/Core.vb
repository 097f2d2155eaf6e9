' Stand-in for the Office core interop type that HandlePPT and HandleExcel name, and for the
' shapes of a slide or sheet: the pictures placed on it, kept as text.
Namespace Microsoft.Office.Core
    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
    End Enum

    Public Class Shapes
        Friend Pictures As New List(Of String)

        Public Sub AddPicture(file As String, link As Integer, save As Integer, left As Single, top As Single, width As Single, height As Single)
            Pictures.Add("[picture " & file & " at " & left & "," & top & " " & width & "x" & height & "]")
        End Sub
    End Class
End Namespace
