' Edits the shared LORVOTROConfig settings in a modal dialog: three sectors, the adjustment tax,
' the calendar, the public and non-contractual price groups, the min-values flag, a classification
' of price groups into five selectors, and the chosen B2B (CC) types. ShowMe stores the cashier,
' reads the update right and fills every control from the current config before blocking in
' ShowDialog. The Load handler then sets the captions. Combo changes mark the form modified and
' re-check it through UpdateContext, which gates the OK button. OK writes every control back into
' the config, rebuilds its collections and saves; closing with unsaved changes and update rights
' asks for confirmation first.
Option Strict Off
Option Explicit On
Friend Class frmConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Message ids of the frmConfig domain in the message file.
    ''' </summary>
    Private Enum EfrmConfig
        Etitle = 0
        ElblSector1 = 3
        ''' <summary>
        ''' Implicit members take the previous value plus one, so ElblSector2 is 4, ElblSector3 is
        ''' 5, ElblPriceGroup is 8 and ElblPassGroup is 11.
        ''' </summary>
        ElblSector2
        ElblSector3
        EfraSectorAdjust = 7
        ElblPriceGroup
        ElblPgIndiv = 10
        ElblPassGroup
        ElblSectorAdjTax = 12
    End Enum

	''' <summary>
	''' Set by combo changes and B2B type moves, and cleared after loading and after saving;
	''' frmConfig_Closing reads it to decide whether to prompt.
	''' </summary>
	Private Modify As Boolean
    ''' <summary>
    ''' Taken from the cashier's "SFConfigUpd" right; it is the starting value of UpdateContext's
    ''' result and the second condition for the close prompt.
    ''' </summary>
    Private AllowUpd As Boolean
	Private Cashier As GData.GCashier

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The item lists are filled first, then each combo's Text is set from the saved codes, and
    ''' only then is the dialog shown.
    ''' </summary>
    Public Sub ShowMe(ByRef PCashier As GData.GCashier)

		Cashier = PCashier

		AllowUpd = Cashier.Allow("SFConfigUpd")

        ' All five selectors share one delegate, so each asks GetAvailablePriceGroups for the
        ' groups that no selector holds yet.
        pgRemIndivSelector.AvailablePriceGroups = New PriceGroupSelector.AvailablePriceGroupsFunction(AddressOf GetAvailablePriceGroups)
        pgOutContractSelector.AvailablePriceGroups = New PriceGroupSelector.AvailablePriceGroupsFunction(AddressOf GetAvailablePriceGroups)
        pgNetIndivSelector.AvailablePriceGroups = New PriceGroupSelector.AvailablePriceGroupsFunction(AddressOf GetAvailablePriceGroups)
        pgRemGroupSelector.AvailablePriceGroups = New PriceGroupSelector.AvailablePriceGroupsFunction(AddressOf GetAvailablePriceGroups)
        pgNetGroupSelector.AvailablePriceGroups = New PriceGroupSelector.AvailablePriceGroupsFunction(AddressOf GetAvailablePriceGroups)
        Dim priceGroupsItems As GBasic.GItemList = GData.GPriceGroup.MakeItemList(GGlobal.GICSI.Company, True)
        Dim key As String
        For Each selectedItem As GBasic.GItem In priceGroupsItems
            ' Keys have the form Suffix-Code, the same form AddSectorPriceGroups writes; suffix
            ' "01" and code "PG" give "01-PG". A group with no entry goes into no selector and
            ' stays available to all of them.
            key = selectedItem.Suffix + "-" + selectedItem.Code
            If GGlobal.LORVOTROConfig.SectorPriceGroups.ContainsKey(key) Then
                Select Case GGlobal.LORVOTROConfig.SectorPriceGroups(key).Type
                    Case SectorPriceGroupTypeEnum.PgOutContract
                        pgOutContractSelector.Items.Add(selectedItem)
                    Case SectorPriceGroupTypeEnum.PgRemisableIndiv
                        pgRemIndivSelector.Items.Add(selectedItem)
                    Case SectorPriceGroupTypeEnum.PgRemisableGroup
                        pgRemGroupSelector.Items.Add(selectedItem)
                    Case SectorPriceGroupTypeEnum.PgNetIndiv
                        pgNetIndivSelector.Items.Add(selectedItem)
                    Case SectorPriceGroupTypeEnum.PgNetGroup
                        pgNetGroupSelector.Items.Add(selectedItem)
                End Select
            End If
        Next


        loadGCombos()
        loadB2BTypeList()

            GCmbSector1.Text = GGlobal.LORVOTROConfig.Sector1.Code.Value
            GCmbSector2.Text = GGlobal.LORVOTROConfig.Sector2.Code.Value
            GCmbSector3.Text = GGlobal.LORVOTROConfig.Sector3.Code.Value
            GCmbPublicPriceGroup.Text = GGlobal.LORVOTROConfig.PublicPriceGroup.Code.Value
            If Not GGlobal.LORVOTROConfig.OutContractGroup Is Nothing Then GCmbOutContract.Text = GGlobal.LORVOTROConfig.OutContractGroup.Code.Value
            chkIgnoreMinValues.Checked = GGlobal.LORVOTROConfig.IgnoreMinValues.Value

            ' The three sector combos are editable only when both PathToolkit checks return False.
            Dim sectorUpdateControl As Boolean = Not PathToolkit.Instance().CompanyDirectoryHasXls() And Not PathToolkit.Instance().CompanyModelDirectoryHasXls()
            GCmbSector1.GEnabled = sectorUpdateControl
            GCmbSector2.GEnabled = sectorUpdateControl
            GCmbSector3.GEnabled = sectorUpdateControl


            GcmbAdjustTax.Text = GGlobal.LORVOTROConfig.Tax.Code.Value
            GCmbCalendar.Text = GGlobal.LORVOTROConfig.Calendar.Code.Value
            If Not GGlobal.LORVOTROConfig.OutContractGroup Is Nothing Then GCmbOutContract.Text = GGlobal.LORVOTROConfig.OutContractGroup.Code.Value
            ' Clears any Modify flag that the Text assignments above may have raised through the
            ' Change handler, so an untouched dialog closes without a prompt.
            Modify = False

        ' Blocks until the form closes; the config is changed only in cmdOK_Click.
        ShowDialog()

	End Sub

    ''' <summary>
    ''' Builds a fresh list on each call: every price group of the company whose Code is held by
    ''' none of the five selectors.
    ''' </summary>
    Private Function GetAvailablePriceGroups() As List(Of GBasic.GItem)
        Dim availableItems As New List(Of GBasic.GItem)
        Dim allPriceGroups As List(Of GBasic.GItem) = GData.GPriceGroup.MakeItemList(GGlobal.GICSI.Company, True)
        If Not allPriceGroups Is Nothing Then
            For Each item As GBasic.GItem In allPriceGroups
                ' Matching goes through ContainsItems, which compares Code alone, so the suffix
                ' plays no part in the exclusion.
                If Not ContainsItems(pgRemIndivSelector.Items, item) AndAlso Not ContainsItems(pgOutContractSelector.Items, item) _
                    AndAlso Not ContainsItems(pgNetIndivSelector.Items, item) AndAlso Not ContainsItems(pgNetGroupSelector.Items, item) _
                    AndAlso Not ContainsItems(pgRemGroupSelector.Items, item) Then
                    availableItems.Add(item)
                End If
            Next
        End If
        Return availableItems
    End Function

    Private Function ContainsItems(ByVal list As List(Of GBasic.GItem), ByVal item As GBasic.GItem) As Boolean
        ' A missing list or item counts as not contained, so the caller keeps the item.
        If list Is Nothing OrElse item Is Nothing Then
            Return False
        Else
            ' Linear scan that stops at the first item with an equal Code.
            For Each myItem As GBasic.GItem In list
                If myItem.Code.Equals(item.Code) Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Runs from the Load handler, which fires during ShowDialog, after ShowMe has filled the data.
    ''' Three captions come from the message file, the OK and Cancel captions from the global
    ''' translator, and the rest are fixed French text.
    ''' </summary>
    Private Sub LoadMessage()

		Me.Text = GGlobal.MMessage.FindMessage(GDeclaration.EGICSDomain.EGICSDfrmConfig, EfrmConfig.Etitle)
        fraSectorAdjust.Text = GGlobal.MMessage.FindMessage(GDeclaration.EGICSDomain.EGICSDfrmConfig, EfrmConfig.EfraSectorAdjust)
        lblSectorAdjTax.Text = GGlobal.MMessage.FindMessage(GDeclaration.EGICSDomain.EGICSDfrmConfig, EfrmConfig.ElblSectorAdjTax)
        lblSector1.Text = "Secteur Station :"
        lblSector2.Text = "Secteur Vallée :"
        lblSector3.Text = "Secteur 3 Vallées :"
        TabControl1.TabPages.Item(0).Text = "Groupes tarifaires"
        TabControl1.TabPages.Item(1).Text = "Types de TO"
        TabControl1.TabPages.Item(2).Text = "Divers"
        lblB2BType.Text = "Types :"
        lblB2BTypeSelected.Text = "Remisables :"
        lblCalendar.Text = "Calendrier :"
        chkIgnoreMinValues.Text = "Ignorer les seuils dans tous les suivis"
        lblPublicPriceGroup.Text = "Prix Public :"
        lblOutContract.Text = "Non contractuel :"
        pgOutContractSelector.Title = "Non contractuel"
        pgRemIndivSelector.Title = "Remisable Indiv :"
        pgRemGroupSelector.Title = "Remisable Groupe :"
        pgNetGroupSelector.Title = "Prix Net Groupe :"
        pgNetIndivSelector.Title = "Prix Net Indiv:"

        cmdOK.Text = GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.GlobalMessageOK)
        cmdCancel.Text = GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.GlobalMessageCancel)

	End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

		' Close raises frmConfig_Closing, which may ask before discarding changes.
		Me.Close()

	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Proxy.Instance.Clear()

        With GGlobal.LORVOTROConfig

            .Tax.Code.Value = GcmbAdjustTax.GetSelectedCode
            .Tax.CompanyCode.Value = GcmbAdjustTax.GetSelectedSuffix

            .Calendar.Code.Value = GCmbCalendar.GetSelectedCode
            .Calendar.CompanyCode.Value = GCmbCalendar.GetSelectedSuffix

            .Sector1.Code.Value = GCmbSector1.GetSelectedCode
            .Sector1.CompanyCode.Value = GCmbSector1.GetSelectedSuffix

            .Sector2.Code.Value = GCmbSector2.GetSelectedCode
            .Sector2.CompanyCode.Value = GCmbSector2.GetSelectedSuffix

            .Sector3.Code.Value = GCmbSector3.GetSelectedCode
            .Sector3.CompanyCode.Value = GCmbSector3.GetSelectedSuffix

            .IgnoreMinValues.Value = chkIgnoreMinValues.Checked

            .PublicPriceGroup.Code.Value = GCmbPublicPriceGroup.GetSelectedCode
            .PublicPriceGroup.CompanyCode.Value = GCmbPublicPriceGroup.GetSelectedSuffix

            ' The group is reset and recreated only when the combo shows text, so an empty combo
            ' saves no non-contractual group; ShowMe reads that case back through its Nothing
            ' check.
            .OutContractGroup = Nothing
            If Not String.IsNullOrEmpty(GCmbOutContract.Text) Then
                .OutContractGroup = New GData.GGroup
                .OutContractGroup.Code.Value = GCmbOutContract.GetSelectedCode
                .OutContractGroup.CompanyCode.Value = GCmbOutContract.GetSelectedSuffix
            End If
            .LoadObjectAttributs()

            ' The map is rebuilt entirely from the five selectors, so groups removed from every
            ' selector drop out of the saved config.
            .SectorPriceGroups.Clear()
            AddSectorPriceGroups(pgRemIndivSelector.Items, SectorPriceGroupTypeEnum.PgRemisableIndiv)
            AddSectorPriceGroups(pgOutContractSelector.Items, SectorPriceGroupTypeEnum.PgOutContract)
            AddSectorPriceGroups(pgNetGroupSelector.Items, SectorPriceGroupTypeEnum.PgNetGroup)
            AddSectorPriceGroups(pgNetIndivSelector.Items, SectorPriceGroupTypeEnum.PgNetIndiv)
            AddSectorPriceGroups(pgRemGroupSelector.Items, SectorPriceGroupTypeEnum.PgRemisableGroup)

            ' A new collection replaces the old one; each entry is keyed CompanyCode-Code, the
            ' same key loadB2BTypeList looks up with ExistItem on the next opening.
            .CCTypeList = New GBasic.GCollectionGCodeAndCompany
            Dim counter As Integer
            Dim itemCCType As GBasic.GCodeAndCompany
            For counter = 0 To lstB2BTypeSelected.Items.Count - 1
                itemCCType = New GBasic.GCodeAndCompany
                itemCCType.Code = (CType(lstB2BTypeSelected.Items(counter), GBasic.GItem)).Code
                itemCCType.CompanyCode = (CType(lstB2BTypeSelected.Items(counter), GBasic.GItem)).Suffix
                .CCTypeList.Add(itemCCType, itemCCType.CompanyCode + "-" + itemCCType.Code, Nothing, Nothing)
            Next

            .Save(True)

        End With

		' Cleared before Close so frmConfig_Closing does not prompt after a save.
		Modify = False

		Me.Close()

	End Sub


    ''' <summary>
    ''' Adds one entry per item under the key Suffix-Code, carrying the selector's type; ShowMe
    ''' later uses that type to put the group back in the same selector.
    ''' </summary>
    Private Sub AddSectorPriceGroups(ByVal items As List(Of GBasic.GItem), ByVal type As SectorPriceGroupTypeEnum)
        For Each item As GBasic.GItem In items
            GGlobal.LORVOTROConfig.SectorPriceGroups.Add(item.Suffix + "-" + item.Code, New SectorPriceGroup(item, type))
        Next
    End Sub

	Private Sub frmConfig_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		LoadMessage()

		Modify = False

		' Fixes the current size as the minimum, so the user can enlarge the form but never shrink
		' it below its opening size.
		Me.MinimumSize = Me.Size

    End Sub

	''' <summary>
	''' Enables OK only when the user holds the update right, every required combo has a selected
	''' code and the three sectors differ.
	''' </summary>
	Private Sub UpdateContext()

		Dim Ok As Boolean

		Ok = AllowUpd

		' And rather than AndAlso still calls IsFieldValid for every field after a failure, so
		' each invalid label is flagged and not just the first.
		Ok = Ok And GU.IsFieldValid(GcmbAdjustTax.GetSelectedCode <> "", lblSectorAdjTax)
		Ok = Ok And GU.IsFieldValid(GCmbCalendar.GetSelectedCode <> "", lblCalendar)
		Ok = Ok And GU.IsFieldValid(GCmbSector1.GetSelectedCode <> "", lblSector1)
		Ok = Ok And GU.IsFieldValid(GCmbSector2.GetSelectedCode <> "", lblSector2)
		Ok = Ok And GU.IsFieldValid(GCmbSector3.GetSelectedCode <> "", lblSector3)
		Ok = Ok And GU.IsFieldValid(GCmbPublicPriceGroup.GetSelectedCode <> "", lblPublicPriceGroup)

		'the three sectors must all be different
		Dim S1, S2, S3 As String
		If Ok Then
			S1 = GCmbSector1.Text
			S2 = GCmbSector2.Text
			S3 = GCmbSector3.Text
			' Compared by displayed Text; with sectors "A", "B" and "A" the first test already
			' matches, all three labels are flagged and OK stays disabled.
			If S1 = S2 Or S1 = S3 Or S2 = S3 Then
				Ok = False
                GU.IsFieldValid(False, lblSector1)
                GU.IsFieldValid(False, lblSector2)
                GU.IsFieldValid(False, lblSector3)
            End If
        End If

        cmdOK.Enabled = Ok

	End Sub

    ''' <summary>
    ''' The three sector combos get the same list of sector groups. The non-contractual combo gets
    ''' business groups. The public price group list is built with False, where the selectors use
    ''' True.
    ''' </summary>
    Private Sub loadGCombos()
        GCmbSector1.SetItemList(GData.GGroup.MakeItemList(GGlobal.GICSI.Company, GData.GDeclaration.EGroupTypeCode.GroupSector))
        GCmbSector2.SetItemList(GData.GGroup.MakeItemList(GGlobal.GICSI.Company, GData.GDeclaration.EGroupTypeCode.GroupSector))
        GCmbSector3.SetItemList(GData.GGroup.MakeItemList(GGlobal.GICSI.Company, GData.GDeclaration.EGroupTypeCode.GroupSector))
        GcmbAdjustTax.SetItemList(GData.GTax.MakeItemList(GGlobal.GICSI.Company, GGlobal.GICSI.Company.IsOtherConfigSuppliers))
        GCmbCalendar.SetItemList(GData.GCalendar.MakeItemList(GGlobal.GICSI.Company, GData.GDeclaration.ECalendarType.CalyIndustry))
        GCmbOutContract.SetItemList(GData.GGroup.MakeItemList(GGlobal.GICSI.Company, GData.GDeclaration.EGroupTypeCode.GroupBusiness))
        GCmbPublicPriceGroup.SetItemList(GData.GPriceGroup.MakeItemList(GGlobal.GICSI.Company, False))
    End Sub


    ''' <summary>
    ''' Splits the system CC types between the two lists: a type whose Suffix-Code key is in the
    ''' saved CCTypeList goes to the selected list, any other to the available list.
    ''' </summary>
    Private Sub loadB2BTypeList()
        Dim itemList As GBasic.GItemList = GData.GInfoList.MakeSystemItemList(GGlobal.GICSI.Company, GData.GDeclaration.EInfoListType.InfoTypeListCCType)
        Dim codeCCType As String
        For Each item As GBasic.GItem In itemList
            codeCCType = item.Suffix + "-" + item.Code
            If GGlobal.LORVOTROConfig.CCTypeList.ExistItem(codeCCType) Then
                lstB2BTypeSelected.Items.Add(item)
            Else
                Me.lstB2BType.Items.Add(item)
            End If
        Next
    End Sub
    Private Sub frmConfig_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Prompts only when something changed and the user could have saved it; No cancels the
        ' close, and any other answer closes without saving.
        If Me.Modify And Me.AllowUpd Then
            Select Case GUI.GMessageBox.Display(GUI.GDeclaration.ETypeMessageBox.EYesNo)
                Case MsgBoxResult.No
                    e.Cancel = True
            End Select
        End If
    End Sub
    Private Sub lstB2BType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstB2BType.SelectedIndexChanged
        ' Moving an item disables the button again, so it stays on only while an item is freshly
        ' selected.
        Me.cmdAddB2BType.Enabled = True
    End Sub


    Private Sub lstB2BTypeSelected_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstB2BTypeSelected.SelectedIndexChanged
        Me.cmdDeleteB2BType.Enabled = True
    End Sub

    ''' <summary>
    ''' Moves the selected type into the saved list and marks the form modified; UpdateContext is
    ''' not called, so the OK button keeps its state.
    ''' </summary>
    Private Sub cmdAddB2BType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddB2BType.Click
        Me.lstB2BTypeSelected.Items.Add(Me.lstB2BType.SelectedItem)
        Me.lstB2BType.Items.Remove(Me.lstB2BType.SelectedItem)
        Me.cmdAddB2BType.Enabled = False
        Me.Modify = True
    End Sub
    ''' <summary>
    ''' The reverse move: the type returns to the available list and will be left out of CCTypeList
    ''' on save.
    ''' </summary>
    Private Sub cmdDeleteB2BType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteB2BType.Click
        Me.lstB2BType.Items.Add(Me.lstB2BTypeSelected.SelectedItem)
        Me.lstB2BTypeSelected.Items.Remove(Me.lstB2BTypeSelected.SelectedItem)
        Me.cmdDeleteB2BType.Enabled = False
        Me.Modify = True
    End Sub

    ''' <summary>
    ''' One handler serves every combo: it marks the form modified and re-runs UpdateContext so the
    ''' OK button follows each change.
    ''' </summary>
    Private Sub GCmbSector3_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles GCmbSector3.Change, GCmbSector2.Change, GCmbSector1.Change, GCmbCalendar.Change, GcmbAdjustTax.Change, GcmbAdjustTax.Change, GCmbOutContract.Change, GCmbPublicPriceGroup.Change, GCmbPublicPriceGroup.Change
        Modify = True
        UpdateContext()
    End Sub


End Class
