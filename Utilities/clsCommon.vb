Imports ClosedXML.Excel

Public Class clsCommon

    ' Asks where to save and writes the table there as an Excel workbook: one sheet with a
    ' header row of the column names, then the rows. Cancel writes nothing.
    Public Sub ExportTableToExcel(ByVal table As DataTable, ByVal name As String)
        Dim dlg As New SaveFileDialog
        dlg.Filter = "Excel Workbook|*.xlsx"
        dlg.DefaultExt = "xlsx"
        dlg.FileName = name & ".xlsx"
        If dlg.ShowDialog() <> DialogResult.OK Then Return

        Dim book As New XLWorkbook
        Dim sheet As IXLWorksheet = book.Worksheets.Add("Sheet1")
        Dim c, r As Integer
        For c = 0 To table.Columns.Count - 1
            sheet.Cell(1, c + 1).SetValue(table.Columns(c).ColumnName)
        Next
        For r = 0 To table.Rows.Count - 1
            For c = 0 To table.Columns.Count - 1
                Dim value As Object = table.Rows(r)(c)
                If Not IsDBNull(value) Then
                    If TypeOf value Is String Then
                        sheet.Cell(r + 2, c + 1).SetValue(CStr(value))
                    Else
                        sheet.Cell(r + 2, c + 1).Value = value
                    End If
                End If
            Next
        Next
        book.SaveAs(dlg.FileName)
    End Sub

End Class
