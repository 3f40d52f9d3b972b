Imports GBasic
Imports GData
Imports WelmeTec

''' <summary>
''' xUnit builds a new instance for each test and disposes it afterwards, so every test starts the
''' host on company C1 and ends by putting the sample configuration back.
''' </summary>
Public Class ConfigTests
    Implements IDisposable

    Private ReadOnly _component As GWelmeTec

    Public Sub New()
        ' Start reports success and hands the component back through its second argument.
        Assert.True(TestHost.Start("C1", _component))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The three configuration tables are emptied and refilled from welmetec-sample.sql in one
        ' batch, so values saved through the dialog do not reach the next test.
        TestHost.Execute("WelmeTec.db", "DELETE FROM Config; DELETE FROM GenericItem; DELETE FROM ContractCustomerType; " & File.ReadAllText(Path.Combine(TestHost.Root, "stubs", "welmetec-sample.sql")))
        _component.DisconnectDB()
        ' The follow-ups written under the changed configuration go too.
        If Directory.Exists(PathToolkit.Instance.CompanyDirectory) Then Directory.Delete(PathToolkit.Instance.CompanyDirectory, True)
    End Sub

    ''' <summary>
    ''' Only the cashier code varies: ADMIN may press OK and CAISSE may not, as the second test
    ''' shows.
    ''' </summary>
    Private Shared Function Cashier(code As String) As GCashier
        Dim result As New GCashier()
        result.CompanyCode.Value = "C1"
        result.Code.Value = code
        Return result
    End Function

    <Fact>
    Public Sub OkSavesTheDialogValuesAndLoadGivesThemBack()
        ' With no company directory there is no follow-up yet, so the first recorded sector state
        ' is True.
        If Directory.Exists(PathToolkit.Instance.CompanyDirectory) Then Directory.Delete(PathToolkit.Instance.CompanyDirectory, True)
        Dim frm As New frmConfig()
        Dim sectorsEditable As New List(Of Boolean)
        ' The callback is registered before ShowMe and drives the dialog once it is on screen.
        UiDriver.WhenShown(Sub()
                               sectorsEditable.Add(frm.GCmbSector1.GEnabled)
                               frm.GCmbSector1.Text = "VAL"
                               frm.GCmbSector2.Text = "STA"
                               frm.GcmbAdjustTax.Text = "TVA20"
                               frm.GCmbPublicPriceGroup.Text = "DEF"
                               ' BAS is added as a net group; it comes back under the key C1-BAS,
                               ' the company code joined to the item code, with type PgNetGroup.
                               frm.pgNetGroupSelector.Items.Add(New GItem("BAS", "C1", "Tarif de base"))
                               ' The B2B controls sit on the second tab, and adding the first list
                               ' entry is what puts C1-AG into CCTypeList.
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
        Assert.Equal({"VAL", "STA"}, {saved.Sector1.Code.Value, saved.Sector2.Code.Value})
        Assert.Equal(SectorPriceGroupTypeEnum.PgNetGroup, saved.SectorPriceGroups("C1-BAS").Type)
        ' Six groups in all, BAS included; the out-of-contract group HC checked below is never set
        ' in the callback, so it comes from the sample configuration.
        Assert.Equal(6, saved.SectorPriceGroups.Count)
        Assert.True(saved.CCTypeList.ExistItem("C1-AG"))
        Assert.Equal("HC", saved.OutContractGroup.Code.Value)

        ' Once a follow-up exists, the sectors are locked.
        Assert.True(_component.RunAutoFollowUp())
        ' A fresh dialog is opened only to read the sector state after the follow-up run.
        frm = New frmConfig()
        UiDriver.WhenShown(Sub()
                               sectorsEditable.Add(frm.GCmbSector1.GEnabled)
                               frm.Close()
                           End Sub)
        frm.ShowMe(Cashier("ADMIN"))
        ' True comes from the first showing, and False once a follow-up exists.
        Assert.Equal({True, False}, sectorsEditable)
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
                               ' This OK saves TRV and TVA10, and Dispose restores the sample
                               ' configuration afterwards.
                               frm.cmdOK.PerformClick()
                           End Sub)
        frm.ShowMe(Cashier("ADMIN"))
        ' CAISSE gets a disabled OK. For ADMIN, OK starts enabled. STA in sector 3 repeats a
        ' sector and disables it. TRV makes the sectors distinct again, but the emptied tax keeps
        ' OK disabled. TVA10 then enables it.
        Assert.Equal({False, True, False, False, True}, states)
    End Sub

End Class
