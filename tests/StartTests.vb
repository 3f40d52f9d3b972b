Imports GBasic
Imports WelmeTec

''' <summary>
''' Not disposable, so each test closes its own connection at the end.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub InitLoadsTheCompanyConfiguration()
        Dim component As GWelmeTec = Nothing
        Assert.True(TestHost.Start("C1", component))

        Dim config = GGlobal.LORVOTROConfig
        Assert.Equal("Domaine des Trois Sommets", component.Company.Name.Value)
        ' The three sectors are checked in slot order 1, 2, 3.
        Assert.Equal({"STA", "VAL", "TRV"}, {config.Sector1.Code.Value, config.Sector2.Code.Value, config.Sector3.Code.Value})
        Assert.Equal("SAI", config.Calendar.PeriodType_Code.Value)
        Assert.Equal("TVA10", config.Tax.Code.Value)
        Assert.Equal("CAL", config.PublicPriceGroup.Calendar_Code.Value)
        Assert.Equal("HC", config.OutContractGroup.Code.Value)
        Assert.Equal(SectorPriceGroupTypeEnum.PgRemisableGroup, config.SectorPriceGroups("C1-RG").Type)
        Assert.Equal(5, config.SectorPriceGroups.Count)
        Assert.Equal(2, config.CCTypeList.Count)
        Assert.True(config.CCTypeList.ExistItem("C1-TO"))
        Dim patches As GMDBResultSet = Nothing
        ' Succeeds only if the Patch table exists in the database Init opened.
        Assert.True(GGlobal.MDB.ExecuteQueryWithResultNoNbr("SELECT CompanyCode FROM Patch", patches))

        ' A second Init, and a second Load of the configuration, succeed.
        Assert.True(component.Init(New GBString("C1")))
        ' config still refers to the same object. The count staying at 5 shows a reload does not
        ' add duplicate groups.
        Assert.True(config.Load(New GBString("C1")))
        Assert.Equal(5, config.SectorPriceGroups.Count)
        component.DisconnectDB()
    End Sub

    <Fact>
    Public Sub InitFailsOnAnUnknownCompanyOrAMissingDatabaseEntry()
        Dim component As GWelmeTec = Nothing
        ' A company code with no configuration makes Init fail.
        Assert.False(TestHost.Start("ZZ", component))

        Dim ini = Path.Combine(TestHost.GPath(), "INI", "WelmeTec.ini")
        Dim original = File.ReadAllText(ini)
        Try
            ' Drops only the entry line, so Init cannot find its database and must report the ini
            ' file.
            File.WriteAllLines(ini, File.ReadAllLines(ini).Where(Function(l) Not l.StartsWith("WelmeTec=")))
            Assert.False(TestHost.Start("C1", component))
            Assert.Contains("WelmeTec.ini", GB.Error.ToString())
        Finally
            ' Restored in Finally because every later test in the run reads this same ini file.
            File.WriteAllText(ini, original)
        End Try
        ' A failed Init is tried again.
        Assert.True(component.Init(New GBString("C1")))
        component.DisconnectDB()
    End Sub

    <Fact>
    Public Sub LoadNeedsExactlyOneConfigRow()
        Dim component As GWelmeTec = Nothing
        Assert.True(TestHost.Start("C1", component))
        ' Copies the C1 row under C9 with an explicit column list, giving C9 exactly one row.
        TestHost.Execute("WelmeTec.db", "INSERT INTO Config SELECT 'C9', Sector1_CompanyCode, Sector1_Code, Sector2_CompanyCode, Sector2_Code, Sector3_CompanyCode, Sector3_Code, Tax_CompanyCode, Tax_Code, Calendar_CompanyCode, Calendar_Code, IgnoreMinValues FROM Config WHERE CompanyCode='C1'")

        Dim none As New GGICConfig()
        Assert.False(none.Load(New GBString("C8")))
        Dim two As New GGICConfig()
        ' A second identical row makes C9 ambiguous, so Load must refuse it and leave Sector1
        ' empty.
        TestHost.Execute("WelmeTec.db", "INSERT INTO Config SELECT * FROM Config WHERE CompanyCode='C9'")
        Assert.False(two.Load(New GBString("C9")))
        Assert.Equal("", two.Sector1.Code.Value)
        ' Removes both C9 rows, because the database is shared by the rest of the run.
        TestHost.Execute("WelmeTec.db", "DELETE FROM Config WHERE CompanyCode='C9'")
        component.DisconnectDB()
    End Sub

End Class
