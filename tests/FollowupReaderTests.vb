Imports NPOI.HSSF.UserModel
Imports WelmeTec

Public Class FollowupReaderTests

    <Fact>
    Public Sub ReadsTheCellOfARowAndAColumn()
        ' A GUID in the name keeps concurrent runs from sharing the file.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "reader-" & Guid.NewGuid().ToString("N") & ".xls")
        Dim book As New HSSFWorkbook()
        Dim sheet = book.CreateSheet("Suivi")
        ' The row and column enums are 1-based, as Read takes them, while NPOI indexes from 0,
        ' hence the minus one.
        sheet.CreateRow(GContractFollowup.RowEnum.A46 - 1).CreateCell(GContractFollowup.ColumnEnum.MontantTotalBrut - 1).SetCellValue(120.5)
        sheet.CreateRow(GContractFollowup.RowEnum.Total - 1).CreateCell(GContractFollowup.ColumnEnum.RemiseTotal - 1).SetCellFormula("2*3")
        ' Evaluating stores a cached result of 6 in the cell before the workbook is written.
        HSSFFormulaEvaluator.EvaluateAllFormulaCells(book)
        Using stream = File.Create(path)
            book.Write(stream)
        End Using

        Using reader As New GContractFollowupReader()
            reader.Open(path)
            Assert.Equal(120.5, CDbl(reader.Read(GContractFollowup.RowEnum.A46, GContractFollowup.ColumnEnum.MontantTotalBrut)))
            Assert.Equal(6.0, CDbl(reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.RemiseTotal)))
            ' A cell never created reads as DBNull.Value rather than Nothing or zero.
            Assert.Equal(DBNull.Value, reader.Read(GContractFollowup.RowEnum.A46, GContractFollowup.ColumnEnum.RemiseTotal))
        End Using
        File.Delete(path)
    End Sub

End Class
