Imports GBasic
Imports NPOI.HSSF.UserModel
Imports WelmeTec
Imports Row = WelmeTec.GContractFollowup.RowEnum
Imports Col = WelmeTec.GContractFollowup.ColumnEnum

Public Class FollowupTests

    ''' <summary>
    ''' Fill opens the shared Excel application around FillSheet and quits it in Finally, so a
    ''' failing fill does not leave it open.
    ''' </summary>
    Private Shared Function Fill(code As String) As Boolean
        ExcelApplication.Instance.OpenApplication()
        Try
            Return New GContractFollowup(New GBString(code)).FillSheet()
        Finally
            ExcelApplication.Instance.QuitApplication()
        End Try
    End Function

    ''' <summary>
    ''' Cell reopens the customer's workbook at GetIndivPath for every read. CDbl turns a DBNull
    ''' from an empty cell into an InvalidCastException, so every asserted cell must hold a value.
    ''' </summary>
    Private Shared Function Cell(code As String, row As Row, column As Col) As Double
        Using reader As New GContractFollowupReader()
            reader.Open(PathToolkit.Instance.GetIndivPath(code))
            Return CDbl(reader.Read(row, column))
        End Using
    End Function

    <Fact>
    Public Sub FillSheetWritesAmountsDaysQuantitiesAndReference()
        Dim component As GWelmeTec = Nothing
        ' Start hands the component back through its second argument, and the test disconnects it
        ' at the end.
        Assert.True(TestHost.Start("C1", component))
        Assert.True(Fill("CE001"))

        Assert.Equal(360.0, Cell("CE001", Row.A49, Col.MontantValleeRemisableIndiv))
        Assert.Equal(400.0, Cell("CE001", Row.A49, Col.ReferenceMontant))
        Assert.Equal(6.0, Cell("CE001", Row.A50, Col.JourneeValleeRemisableGroup))
        Assert.Equal(3.0, Cell("CE001", Row.A50, Col.QuantiteValleeRemisableGroup))
        Assert.Equal(300.0, Cell("CE001", Row.A50, Col.ReferenceMontant))
        Assert.Equal(80.0, Cell("CE001", Row.A51, Col.MontantStationNonContractuel))
        Assert.Equal(162.0, Cell("CE001", Row.A51, Col.MontantTroisValleesRemisableGroup))
        ' CE001's total row sums to 872, and B19 holds 0 rather than an empty cell, which Cell
        ' could not convert.
        Assert.Equal(872.0, Cell("CE001", Row.Total, Col.MontantTotalBrut))
        Assert.Equal(0.0, Cell("CE001", Row.B19, Col.MontantTotalBrut))
        component.DisconnectDB()
    End Sub

    <Fact>
    Public Sub ALockedRowIsLeftAloneAndTheOthersFollowNewSales()
        Dim component As GWelmeTec = Nothing
        Assert.True(TestHost.Start("C1", component))
        ' The first fill creates the workbook that is edited by hand below.
        Assert.True(Fill("TO001"))
        Dim path = PathToolkit.Instance.GetIndivPath("TO001")
        Dim book As HSSFWorkbook
        Using stream = File.OpenRead(path)
            book = New HSSFWorkbook(stream)
        End Using
        ' NPOI rows and cells are 0-based and the enums 1-based. A v in the Verrou column locks
        ' the row, and 999 stands for a hand-typed amount.
        Dim locked = book.GetSheetAt(0).GetRow(Row.A49 - 1)
        locked.CreateCell(Col.Verrou - 1).SetCellValue("v")
        ' This relies on the first fill having written the cell, since GetCell gives Nothing for a
        ' cell never created.
        locked.GetCell(Col.MontantStationRemisableIndiv - 1).SetCellValue(999)
        Using stream = File.Create(path)
            book.Write(stream)
        End Using
        ' Two extra sales of 40 for TO001 give the refill something new to pick up: the locked A49
        ' must keep 999 while A50 is recomputed to 661.
        TestHost.Execute("Suite.db", "INSERT INTO SaleOperation VALUES ('C1', 'STA1', 1, 1, 'C1', 'RI', 'C1', 'TO001', 1, 40, '2026-12-01 00:00:00'), ('C1', 'STA1', 1, 1, 'C1', 'RI', 'C1', 'TO001', 1, 40, '2026-12-08 00:00:00')")
        Try
            Assert.True(Fill("TO001"))
            Assert.Equal(999.0, Cell("TO001", Row.A49, Col.MontantStationRemisableIndiv))
            Assert.Equal(661.0, Cell("TO001", Row.A50, Col.MontantStationRemisableIndiv))
        Finally
            ' Finally removes the added sales and the workbook whether or not the asserts pass.
            TestHost.Execute("Suite.db", "DELETE FROM SaleOperation WHERE ContractCustomerCode='TO001' AND Amount=40")
            File.Delete(path)
        End Try
        component.DisconnectDB()
    End Sub

    <Fact>
    Public Sub RunAutoFollowUpFillsEveryCustomerOfTheConfiguredTypes()
        Dim component As GWelmeTec = Nothing
        Assert.True(TestHost.Start("C1", component))
        ' On failure the assert message shows GB.Error.
        Assert.True(component.RunAutoFollowUp(), GB.Error.ToString())
        Assert.Equal(486.0, Cell("TO002", Row.A50, Col.MontantStationRemisableIndiv))
        Assert.Equal(180.0, Cell("TO002", Row.A51, Col.MontantValleeNetIndiv))
        ' The run writes a workbook for TO001 but not for AG001, which by the test's name is not
        ' of a configured customer type.
        Assert.True(File.Exists(PathToolkit.Instance.GetIndivPath("TO001")))
        Assert.False(File.Exists(PathToolkit.Instance.GetIndivPath("AG001")))
        component.DisconnectDB()
    End Sub

    <Fact>
    Public Sub ShowAndPrintGoThroughExcel()
        Dim component As GWelmeTec = Nothing
        Assert.True(TestHost.Start("C1", component))
        Assert.True(Fill("CE001"))
        ' Excel.log and the print output are deleted first, so the asserts see only what this run
        ' writes; File.Delete ignores a missing file.
        Dim log = Path.Combine(TestHost.GPath(), "Excel.log")
        Dim printed = Path.Combine(TestHost.GPath(), "Print", "CE001.txt")
        File.Delete(log)
        File.Delete(printed)
        ' The test opens Excel itself around ShowSheet and PrintSheet, as Fill does around
        ' FillSheet.
        ExcelApplication.Instance.OpenApplication()
        Assert.True(New GContractFollowup(New GBString("CE001")).ShowSheet())
        Assert.True(New GContractFollowup(New GBString("CE001")).PrintSheet())
        ExcelApplication.Instance.QuitApplication()

        ' The log must name the shown workbook's path, and the printed file must carry the
        ' customer's name with its code in brackets.
        Assert.Contains("Shown: " & PathToolkit.Instance.GetIndivPath("CE001"), File.ReadAllText(log))
        Assert.Contains("CE Industries Réunies (CE001)", File.ReadAllText(printed))
        component.DisconnectDB()
    End Sub

    <Fact>
    Public Sub RunAutoFollowUpIsRefusedOutsideTheCurrentSeason()
        Dim component As GWelmeTec = Nothing
        Assert.True(TestHost.Start("C1", component))
        ' Creating the directory first keeps GetFiles from throwing when no follow-up exists yet.
        Directory.CreateDirectory(PathToolkit.Instance.CompanyDirectory)
        ' These are the last-write times of every .xls before the refused run. An equal list
        ' afterwards means no workbook was written, added or removed.
        Dim written = Directory.GetFiles(PathToolkit.Instance.CompanyDirectory, "*.xls").Select(Function(f) File.GetLastWriteTimeUtc(f)).ToList()
        ' Moving the season end to 2026-07-02 puts the run outside the current season; Finally
        ' restores 2027-06-30, the end date the other tests use.
        TestHost.Execute("Suite.db", "UPDATE Season SET EndDate='2026-07-02 00:00:00'")
        Try
            Assert.False(component.RunAutoFollowUp())
        Finally
            TestHost.Execute("Suite.db", "UPDATE Season SET EndDate='2027-06-30 00:00:00'")
        End Try
        Assert.Equal(written, Directory.GetFiles(PathToolkit.Instance.CompanyDirectory, "*.xls").Select(Function(f) File.GetLastWriteTimeUtc(f)).ToList())
        component.DisconnectDB()
    End Sub

End Class
