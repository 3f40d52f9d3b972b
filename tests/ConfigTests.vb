Imports GBasic
Imports GData
Imports WelmeTec

Public Class ConfigTests
    Implements IDisposable

    Private ReadOnly _component As GWelmeTec

    Public Sub New()
        Assert.True(TestHost.Start("C1", _component))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TestHost.Execute("WelmeTec.db", "DELETE FROM Config; DELETE FROM GenericItem; DELETE FROM ContractCustomerType; " & File.ReadAllText(Path.Combine(TestHost.Root, "stubs", "welmetec-sample.sql")))
        _component.DisconnectDB()
    End Sub

    Private Shared Function Cashier(code As String) As GCashier
        Dim result As New GCashier()
        result.CompanyCode.Value = "C1"
        result.Code.Value = code
        Return result
    End Function

    <Fact>
    Public Sub OkSavesTheDialogValuesAndLoadGivesThemBack()
        Dim frm As New frmConfig()
        UiDriver.WhenShown(Sub()
                               frm.GcmbAdjustTax.Text = "TVA20"
                               frm.GCmbPublicPriceGroup.Text = "DEF"
                               frm.pgNetGroupSelector.Items.Add(New GItem("BAS", "C1", "Tarif de base"))
                               frm.TabControl1.SelectedIndex = 1
                               frm.lstB2BType.SelectedIndex = 0
                               frm.cmdAddB2BType.PerformClick()
                               frm.cmdOK.PerformClick()
                           End Sub)
        frm.ShowMe(Cashier("ADMIN"))

        Dim saved As New GGICConfig()
        Assert.True(saved.Load(New GBString("C1")))
        Assert.Equal("TVA20", saved.Tax.Code.Value)
        Assert.Equal("DEF", saved.PublicPriceGroup.Code.Value)
        Assert.Equal("STA", saved.Sector1.Code.Value)
        Assert.Equal(SectorPricegGroupTypeEnum.PgNetGroup, saved.SectorPriceGroups("C1-BAS").Type)
        Assert.Equal(6, saved.SectorPriceGroups.Count)
        Assert.True(saved.CCTypeList.ExistItem("C1-AG"))
        Assert.Equal("HC", saved.OutContractGroup.Code.Value)
    End Sub

    <Fact>
    Public Sub OkNeedsTheRightEveryFieldAndThreeDistinctSectors()
        Dim frm As New frmConfig()
        Dim states As New List(Of Boolean)
        UiDriver.WhenShown(Sub()
                               states.Add(frm.cmdOK.Enabled)
                               frm.Close()
                           End Sub)
        frm.ShowMe(Cashier("CAISSE"))

        frm = New frmConfig()
        UiDriver.WhenShown(Sub()
                               states.Add(frm.cmdOK.Enabled)
                               frm.GCmbSector3.Text = "STA"
                               states.Add(frm.cmdOK.Enabled)
                               frm.GCmbSector3.Text = "TRV"
                               frm.GcmbAdjustTax.Text = ""
                               states.Add(frm.cmdOK.Enabled)
                               frm.GcmbAdjustTax.Text = "TVA10"
                               states.Add(frm.cmdOK.Enabled)
                               frm.cmdOK.PerformClick()
                           End Sub)
        frm.ShowMe(Cashier("ADMIN"))
        Assert.Equal({False, True, False, False, True}, states)
    End Sub

End Class
