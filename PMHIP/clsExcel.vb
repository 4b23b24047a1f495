''' <summary>
''' 帳票の共通処理
''' </summary>
Public Class clsExcel

    ''' <summary>
    ''' マーカーのセルから右へ pLength 列分、その行に二重線(下罫線)を引いて消す(調査しなかった部位)
    ''' </summary>
    Public Shared Sub LineStyleDoubleAdd(ByVal pCreator As JalvoRia.ExcelCreator.Creator, ByVal pMarker As String, ByVal pLength As Integer)
        ' The marker's cell gives the row, the starting column and the sheet.
        Dim c As NPOI.SS.UserModel.ICell = pCreator.Cell(pMarker).NpoiCell
        ' The range covers pLength columns from the marker's column: marker column 2 with pLength
        ' 5 spans columns 2 to 6.
        NPOI.SS.Util.RegionUtil.SetBorderBottom(NPOI.SS.UserModel.BorderStyle.Double, _
                                                New NPOI.SS.Util.CellRangeAddress(c.RowIndex, c.RowIndex, c.ColumnIndex, c.ColumnIndex + pLength - 1), _
                                                c.Sheet, c.Sheet.Workbook)
    End Sub

End Class
