' Maintains one Excel follow-up workbook per contract customer and fills it with sales totals for
' each configured period. The constructor loads the customer and, for ride contracts, the
' price-group lists that filter the SQL. FillSheet opens or creates the workbook, then loops over
' the periods. For each period it aggregates operation rows by sector and price category, writes
' amounts, days and quantities into that period's row, and adds a public-price reference total.
' Workbooks come from a company model, which is itself copied once from a global model. Each run
' resets a trace log that records every aggregated row.
Option Strict Off
Option Explicit On

Imports GData
Imports GBasic

Imports GData.GDeclaration
Imports GBasic.GDeclaration

Imports GBasicCS.GUtilities
Imports GBasicCS.GDeclarations
Imports GData.GDatas
Imports GData.GDeclarations

Public Class GContractFollowup

    ' # Sector result classes
    Private Class SectorResultItem

        Public Amount As Double
        Public AmountRef As Double
        Public Quantity As Double
        Public Sector As SectorEnum
        Public Column As SectorColumnEnum
        Public NbDays As Integer

        ''' <summary>
        ''' Dictionary key combining the enum names, for example "Vallee-NetIndiv". Two rows with
        ''' the same sector and column always share one entry, whatever their price group or ticket.
        ''' </summary>
        Public ReadOnly Property Key As String
            Get
                Return Sector.ToString + "-" + Column.ToString
            End Get
        End Property
        ''' <summary>
        ''' Defaults to zero totals with sector Inconnu and column NonContractuel.
        ''' </summary>
        Public Sub New()
            Me.New(0.0, 0.0, 0.0, 0, SectorEnum.Inconnu, SectorColumnEnum.NonContractuel)
        End Sub
        Public Sub New(ByVal Amount As Double, _
                       ByVal AmountRef As Double, _
                       ByVal Quantity As Double, _
                       ByVal NbDays As Integer, _
                       ByVal Sector As SectorEnum, _
                       ByVal Column As SectorColumnEnum)
            Me.Amount = Amount
            Me.AmountRef = AmountRef
            Me.Quantity = Quantity
            Me.Sector = Sector
            Me.Column = Column
            Me.NbDays = NbDays
        End Sub
    End Class

    ''' <summary>
    ''' Price categories within one sector. The order must match the seven-column blocks in
    ''' ColumnEnum, because FillPeriodTurnOvers adds the ordinal straight onto the block's Brut
    ''' column. The enum has seven members, and that count is used as the block width.
    ''' </summary>
    Private Enum SectorColumnEnum

        BrutStation = 0
        RemisableIndiv
        RemisableGroup
        NonRemisable
        NetIndiv
        NetGroup
        NonContractuel
    End Enum
    ''' <summary>
    ''' The numeric value is used as a block index when computing sheet columns. Inconnu (-1) is
    ''' never written to the sheet, so it never produces a negative offset.
    ''' </summary>
    Private Enum SectorEnum

        Inconnu = -1
        Station = 0
        Vallee
        TroisVallees
    End Enum

    ' # Row enumeration and mapping
    Public Enum RowEnum
        ''' <summary>
        ''' Each member name is a period type code, and its value is the worksheet row for that
        ''' period; for example, period code "A46" is written on row 14. Periods whose code is not a
        ''' member name are skipped.
        ''' </summary>
        A46 = 14
        A47 = 15
        A48 = 19
        A49 = 20
        A50 = 21
        A51 = 22
        A52 = 26
        A53 = 27
        B01 = 28
        B02 = 29
        B03 = 30
        B04 = 31
        B05 = 35
        B06 = 36
        B07 = 37
        B08 = 38
        B09 = 42
        B10 = 43
        B11 = 44
        B12 = 45
        B13 = 49
        B14 = 50
        B15 = 51
        B16 = 52
        B17 = 53
        B18 = 57
        B19 = 58
        Total = 62
    End Enum

    ' # Column enumeration and mapping
    Public Enum ColumnEnum
        ''' <summary>
        ''' Worksheet column numbers, consecutive from 1. MontantStationBrut is 4, MontantValleeBrut
        ''' 11, ReferenceMontant 44, JourneeStationBrut 47 and QuantiteStationBrut 75. Inserting or
        ''' reordering members shifts every column after it.
        ''' </summary>
        Verrou = 1
        PeriodLabel
        PeriodCode

        ' Motant Station
        MontantStationBrut
        MontantStationRemisableIndiv
        MontantStationRemisableGroup
        MontantStationNonRemisable
        MontantStationNetIndiv
        MontantStationNetGroup
        MontantStationNonContractuel

        ' Montant Vallee
        MontantValleeBrut
        MontantValleeRemisableIndiv
        MontantValleeRemisableGroup
        MontantValleeNonRemisable
        MontantValleeNetIndiv
        MontantValleeNetGroup
        MontantValleeNonContractuel

        ' Montant Trois Vallee
        MontantTroisValleesBrut
        MontantTroisValleesRemisableIndiv
        MontantTroisValleesRemisableGroup
        MontantTroisValleesNonRemisable
        MontantTroisValleesNetIndiv
        MontantTroisValleesNetGroup
        MontantTroisValleesNonContractuel

        ' Montant Total
        MontantTotalBrut
        MontantTotalRemisableIndiv
        MontantTotalRemisableGroup
        MontantTotalNonRemisable
        MontantTotalNetIndiv
        MontantTotalNetGroup
        MontantTotalNonContractuel

        RemisePourcentageIndiv
        RemisePourcentageGroup
        RemiseTotal

        RemiseStationIndiv
        RemiseStationGroup
        RemiseStationTotal

        RemiseValleeIndiv
        RemiseValleeGroup
        RemiseValleeTotal

        RemiseTroisValleesIndiv
        RemiseTroisValleesGroup
        RemiseTroisValleesTotal

        ReferenceMontant
        ReferenceMontantNet
        ReferenceTaux

        ' Journee - Station
        JourneeStationBrut
        JourneeStationRemisableIndiv
        JourneeStationRemisableGroup
        JourneeStationNonRemisable
        JourneeStationNetIndiv
        JourneeStationNetGroup
        JourneeStationNonContractuel

        ' Journee - Vallee
        JourneeValleeBrut
        JourneeValleeRemisableIndiv
        JourneeValleeRemisableGroup
        JourneeValleeNonRemisable
        JourneeValleeNetIndiv
        JourneeValleeNetGroup
        JourneeValleeNonContractuel

        ' Journee - Trois Vallee
        JourneeTroisValleesBrut
        JourneeTroisValleesRemisableIndiv
        JourneeTroisValleesRemisableGroup
        JourneeTroisValleesNonRemisable
        JourneeTroisValleesNetIndiv
        JourneeTroisValleesNetGroup
        JourneeTroisValleesNonContractuel

        ' Journee - Total
        JourneeTotalBrut
        JourneeTotalRemisableIndiv
        JourneeTotalRemisableGroup
        JourneeTotalNonRemisable
        JourneeTotalNetIndiv
        JourneeTotalNetGroup
        JourneeTotalNonContractuel

        ' Quantiter - Station
        QuantiteStationBrut
        QuantiteStationRemisableIndiv
        QuantiteStationRemisableGroup
        QuantiteStationNonRemisable
        QuantiteStationNetIndiv
        QuantiteStationNetGroup
        QuantiteStationNonContractuel

        ' Quantiter - Vallee
        QuantiteValleeBrut
        QuantiteValleeRemisableIndiv
        QuantiteValleeRemisableGroup
        QuantiteValleeNonRemisable
        QuantiteValleeNetIndiv
        QuantiteValleeNetGroup
        QuantiteValleeNonContractuel

        ' Quantiter - Trois Valle
        QuantiteTroisValleesBrut
        QuantiteTroisValleesRemisableIndiv
        QuantiteTroisValleesRemisableGroup
        QuantiteTroisValleesNonRemisable
        QuantiteTroisValleesNetIndiv
        QuantiteTroisValleesNetGroup
        QuantiteTroisValleesNonContractuel

        ' Quantiter - Total
        QuantiteTotalBrut
        QuantiteTotalRemisableIndiv
        QuantiteTotalRemisableGroup
        QuantiteTotalNonRemisable
        QuantiteTotalNetIndiv
        QuantiteTotalNetGroup
        QuantiteTotalNonContractuel
    End Enum

    ''' <summary>
    ''' A follow-up exists when the customer's individual workbook path is accessible, not merely
    ''' when it is present.
    ''' </summary>
    Public Shared Function ExistFollowUp(ByVal customerCode As String) As Boolean
        Return GBasicGBGlobal_definst.GB.FileIsAccessible(PathToolkit.Instance.GetIndivPath(customerCode), False)
    End Function

    ' # Evenments
    Public Event InitProgress(ByVal max As Single)
    Public Event ProgressEvent()
    Public Event ChangeStatusEvent(ByVal status As String)

    ''' <summary>
    ''' Loaded in the constructor. It supplies the customer codes used in every query and in the
    ''' workbook header cells.
    ''' </summary>
    Private ContractCustomer As GContractCustomer

    ' # Ride specifications
    Private rideSalePGList As GCollectionGCodeAndCompany
    ''' <summary>
    ''' Valorisation price groups of the ride contract. The extra SaleOperation query in
    ''' CalculateTurnOver runs only when this list is set.
    ''' </summary>
    Private rideValPGList As GCollectionGCodeAndCompany

    ''' <summary>
    ''' Created lazily on the first FillSheet and kept for later calls on the same instance.
    ''' </summary>
    Private priceCalculator As GPriceCalculator

    ''' <summary>
    ''' Named cells in the workbook. The company name and season label are written once into the
    ''' company model; the customer cells are written once into a new customer file.
    ''' </summary>
    Private Const CELL_RULE As String = "rule"
    Private Const CELL_CUSTOMER_COUNTRY As String = "customerCountry"
    Private Const CELL_CUSTOMER_NAME As String = "customerName"
    Private Const CELL_COMPANY_NAME As String = "companyName"
    Private Const CELL_SEASON_LABEL As String = "seasonLabel"

    ''' <summary>
    ''' Loads the contract customer for the current company. For ride contracts it also collects the
    ''' price-group filters before any sheet is filled.
    ''' </summary>
    Public Sub New(ByVal CCCode As GBString)

        Dim start As Date = Date.Now
        ContractCustomer = New GContractCustomer
        ' The returned flag is not checked, so an unknown code leaves ContractCustomer as a
        ' freshly constructed object.
        GDataGDGlobal_definst.GD.FindContractCustomer(GGlobal.GICSI.Company.Code, CCCode, ContractCustomer)

        ' # Get rides specifications
        If ContractCustomer.ContractType = EContractCUType.Ride Then

            Dim Contract As New GDCRide.GContract()
            If GDataGDGlobal_definst.GD.GDCRide.FindContract(ContractCustomer.Contract_CompanyCode, ContractCustomer.Contract_Code, Contract) Then
                ' # List of sale price group
                Dim SalePGList As GCollectionGCodeAndCompany = Nothing

                rideSalePGList = New GCollectionGCodeAndCompany
                Contract.GetSalePriceGroupeList(SalePGList)
                For Each salePriceGroup As GCodeAndCompany In SalePGList
                    ' Keeps only the sale price groups for which the contract returns a
                    ' valorisation price group. These are the groups whose sales GetQuery filters
                    ' on.
                    If Contract.ValorisationPriceGroup(New GBString(salePriceGroup.CompanyCode), New GBString(salePriceGroup.Code)) IsNot Nothing Then
                        rideSalePGList.Add(salePriceGroup, Nothing, Nothing, Nothing)
                    End If
                Next

                ' # List of valorisation price group
                rideValPGList = Contract.ValPriceGroup()
            End If
        End If

        GGlobal.LogVerbose("Init done (" + (Date.Now - start).ToString + ")")

    End Sub

    ''' <summary>
    ''' Returns True even when no workbook exists, in which case nothing is printed. False signals
    ''' only an exception, which is reported through InitError.
    ''' </summary>
    Public Function PrintSheet() As Boolean

        Try

            If ExistFollowUp(ContractCustomer.Code.Value) Then
                Dim wb As ExcelWorkBook = ExcelApplication.Instance.OpenWorkBook(PathToolkit.Instance.GetIndivPath(ContractCustomer.Code.Value))
                If wb IsNot Nothing Then
                    wb.Print()
                    wb.Close()
                End If
            End If
            Return True

        Catch ex As Exception

            GGlobal.InitError(ex, Me.GetType, System.Reflection.MethodBase.GetCurrentMethod)
            Return False

        End Try

    End Function

    Public Function ShowSheet() As Boolean

        Try

            If ExistFollowUp(ContractCustomer.Code.Value) Then
                ' Opens the workbook and leaves it open and visible. Unlike PrintSheet, this does
                ' not check the opened workbook for Nothing.
                ExcelApplication.Instance.OpenWorkBook(PathToolkit.Instance.GetIndivPath(ContractCustomer.Code.Value)).Show()
            End If
            Return True

        Catch ex As Exception

            GGlobal.InitError(ex, Me.GetType, System.Reflection.MethodBase.GetCurrentMethod)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Full refresh of the customer's workbook: price calculator, log reset, open or create the
    ''' file, fill all periods, save, close. The result is False if a period query failed or an
    ''' exception occurred. When a query fails partway, the periods already written are still saved.
    ''' </summary>
    Public Function FillSheet() As Boolean
        Dim wb As ExcelWorkBook = Nothing

        Try

            ' The calculator is initialised only once per instance, so later calls reuse its
            ' state.
            If priceCalculator Is Nothing Then
                priceCalculator = CreatePriceCalculator()
                priceCalculator.Initialize()
            End If

            ' # Init log file
            InitLog()
            ' Clears the previous trace first, so the log only ever holds the latest run for this
            ' customer.
            LogInfo(ContractCustomer.Name.Value + " (" + ContractCustomer.Code.Value + ")")

            ' # Open/Create, Init and Fill Excel
            wb = OpenCustomerWorkBook(ContractCustomer)

            ' # Update turn over columns
            Dim benchmark As Date = Date.Now
            ' Only the first worksheet is filled.
            Dim Result As Boolean = FillAllTurnOvers(wb.GetWorkSheet(1))
            GGlobal.LogVerbose("Update done (" + (Date.Now - benchmark).ToString + ")")

            ' # Save excel
            wb.Save(False)

            ' # Close excel
            wb.Close()

            ' # OK
            Return Result

        Catch ex As Exception

            GGlobal.InitError(ex, Me.GetType, System.Reflection.MethodBase.GetCurrentMethod)
            ' The customer workbook is closed unsaved.
            If wb IsNot Nothing Then wb.Close()
            ' The workbook is closed without the Save call in the try block, so the cells written
            ' during this run are not saved.
            Return False

        End Try

    End Function

    ' # returns a pricecalculator
    Private Function CreatePriceCalculator() As GPriceCalculator
        ' Defaults to the in-memory calculator when the configuration entry is missing. Both
        ' implementations are built on the configured public price group.
        Dim useInMemoryPriceCalculator As Boolean = True
        GGlobal.Config.ReadBoolean("ContractFollowUp", "UseInMemoryPriceCalculator", True, useInMemoryPriceCalculator)
        If useInMemoryPriceCalculator Then
            Return New InMemoryPriceCalculator(GGlobal.LORVOTROConfig.PublicPriceGroup)
        Else
            Return New FromDbPriceCalculator(GGlobal.LORVOTROConfig.PublicPriceGroup)
        End If
    End Function

    ' # Query creation
    Private Function GetQuery(ByVal TableName As String, ByVal period As GPeriod, ByRef myResult As GMDBResultSet) As String

        ' Groups rows per ticket, minimum unit, usage, price group and start date. Each result row
        ' therefore carries a summed quantity and amount for one priced ticket on one day.
        Dim SQLQuery As String = "SELECT TicketCode, TicketMinUnit, TicketUsage, PriceGroupCode, sum(TicketQuantity) as TQuantity, sum(Amount) as TAmount, StartValidityDate"
        SQLQuery += " FROM " + TableName + " as O"
        SQLQuery += " WHERE O.TicketCompanyCode" + GGlobal.GICSI.Company.Code.VBtoSQLEgal()
        SQLQuery += " AND O.ContractCustomerCompanyCode" + ContractCustomer.CompanyCode.VBtoSQLEgal()
        SQLQuery += " AND O.ContractCustomerCode" + ContractCustomer.Code.VBtoSQLEgal()
        ' Both bounds are inclusive, and the dates are rendered for the accounting database type.
        SQLQuery += " AND O.StartValidityDate>=" + period.StartDate.DateTimeVBtoSQL(GAccountGAGlobal_definst.GA.BaseType)
        SQLQuery += " AND O.StartValidityDate<=" + period.EndDate.DateTimeVBtoSQL(GAccountGAGlobal_definst.GA.BaseType)

        ' # Filters on price group
        If ContractCustomer.ContractType = EContractCUType.Ride And rideSalePGList IsNot Nothing Then
            ' Applies only to ride contracts whose sale list was built. It restricts price groups
            ' through MakeSQLLimitDiff, the counterpart of the MakeSQLLimitEgal filter in
            ' GetRideQuery.
            SQLQuery += rideSalePGList.MakeSQLLimitDiff("O.PriceGroupCode", "O.PriceGroupCompanyCode", False)
        End If

        ' # Group by
        SQLQuery += " GROUP BY TicketCode, TicketMinUnit, TicketUsage, PriceGroupCode, StartValidityDate"

        Return SQLQuery

    End Function

    ' # Query creation (ride sale)
    Private Function GetRideQuery(ByVal TableName As String, ByVal period As GPeriod, ByRef myResult As GMDBResultSet) As String

        ' Same aggregation as GetQuery, but limited to the ride contract's valorisation price
        ' groups. It is always issued against SaleOperation by CalculateTurnOver.
        Dim SQLQuery As String = "SELECT TicketCode, TicketMinUnit, TicketUsage, PriceGroupCode, sum(TicketQuantity) as TQuantity, sum(Amount) as TAmount, StartValidityDate"
        SQLQuery += " FROM " + TableName + " as O"
        SQLQuery += " WHERE O.TicketCompanyCode" + GGlobal.GICSI.Company.Code.VBtoSQLEgal()
        SQLQuery += " AND O.ContractCustomerCompanyCode" + ContractCustomer.CompanyCode.VBtoSQLEgal()
        SQLQuery += " AND O.ContractCustomerCode" + ContractCustomer.Code.VBtoSQLEgal()
        SQLQuery += " AND O.StartValidityDate>=" + period.StartDate.DateTimeVBtoSQL(GAccountGAGlobal_definst.GA.BaseType)
        SQLQuery += " AND O.StartValidityDate<=" + period.EndDate.DateTimeVBtoSQL(GAccountGAGlobal_definst.GA.BaseType)
        ' Requires rideValPGList to be set; the caller checks this before building the query.
        SQLQuery += rideValPGList.MakeSQLLimitEgal("O.PriceGroupCode", "O.PriceGroupCompanyCode", False)
        SQLQuery += " GROUP BY TicketCode, TicketMinUnit, TicketUsage, PriceGroupCode, StartValidityDate"

        Return SQLQuery

    End Function

    ' # Analyse SQL result
    Private Sub AnalyseResult(ByVal myResult As GMDBResultSet, ByVal TableName As String, ByRef items As Dictionary(Of String, SectorResultItem))

        ' Consumes the whole result set. Rows from several price groups, and from both queries in
        ' CalculateTurnOver, fold into the same dictionary entry when their sector and column
        ' match.
        While Not myResult.EOF

            Dim item As SectorResultItem = GetSectorResultItem(myResult)

            ' # merge items with same rules and sector (can happen with several pricegroups)
            If items.ContainsKey(item.Key) Then
                ' Summing into the stored instance leaves its Sector and Column unchanged; only
                ' the totals grow.
                With items(item.Key)
                    .Amount += item.Amount
                    .AmountRef += item.AmountRef
                    .Quantity += item.Quantity
                    .NbDays += item.NbDays
                End With
            Else
                items.Add(item.Key, item)
            End If

            myResult.MoveNext()

        End While

    End Sub

    ' # Returns sector result item from SQL result
    Private Function GetSectorResultItem(ByVal myResult As GMDBResultSet) As SectorResultItem

        ' Converts one aggregated SQL row into an item. Along the way it works out the days, the
        ' sector, the price column and the public reference amount, and logs the row.
        Dim Item As New SectorResultItem
        Dim pgCode As GBString = New GBString(GBString.ConvertFromSQL(myResult.rdoColumns("PriceGroupCode").Value))
        Dim tckCode As GBString = New GBString(GBString.ConvertFromSQL(myResult.rdoColumns("TicketCode").Value))
        Dim minUnit As Short = myResult.rdoColumns("TicketMinUnit").Value
        Dim startValidityDate As New GBDate(CType(myResult.rdoColumns("StartValidityDate").Value, Date))
        Dim nbr As Integer = myResult.rdoColumns("TQuantity").Value
        Dim usage As Integer = myResult.rdoColumns("TicketUsage").Value

        ' Lookup keys concatenate the code with the number without a separator; for example,
        ' ticket "ABC" with minimum unit 3 gives "ABC3". The same key is used for reference units,
        ' sectors and out-of-contract tickets.
        Dim tckMinUnitCode As String = tckCode.Value & minUnit
        Dim tckusageKey As String = tckCode.Value & usage

        With Item

            .Amount = myResult.rdoColumns("TAmount").Value
            ' Quantity is counted only when the ticket has a reference unit. Otherwise both days
            ' and quantity are 0, while the amount is still kept.
            .NbDays = GetNbDays(tckMinUnitCode, usage, nbr)
            .Quantity = IIf(.NbDays <> 0, nbr, 0)

            ' # Detect the sector based on the ticket code
            .Sector = GetSector(tckMinUnitCode).Value

            ' # Detect the kind of price (standard, remisable or not, net...) based on the ticket code
            .Column = GetSectorColumn(.Sector, GGlobal.GICSI.Company.Code.Value & "-" & pgCode.Value, tckMinUnitCode)

        End With

        ' # Calculate reference amount
        Select Case Item.Column

            ' These are all the columns GetSectorColumn can return, so each row goes through the
            ' public-price lookup.
            Case SectorColumnEnum.RemisableIndiv, _
                 SectorColumnEnum.RemisableGroup, _
                 SectorColumnEnum.NonRemisable, _
                 SectorColumnEnum.NetIndiv, _
                 SectorColumnEnum.NetGroup, _
                 SectorColumnEnum.NonContractuel

                Dim ref As GBDouble
                Dim tck As GTicket = GDataProxy.GetTicket(GGlobal.GICSI.Company.Code, tckCode, minUnit)
                ' Returns the unit public price for the ticket, usage and start date. A missing
                ' price sets the reference amount to 0 and logs a warning.
                ref = priceCalculator.CalculatePrice(tck, usage, startValidityDate)
                If ref Is Nothing Then
                    LogWarning("Prix public de référence non trouvé")
                    Item.AmountRef = 0
                Else
                    LogInfo(String.Format("FindPriceWithDate ({0}{1}-{2})", tck.Code.Value, usage, startValidityDate.Value))
                    ' The reference is the unit price times the summed quantity. For example, 40.0
                    ' for 3 tickets gives 120.0, even when Quantity was zeroed for lack of a
                    ' reference unit.
                    Item.AmountRef = ref.Value * nbr
                End If

            Case Else
                ' # Donothing
        End Select

        ' Rows outside the three sectors are still returned and merged into the dictionary. They
        ' are only labelled as ignored here.
        Dim sectorDesc As String = IIf(Item.Sector <> SectorEnum.Inconnu, Item.Column.ToString, "Ignoré (hors secteur)")
        LogInfo(String.Format("{0,5} | {1,5} | {2,3} | {3,10} | {4,15} | {5,15} | {6,4}J | {7,12}    > {8}", tckusageKey, pgCode, Item.Quantity, startValidityDate.DateFormatString, GDataGDGlobal_definst.GD.MainCurrency.FormatCurrency(Item.Amount, True), GDataGDGlobal_definst.GD.MainCurrency.FormatCurrency(Item.AmountRef, True), Item.NbDays, Item.Sector, sectorDesc))
        Return Item

    End Function

    ' # Returns number of day
    Private Function GetNbDays(ByVal ticketCodeWithMinUnit As String, ByVal usage As Integer, ByVal quantity As Integer) As Integer

        ' Days equal quantity times usage times the ticket's reference units; for example, 4
        ' tickets of usage 2 with 3 reference units give 24 days. An unknown ticket gives 0.
        If Proxy.Instance.RefUnits.ContainsKey(ticketCodeWithMinUnit) Then
            Return quantity * usage * Proxy.Instance.RefUnits.Item(ticketCodeWithMinUnit)
        End If
        Return 0

    End Function

    ' # Returns sector column by pricegroup
    Private Function GetSectorColumn(ByVal sector As SectorEnum, ByVal pgCompanyCodeWithCode As String, ByVal ticketCodeWithMinUnit As String) As SectorColumnEnum

        ' Out-of-contract tickets take priority over any price-group setting.
        If Proxy.Instance.OutContractTickets.Contains(ticketCodeWithMinUnit) Then
            Return SectorColumnEnum.NonContractuel
        Else
            ' The key is company code, a dash, then the price group code. A group with no sector
            ' configuration, or an unlisted type, falls into NonRemisable.
            If GGlobal.LORVOTROConfig.SectorPriceGroups.ContainsKey(pgCompanyCodeWithCode) Then
                Select Case GGlobal.LORVOTROConfig.SectorPriceGroups(pgCompanyCodeWithCode).Type
                    Case SectorPriceGroupTypeEnum.PgNetGroup : Return SectorColumnEnum.NetGroup
                    Case SectorPriceGroupTypeEnum.PgNetIndiv : Return SectorColumnEnum.NetIndiv
                    Case SectorPriceGroupTypeEnum.PgRemisableGroup : Return SectorColumnEnum.RemisableGroup
                    Case SectorPriceGroupTypeEnum.PgRemisableIndiv : Return SectorColumnEnum.RemisableIndiv
                    Case SectorPriceGroupTypeEnum.PgOutContract : Return SectorColumnEnum.NonContractuel
                    Case Else : Return SectorColumnEnum.NonRemisable
                End Select
            Else
                Return SectorColumnEnum.NonRemisable
            End If
        End If

    End Function

    ' # Returns the sector based on ticket code
    Private Function GetSector(ByVal ticketCodeWithMinUnit As String) As SectorEnum?

        ' Maps the ticket's sector code onto the three configured sectors. The checks run in
        ' order, so a code equal to several configured sectors resolves to the first match. No
        ' code, or an unmatched one, gives Inconnu.
        Dim SectorCode As GBString = Proxy.Instance.Sectors.FindItem(ticketCodeWithMinUnit)
        If SectorCode Is Nothing OrElse String.IsNullOrEmpty(SectorCode.Value) Then
            Return SectorEnum.Inconnu
        ElseIf GGlobal.LORVOTROConfig.Sector1 IsNot Nothing AndAlso GGlobal.LORVOTROConfig.Sector1.Code.Value = SectorCode.Value Then
            Return SectorEnum.Station
        ElseIf GGlobal.LORVOTROConfig.Sector2 IsNot Nothing AndAlso GGlobal.LORVOTROConfig.Sector2.Code.Value = SectorCode.Value Then
            Return SectorEnum.Vallee
        ElseIf GGlobal.LORVOTROConfig.Sector3 IsNot Nothing AndAlso GGlobal.LORVOTROConfig.Sector3.Code.Value = SectorCode.Value Then
            Return SectorEnum.TroisVallees
        Else
            Return SectorEnum.Inconnu
        End If

    End Function

    ''' <summary>
    ''' Adds an item with every total set to 1 for each sector and column pair, 4 times 7 giving 28
    ''' entries. Add throws if the dictionary already holds one of those keys.
    ''' </summary>
    Private Function CalculateTurnOverTest(ByVal period As GPeriod, ByRef items As Dictionary(Of String, SectorResultItem)) As Boolean

        For Each sector As SectorEnum In [Enum].GetValues(GetType(SectorEnum))
            For Each column As SectorColumnEnum In [Enum].GetValues(GetType(SectorColumnEnum))
                Dim res As New SectorResultItem With {.Amount = 1, .AmountRef = 1, .Quantity = 1, .Sector = sector, .Column = column, .NbDays = 1}
                items.Add(res.Key, res)
            Next
        Next

        Return True

    End Function

    ''' <summary>
    ''' Runs the main aggregation and, for ride contracts with order entry, a second one over sales
    ''' in the valorisation price groups. Both feed the same dictionary.
    ''' </summary>
    Private Function CalculateTurnOver(ByVal period As GPeriod, ByRef items As Dictionary(Of String, SectorResultItem)) As Boolean

        ' Order-entry customers are read from OrderOperation, and all others from SaleOperation.
        Dim TableName As String = IIf(ContractCustomer.OrderEntry.Value, "OrderOperation", "SaleOperation")

        Dim SQLQuery As String
        Dim Result As Boolean
        Dim myResult As GMDBResultSet = Nothing

        ' # Query
        SQLQuery = GetQuery(TableName, period, myResult)
        ' On failure nothing is analysed, the ride query is skipped and False is returned, which
        ' stops the whole fill.
        Result = GAccountGAGlobal_definst.GA.ExecuteQueryWithResultNoNbr(SQLQuery, myResult)

        ' # Analysis
        If Result Then
            AnalyseResult(myResult, TableName, items)
        End If
        If myResult IsNot Nothing Then myResult.Close()

        ' # Query concerning the sale of rides
        If Result And _
           ContractCustomer.ContractType = EContractCUType.Ride And _
           ContractCustomer.OrderEntry.Value And _
           rideValPGList IsNot Nothing Then

            ' Runs only after the first query succeeded. Its result becomes the function's return
            ' value.
            SQLQuery = GetRideQuery("SaleOperation", period, myResult)
            Result = GAccountGAGlobal_definst.GA.ExecuteQueryWithResultNoNbr(SQLQuery, myResult)

            ' # Analysis
            If Result Then
                AnalyseResult(myResult, "SaleOperation", items)
            End If
            If myResult IsNot Nothing Then myResult.Close()

        End If

        Return Result

    End Function

    ' # Fill and update excel wsh
    Private Function FillAllTurnOvers(ByVal wsh As ExcelWorkSheet) As Boolean

        ' Processes periods in the order Proxy provides them. The loop stops at the first period
        ' whose query fails, leaving later period rows untouched.
        Dim result As Boolean = True

        For Each period As GPeriod In Proxy.Instance.Periods

            LogInfo("")
            LogInfo("=== Periode " + period.PeriodType_Code.Value + " (" + period.StartDate.DateFormatString + "-" + period.EndDate.DateFormatString + ") ===")

            result = FillPeriodTurnOvers(wsh, period)

            ' Raised once per processed period, including the one that failed, so listeners can
            ' advance a progress bar.
            RaiseEvent ProgressEvent()

            ' # If error when opening DB
            If Not result Then Exit For

        Next

        Return result

    End Function

    ''' <summary>
    ''' Writes one period row. Unknown period codes and locked rows still return True, so only a
    ''' failed query (False) stops the caller.
    ''' </summary>
    Private Function FillPeriodTurnOvers(ByVal wsh As ExcelWorkSheet, ByVal period As GPeriod) As Boolean

        Dim result As Boolean = True
        Dim colIndex As Integer

        ' # Map row and column
        If Not System.Enum.IsDefined(GetType(RowEnum), period.PeriodType_Code.Value) Then
            ' Records the error but returns True, so the remaining periods are still filled.
            GBasicGBGlobal_definst.GB.Error.InitWithString("periode introuvable", GBasic.GDeclaration.EErrorLevel.Error, "", "", period.PeriodType_Code.Value, "", 0, "")
            Return True
        End If
        Dim rowIndex As RowEnum = CType([Enum].Parse(GetType(RowEnum), period.PeriodType_Code.Value), RowEnum)

        ' # Test if transform is validated
        Dim isLocked As Boolean = False
        If result Then
            ' A row whose lock cell reads "V" in either case is treated as validated and left
            ' completely unchanged.
            Dim lockCell As Excel.Range = wsh.GetRange(rowIndex, ColumnEnum.Verrou)
            If UCase(lockCell.Text) = "V" Then
                LogInfo("Verrouillée")
                isLocked = True
            End If
        End If

        If Not isLocked Then

            ' # Caculate turn over
            Dim items As New Dictionary(Of String, SectorResultItem)
            If result Then
                result = CalculateTurnOver(period, items)
                If Not result Then
                    Return False
                End If
            End If

            ' # Update total columns for MontantStationBrut, JourneeStationBrut, QuantiteStationBrut
            For Each column As ColumnEnum In {ColumnEnum.MontantStationBrut, _
                                              ColumnEnum.JourneeStationBrut, _
                                              ColumnEnum.QuantiteStationBrut}

                ' Reused as a key builder only; its Sector and Column are overwritten before each
                ' lookup.
                Dim ItemResult As New SectorResultItem

                For Each sector As SectorEnum In [Enum].GetValues(GetType(SectorEnum))

                    ' # Ignore ticket that does not concern the sector
                    If sector = SectorEnum.Inconnu Then
                        Continue For
                    End If

                    For Each sectorColumn As SectorColumnEnum In [Enum].GetValues(GetType(SectorColumnEnum))

                        ' # Do not update  BrutStation columns
                        If sectorColumn = SectorColumnEnum.BrutStation Then
                            Continue For
                        End If


                        ' # Calculate the ItemResult column
                        ItemResult.Sector = sector
                        ItemResult.Column = sectorColumn
                        ' The block start for the chosen measure, plus the category ordinal, plus
                        ' the sector times the block width of 7. For example, MontantStationBrut 4
                        ' plus NetIndiv 4 plus Vallee 1×7 gives 15, MontantValleeNetIndiv. Brut
                        ' and Total columns are never written here.
                        colIndex = column + sectorColumn + (sector * [Enum].GetValues(GetType(SectorColumnEnum)).Length)

                        ' # Update the cell
                        If items.ContainsKey(ItemResult.Key) Then
                            Select Case column
                                Case ColumnEnum.MontantStationBrut
                                    wsh.WriteCell(rowIndex, colIndex, _
                                                  items(ItemResult.Key).Amount)
                                Case ColumnEnum.JourneeStationBrut
                                    wsh.WriteCell(rowIndex, colIndex, _
                                                  items(ItemResult.Key).NbDays)
                                Case ColumnEnum.QuantiteStationBrut
                                    wsh.WriteCell(rowIndex, colIndex, _
                                                  items(ItemResult.Key).Quantity)
                            End Select
                        Else
                            ' Categories without data are written as 0, so values from an earlier
                            ' run do not remain.
                            wsh.WriteCell(rowIndex, colIndex, 0)
                        End If

                    Next ' # sectorColumn

                Next ' # sector

            Next ' # column

            ' # Update the amount regerence total
            Dim totalReference As Double = 0
            ' The sum covers every item, including the Inconnu ones that the column loop skipped.
            For Each item As SectorResultItem In items.Values
                totalReference += item.AmountRef
            Next
            wsh.WriteCell(rowIndex, ColumnEnum.ReferenceMontant, totalReference)

        End If

        ' Reached by unlocked periods after a successful query and by locked ones. Only a failed
        ' query returns False.
        Return True

    End Function

    ''' <summary>
    ''' Ensures the company model exists, creating it once from the global model with the company
    ''' name, season and period labels. Then it ensures the customer's copy exists and returns it
    ''' opened. The caller must close the result.
    ''' </summary>
    Private Function OpenCustomerWorkBook(ByVal customer As GContractCustomer) As ExcelWorkBook

        ' # Create model if needed
        If Not System.IO.File.Exists(PathToolkit.Instance.CompanyModelIndivPath) Then
            GGlobal.LogVerbose("Create model")
            GBasicGBGlobal_definst.GB.MakeDirectory(PathToolkit.Instance.CompanyModelDirectory)
            GBasicGBGlobal_definst.GB.CopyFile(PathToolkit.Instance.GlobalModelIndivPath, PathToolkit.Instance.CompanyModelIndivPath, True)

            Dim wb As ExcelWorkBook = ExcelApplication.Instance.OpenWorkBook(PathToolkit.Instance.CompanyModelIndivPath)
            Dim wsh As ExcelWorkSheet = wb.GetWorkSheet(1)

            wsh.WriteCell(CELL_COMPANY_NAME, GGlobal.GICSI.Company.Name.Value)
            wsh.WriteCell(CELL_SEASON_LABEL, GBasicGBGlobal_definst.GB.ActiveSeasonLabel)

            ' # Duplicate period rows
            For Each period As GPeriod In Proxy.Instance.Periods

                If System.Enum.IsDefined(GetType(RowEnum), period.PeriodType_Code.Value) Then

                    Dim rowIndex As RowEnum = CType([Enum].Parse(GetType(RowEnum), period.PeriodType_Code.Value), RowEnum)
                    ' The label shows only the days of the start and end dates; for example, the
                    ' 1st to the 7th gives "01 au 07".
                    Dim PeriodLabelText As String = period.StartDate.Value.Day.ToString("00") + " au " + period.EndDate.Value.Day.ToString("00")
                    wsh.WriteCell(rowIndex, ColumnEnum.PeriodLabel, PeriodLabelText)

                End If

            Next

            ' The model is saved and closed before any customer copy is taken from it.
            wb.Save(False)
            wb.Close()
        End If

        Dim Result As ExcelWorkBook = Nothing

        ' # Create customer excel
        Dim modelExists As Boolean = System.IO.File.Exists(PathToolkit.Instance.GetIndivPath(customer.Code.Value))
        ' The flag refers to the customer's file. Header cells are written only when the file was
        ' just copied, so later runs keep any edits to them.
        If Not modelExists Then
            GBasicGBGlobal_definst.GB.MakeDirectory(PathToolkit.Instance.CompanyModelDirectory)
            GBasicGBGlobal_definst.GB.CopyFile(PathToolkit.Instance.CompanyModelIndivPath, PathToolkit.Instance.GetIndivPath(customer.Code.Value), True)
        End If

        ' # Open excel customer model
        Result = ExcelApplication.Instance.OpenWorkBook(PathToolkit.Instance.GetIndivPath(customer.Code.Value))

        ' # Init customer model
        If Not modelExists Then

            Dim wsh As ExcelWorkSheet = Result.GetWorkSheet(1)

            wsh.WriteCell(CELL_CUSTOMER_NAME, customer.Name.Value + " (" + customer.Code.Value + ")")
            wsh.WriteCell(CELL_CUSTOMER_COUNTRY, customer.Nationality.Value)
            wsh.WriteCell(CELL_RULE, customer.CustomerType.Value)

        End If

        Return Result

    End Function

    ''' <summary>
    ''' All logging goes to the trace file that InitLog clears at the start of each FillSheet.
    ''' </summary>
    Private Sub LogWarning(ByVal msg As String)
        logFile.Print(GBasicCS.TraceLevel.TraceLevelWarning, msg)
    End Sub

    Private Sub LogInfo(ByVal msg As String)
        logFile.Print(GBasicCS.TraceLevel.TraceLevelInfo, msg)
    End Sub

    Private Sub InitLog()
        logFile.DeleteTraceFile()
    End Sub

    ''' <summary>
    ''' Created with the instance and shared by every fill made through it.
    ''' </summary>
    Private logFile As New GBasicCS.GTrace(GBasicCS.TraceSourceEnum.DebugLORVOTRO)

End Class
