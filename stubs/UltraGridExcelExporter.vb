' Stand-in for the Infragistics UltraGridExcelExporter (a commercial library not available here),
' written from its caller in src/: Export writes the grid's visible columns and rows through NPOI,
' as an .xlsx workbook for a .xlsx name and an .xls one otherwise.
Imports System.ComponentModel
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Namespace Infragistics.Win.UltraWinGrid.ExcelExport
    Public Class UltraGridExcelExporter
        Inherits Component

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub Export(grid As UltraGrid, fileName As String)
            Dim book As IWorkbook
            If Path.GetExtension(fileName).ToLowerInvariant() = ".xlsx" Then
                book = New XSSFWorkbook()
            Else
                book = New HSSFWorkbook()
            End If
            Dim sheet = book.CreateSheet("Sheet1")
            Dim columns = grid.VisibleColumns()
            Dim header = sheet.CreateRow(0)
            For i = 0 To columns.Count - 1
                header.CreateCell(i).SetCellValue(columns(i).HeaderText)
            Next
            For r = 0 To grid.View.Rows.Count - 1
                Dim line = sheet.CreateRow(r + 1)
                For i = 0 To columns.Count - 1
                    Dim value = grid.View.Rows(r).Cells(columns(i).Index).Value
                    If TypeOf value Is String OrElse TypeOf value Is DateTime Then
                        line.CreateCell(i).SetCellValue(value.ToString())
                    ElseIf value IsNot Nothing AndAlso Not IsDBNull(value) Then
                        line.CreateCell(i).SetCellValue(Convert.ToDouble(value))
                    End If
                Next
            Next
            Using stream As New FileStream(fileName, FileMode.Create)
                book.Write(stream)
            End Using
        End Sub
    End Class
End Namespace
