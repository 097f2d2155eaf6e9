' Stand-in for Excel, for HandleExcel: no Office program runs here and it has no window.
' A workbook is its sheets, each kept as one line of its pictures, separated by tabs.
Namespace Microsoft.Office.Interop.Excel
    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public UserControl As Boolean
        Public Workbooks As Application = Me
        Public Worksheets As Workbook

        ' Showing Excel prints the workbook's sheets as SaveAs writes them.
        Public WriteOnly Property Visible As Boolean
            Set(value As Boolean)
                If value Then Console.WriteLine(String.Join(vbLf, Worksheets.Sheets))
            End Set
        End Property

        Public Function Add() As Workbook
            Worksheets = New Workbook
            Return Worksheets
        End Function

        Public Function Open(filename As String) As Workbook
            Add().Sheets = IO.File.ReadAllLines(filename).Select(Function(l) New Worksheet With {.Pictures = l.Split(vbTab).ToList()}).ToList()
            Return Worksheets
        End Function
    End Class

    Public Class Workbook
        Friend Sheets As New List(Of Worksheet) From {New Worksheet}

        Public Function Add() As Worksheet
            Sheets.Add(New Worksheet)
            Return Sheets.Last()
        End Function

        Public Sub SaveAs(filename As String)
            IO.File.WriteAllLines(filename, Sheets.Select(Function(s) s.ToString()))
        End Sub
    End Class

    Public Class Worksheet
        Inherits Microsoft.Office.Core.Shapes
        Public Shapes As Worksheet = Me

        Public Overrides Function ToString() As String
            Return String.Join(vbTab, Pictures)
        End Function
    End Class
End Namespace
