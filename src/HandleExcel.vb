' Opens or creates an Excel workbook through late-bound automation, adds a worksheet, and stacks
' images image\Help1.png to Help(i-1).png down it at left 10, each fitted within 360 by 360. With
' flag true the existing file is opened but not saved. Otherwise a new workbook is saved as
' filename.
Imports System.Drawing

Public Class HandleExcel
    Dim oXL, oWB, oWBs, oSheet, shapes As Object
    Dim j As Integer
    Dim width As Integer
    Dim height As Integer
    Dim nFilePath As String
    Dim next_img As Integer
    Dim img As Bitmap


    Public Sub OpenFile(filename As Object, i As Integer, nRootPath As String, flag As Boolean, title As String)
        next_img = 10
        oXL = CreateObject("Excel.Application")
        oWBs = oXL.Workbooks
        If flag Then
            oWBs.Open(filename)
            oSheet = oXL.Worksheets.Add
        Else
            oWB = oWBs.add
            oSheet = oXL.Worksheets.Add

        End If

        shapes = oSheet.Shapes

        For j = 1 To i - 1
            nFilePath = IO.Path.Combine(nRootPath, "image", "Help" & j & ".png")
            img = New Bitmap(nFilePath)
            width = img.Width
            height = img.Height
            ' Caps width first, then height, keeping the aspect ratio: 720x480 becomes 360x240,
            ' while 400x800 becomes 360x720 and then 180x360.
            If img.Width > 360 Then
                width = 360
                height = 360 * (img.Height / img.Width)
            End If

            If height > 360 Then
                width = 360 * (img.Width / img.Height)
                height = 360
            End If
            shapes.AddPicture(nFilePath, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoTrue, 10, next_img, width, height)
            img.Dispose()
            ' The next picture starts 10 below this one's bottom edge.
            next_img = next_img + (height + 10)
        Next
        If flag = False Then
            oWB.SaveAs(filename)
        End If
        oXL.Visible = True
        oXL.UserControl = True
    End Sub
End Class
