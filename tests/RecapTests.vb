Imports GBasic
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.Util
Imports WelmeTec

''' <summary>
''' Every test starts on C1 and first runs the follow-up, so the individual workbooks exist for the
''' recap. Dispose only disconnects and leaves the recap and follow-up files in place.
''' </summary>
Public Class RecapTests
    Implements IDisposable

    Private ReadOnly _component As GWelmeTec

    Public Sub New()
        Assert.True(TestHost.Start("C1", _component))
        Assert.True(_component.RunAutoFollowUp())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _component.DisconnectDB()
    End Sub

    Private Shared Function OpenRecap(Optional path As String = Nothing) As HSSFWorkbook
        ' The Using closes the file once the workbook is read, so a test can write the file back
        ' afterwards.
        Using stream = File.OpenRead(If(path, PathToolkit.Instance.RecapPath))
            Return New HSSFWorkbook(stream)
        End Using
    End Function

    ''' <summary>The value of a cell (1-based row and column) of a recap sheet (1-based).</summary>
    Private Shared Function Value(book As HSSFWorkbook, sheet As Integer, row As Integer, column As Integer) As Object
        ' The 1-based arguments become NPOI's 0-based indexes, and ?. makes a missing row give
        ' Nothing.
        Dim cell = book.GetSheetAt(sheet - 1).GetRow(row - 1)?.GetCell(column - 1)
        If cell Is Nothing OrElse cell.CellType = NPOI.SS.UserModel.CellType.Blank Then Return Nothing
        If cell.CellType = NPOI.SS.UserModel.CellType.String Then Return cell.StringCellValue
        ' Any cell that is neither blank nor a string is read as a number.
        Return cell.NumericCellValue
    End Function

    Private Shared Function Area(book As HSSFWorkbook, name As String) As AreaReference
        ' A named range is resolved from its formula text as an Excel 97 reference, matching the
        ' .xls format of the recap.
        Return New AreaReference(book.GetName(name).RefersToFormula, NPOI.SS.SpreadsheetVersion.EXCEL97)
    End Function

    <Fact>
    Public Sub RunAutoRecapWritesOneRowPerCustomerOnEverySheet()
        ' With CE001's workbook deleted, CE001 still gets its row (row 9 on every sheet) but no
        ' figures, hence the Null at sheet 3, row 9, column 9.
        File.Delete(PathToolkit.Instance.GetIndivPath("CE001"))
        Assert.True(_component.RunAutoRecap(), GB.Error.ToString())

        Dim book = OpenRecap()
        ' Each of sheets 1 to 11 lists TO001, CE001 and TO002 on rows 8 to 10, in that order, and
        ' nothing on row 11.
        For sheet = 1 To 11
            Assert.Equal({"TO001", "CE001", "TO002"}, {Value(book, sheet, 8, 3), Value(book, sheet, 9, 3), Value(book, sheet, 10, 3)})
            Assert.Null(Value(book, sheet, 11, 3))
        Next
        Assert.Equal("Domaine des Trois Sommets", Value(book, 1, 2, 3))
        Assert.Equal(1165.0, Value(book, 3, 8, 9))
        Assert.Equal(113.35, Value(book, 3, 8, 34))
        Assert.Null(Value(book, 3, 9, 9))
        Assert.Equal(486.0, Value(book, 8, 10, 10))
        Assert.Equal(621.0, Value(book, 11, 8, 10))
        Assert.Equal(17.0, Value(book, 1, 8, 9))
        ' This is compared to six decimal places because a sum of doubles need not be exact.
        Assert.Equal(113.35 + 48.6, Value(book, 3, 12, 35), 6)
        Assert.Equal(113.35, Value(book, 4, 8, 13))
        ' On sheet 5 the follow-up's ReferenceMontant column appears 6 columns further right.
        Assert.Equal(2550.0, Value(book, 5, 8, GContractFollowup.ColumnEnum.ReferenceMontant + 6))

        ' With the season ended the recap is refused, and Finally restores the end date.
        TestHost.Execute("Suite.db", "UPDATE Season SET EndDate='2026-07-02 00:00:00'")
        Try
            Assert.False(_component.RunAutoRecap())
        Finally
            TestHost.Execute("Suite.db", "UPDATE Season SET EndDate='2027-06-30 00:00:00'")
        End Try
    End Sub

    <Fact>
    Public Sub ASecondRunKeepsTheBackupAndCarriesTheTypedFooterOver()
        Assert.True(_component.RunAutoRecap())
        Dim book = OpenRecap()
        ' This is the first cell of the named footer range on sheet 8. The typed value goes two
        ' columns to its right in 0-based terms, and CREATE_NULL_AS_BLANK creates the cell if it
        ' is absent.
        Dim typed = Area(book, "footer_persist_turnover_contractual")
        book.GetSheetAt(7).GetRow(typed.FirstCell.Row).GetCell(typed.FirstCell.Col + 2, NPOI.SS.UserModel.MissingCellPolicy.CREATE_NULL_AS_BLANK).SetCellValue(1234.5)
        Using stream = File.Create(PathToolkit.Instance.RecapPath)
            book.Write(stream)
        End Using

        ' The second run must leave a backup, keep the footer range on the same row and carry the
        ' typed value over. Value's +1 and +3 address the same cell as the 0-based Row and Col +
        ' 2.
        Assert.True(_component.RunAutoRecap())
        Assert.True(File.Exists(PathToolkit.Instance.RecapBackupPath))
        book = OpenRecap()
        Dim carried = Area(book, "footer_persist_turnover_contractual")
        Assert.Equal(typed.FirstCell.Row, carried.FirstCell.Row)
        Assert.Equal(1234.5, Value(book, 8, carried.FirstCell.Row + 1, carried.FirstCell.Col + 3))
    End Sub

    <Fact>
    Public Sub WithoutTheReaderTheFiguresComeFromTheWorkbooks()
        Dim ini = Path.Combine(TestHost.GPath(), "INI", "WelmeTec.ini")
        Dim original = File.ReadAllText(ini)
        Dim component As GWelmeTec = Nothing
        Try
            ' UseReader=False is written before Start so the new component reads it, and Finally
            ' puts the original text back even if the run fails.
            File.WriteAllText(ini, original.Replace("UseReader=True", "UseReader=False"))
            Assert.True(TestHost.Start("C1", component))
            Assert.True(component.RunAutoRecap(), GB.Error.ToString())
        Finally
            File.WriteAllText(ini, original)
        End Try
        Dim book = OpenRecap()
        ' These are the same figures as with the reader, so both routes must agree; row 9 now
        ' holds 360 for CE001 because its workbook exists here.
        Assert.Equal(1165.0, Value(book, 3, 8, 9))
        Assert.Equal(113.35, Value(book, 3, 8, 34))
        Assert.Equal(360.0, Value(book, 8, 9, 9))
        Assert.Equal(113.35, Value(book, 4, 8, 13))
        Assert.Equal(2550.0, Value(book, 5, 8, GContractFollowup.ColumnEnum.ReferenceMontant + 6))
        component.DisconnectDB()
    End Sub

    <Fact>
    Public Sub CreditNotesAreBookedForTheSelectedCustomersWithAnAmount()
        Assert.True(_component.RunAutoRecap())
        ' Emptying the table leaves only what this click books.
        TestHost.Execute("Suite.db", "DELETE FROM AdjustmentOperation")
        Dim frm As New frmSectorList()
        UiDriver.WhenShown(Sub()
                               frm.List.Rows(0).Selected = True
                               frm.List.Rows(1).Selected = True
                               ' AcceptDialogs answers the dialogs that cmdAdjust raises until
                               ' Stop is called.
                               Dim dialogs = UiDriver.AcceptDialogs(frm)
                               frm.cmdAdjust.PerformClick()
                               dialogs.Stop()
                               frm.Close()
                           End Sub)
        frm.ShowDialog()

        Dim rs As GMDBResultSet = Nothing
        Assert.True(GB.SuiteDB().ExecuteQueryWithResultNoNbr("SELECT * FROM AdjustmentOperation ORDER BY ContractCustomerCode", rs))
        ' The two selected rows each give one booking, ordered by customer code: CE001 at -57.6,
        ' then one at -113.35. Both are credit notes with reference REM, tax TVA10 at 10 percent
        ' and currency EUR.
        Assert.Equal(2, rs.RowCount)
        Assert.Equal("CE001", rs.rdoColumns("ContractCustomerCode").Value)
        Assert.Equal(-57.6, CDbl(rs.rdoColumns("Amount").Value), 6)
        Assert.Equal("Régularisation suivi secteurs", rs.rdoColumns("Label").Value)
        Assert.Equal({"REM", "TVA10", "EUR"}, {rs.rdoColumns("Reference").Value, rs.rdoColumns("TaxCode").Value, rs.rdoColumns("CurrencyCode").Value})
        Assert.Equal(10.0, CDbl(rs.rdoColumns("TaxRate").Value))
        rs.MoveNext()
        Assert.Equal(-113.35, CDbl(rs.rdoColumns("Amount").Value), 6)

        ' With the global tax code cleared, MakeAdjustements fails before booking anything: booked
        ' stays 0 and GB.Error carries the message.
        GGlobal.LORVOTROConfig.Tax.Code.Value = ""
        Dim customers As New GCollectionGBString()
        customers.Add(New GBString("TO002"), "TO002")
        Dim booked As Short
        Assert.False(New GContractRecap().MakeAdjustements(customers, New GBDate(), booked))
        Assert.Equal("La taxe de régularisation n'est pas définie dans la configuration.", GB.Error.Message)
        Assert.Equal(0, booked)
    End Sub

    <Fact>
    Public Sub PatchDeleteRecapWithModelRemovesTheRecapFiles()
        ' Two runs make sure a backup exists too. The patch must remove the recap, the backup and
        ' the company's model recap but keep the follow-up workbooks.
        Assert.True(_component.RunAutoRecap())
        Assert.True(_component.RunAutoRecap())
        Assert.True(GContractRecap.PatchDeleteRecapWithModel())
        Assert.False(File.Exists(PathToolkit.Instance.RecapPath))
        Assert.False(File.Exists(PathToolkit.Instance.RecapBackupPath))
        Assert.False(File.Exists(PathToolkit.Instance.CompanyModelRecapPath))
        Assert.True(File.Exists(PathToolkit.Instance.GetIndivPath("TO001")))
    End Sub

End Class
