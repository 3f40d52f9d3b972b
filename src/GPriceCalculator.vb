''' <summary>
''' Computes the price of a ticket for a usage count on a given date, against one price group fixed
''' at construction. All data comes through an IPriceDataProvider. The path runs CalculatePrice,
''' then FindPriceWithDate, which splits prorated tickets into reference-unit steps. Next,
''' FindBasicTicketPrice checks group membership and scales the base price from the minimum unit to
''' the requested units. Finally, BasicTicketPrice finds the period type and the price row, with
''' fallbacks to the calendar's default period, a base group or the company default group.
''' Initialize lets the provider prepare for the fixed group before prices are asked for.
''' </summary>
Public MustInherit Class GPriceCalculator

    ''' <summary>
    ''' Every price request starts from this group; fallbacks may move to other groups inside a
    ''' single calculation but never change it.
    ''' </summary>
    Private ReadOnly _priceGroup As GData.GPriceGroup
    Private ReadOnly _dataProvider As IPriceDataProvider
    Public Sub New(ByVal priceGroup as GData.GPriceGroup, ByVal dataProvider As IPriceDataProvider)
        _priceGroup = priceGroup
        _dataProvider = dataProvider
    End Sub

    ''' <summary>
    ''' InMemoryDataProvider loads this group's ticket set and prices here; those proxies also load
    ''' on first use, so skipping this changes only when the queries run.
    ''' </summary>
    Public Sub Initialize()
        _dataProvider.Initialize(_priceGroup)
    End Sub

    ''' <summary>
    ''' Returns Nothing when the ticket or date is missing or when no price is found at any fallback
    ''' level; otherwise the amount is in the main currency.
    ''' </summary>
    Public Function CalculatePrice(ByVal ticket As GData.GTicket, ByVal usage As Short, ByVal validityDate As GBasic.GBDate) As GBasic.GBDouble
        If ticket Is Nothing OrElse validityDate Is Nothing Then Return Nothing

        Dim result As New GBasic.GBDouble
        ' ParamPriceGroup is False, so a ticket outside an establishment group is priced from the
        ' company's default group instead of failing.
        If Not FindPriceWithDate(_priceGroup, ticket, usage, GDataGDGlobal_definst.GD.MainCurrency.Code, validityDate, result, False, _dataProvider) Then
            Return Nothing
        End If

        Return result
    End Function

    ''' <summary>
    ''' P is reset to 0 here. It is then either filled by one basic lookup or built up as a sum of
    ''' per-reference-unit shares when the ticket is prorated.
    ''' </summary>
    Private Function FindPriceWithDate(ByVal PriceGroup As GData.GPriceGroup, ByVal Ticket As GData.GTicket, ByVal Usage As Short, ByVal TCurrency_Code As GBasic.GBString, ByVal DateValidity As GBasic.GBDate, ByRef P As GBasic.GBDouble, ByVal ParamPriceGroup As Boolean, ByVal dataProvider As IPriceDataProvider) As Boolean

        'FINDS THE PRICE OF A TICKET OR PRODUCT/SERVICE

        Dim Unit As New GData.GUnit
        Dim U As Short
        Dim RefUnit As String = ""
        Dim LocalDate As New GBasic.GBDate
        Dim LUnitP As New GBasic.GBDouble
        Dim BOk As Boolean = True
        Dim findProrataPrice As Boolean

    'INITIALISE    
    P.Value = 0

        ' Prorating needs all of these: the ticket flagged ProrataPrice, a reference interval
        ' resolved for the unit's RefUnit, and at least one reference unit per unit.
        findProrataPrice = False
        If Ticket.ProrataPrice.Value = True Then
            Unit = dataProvider.GetUnit(Ticket.Unit_CompanyCode, Ticket.Unit_Code)
            BOk = GDataGDGlobal_definst.GD.UnitRefInterval(Unit.RefUnit, RefUnit)
            If BOk AndAlso Unit.NumberOfRefUnit.Value >= 1 Then
                findProrataPrice = True
            End If
        End If

        If findProrataPrice Then

            'WE HAVE A VALID UNIT, PRORATE PRICE CALCULATION
            LocalDate.Value = DateValidity.Value
            ' U counts reference units across the whole usage; for example, a usage of 2 with a
            ' unit of 7 reference units gives 14 steps.
            U = Usage * Unit.NumberOfRefUnit.Value
            Dim RemainingRefUnits As Short = U
            ' Each step prices the full U reference units as of LocalDate and adds 1/U of that
            ' price, then moves one interval ahead. If every date has a price of 140 for 14 units,
            ' each step adds 10 and the total is 140; a change of price partway shifts only the
            ' later shares. The loop stops after U steps or at the first failed lookup.
            Do
                'GETS THE PRICE
                BOk = FindBasicTicketPrice(PriceGroup, Ticket, Ticket.MinUnit * Unit.NumberOfRefUnit.Value, U, TCurrency_Code, LocalDate, LUnitP, ParamPriceGroup, dataProvider)
                P.Value += LUnitP.Value / U

                'DEFINES THE NEW REF. UNIT
                LocalDate.Value = DateAdd(RefUnit, 1, LocalDate.Value)
                RemainingRefUnits -= 1S

            Loop While Not ((RemainingRefUnits = 0) Or (Not BOk))

            ' The shares are summed unrounded, and only the total is rounded to money.
            P.Value = GDataGDGlobal_definst.GD.MainCurrency.CalculateBusinessAmount(P.Value, GData.GDeclaration.ERoundMode.RoundMoney)
        Else
            'GETS THE PRICE 
            BOk = FindBasicTicketPrice(PriceGroup, Ticket, Ticket.MinUnit, Usage, TCurrency_Code, DateValidity, P, ParamPriceGroup, dataProvider)
        End If

        Return BOk
    End Function
    ''' <summary>
    ''' Finds the price for the ticket's minimum unit, then scales it to NbUnit. Both counts must be
    ''' in the same unit.
    ''' </summary>
    Private Function FindBasicTicketPrice(ByVal PriceGroup As GData.GPriceGroup, ByVal Ticket As GData.GTicket, _
                                        ByVal NbMinUnit As Short, ByVal NbUnit As Short, ByVal TCurrency_Code As GBasic.GBString, _
                                        ByVal DateValidity As GBasic.GBDate, ByRef P As GBasic.GBDouble, ByVal ParamPriceGroup As Boolean, ByVal dataProvider As IPriceDataProvider) As Boolean

        Dim BOk As Boolean, BMinUnit As Boolean
        Dim LocalPriceGroup As GData.GPriceGroup
        Dim LP As New GData.GPrice
        Dim BLinkTicketGroup As Boolean = True
        Dim ProrataAppliedOnMoreUnit As Boolean

    'INITIALISE
    P.Value = 0
    BMinUnit = True
    LocalPriceGroup = PriceGroup

    'CHECKS IF THE PRICEGROUP IS AN ESTABLISHMENT PRICEGROUP
    If PriceGroup.Group_CompanyCode.Value <> "" And PriceGroup.Group_Code.Value <> "" Then

        'CHECKS IF THE TICKET BELONGS TO THE PRICEGROUP
        BLinkTicketGroup = dataProvider.IsLinkTicketGroup(PriceGroup, Ticket.Code, Ticket.MinUnit)

        ' For a ticket outside the group, a normal call switches to the company default group.
        ' With ParamPriceGroup set, BMinUnit is cleared instead, so no lookup runs, BOk stays
        ' False, and the not-found error is recorded.
        If Not BLinkTicketGroup Then
            If Not ParamPriceGroup Then
                LocalPriceGroup = dataProvider.GetDefaultPriceGroup(PriceGroup.CompanyCode)
            Else
                BMinUnit = False
            End If
        End If
    End If

    If BMinUnit Then

        BOk = BasicTicketPrice(LocalPriceGroup, Ticket, TCurrency_Code, DateValidity, LP, dataProvider)

    End If

        ' Rounding is needed for a linked ticket in a Base-type group, and the prorating branches
        ' below also set it.
        ProrataAppliedOnMoreUnit = (PriceGroup.PGType = GData.GDeclaration.EPriceGroupType.Base And BLinkTicketGroup)

        If BOk Then
            'AND APPLY THE RESULT
            If NbUnit = NbMinUnit Then
                P.Value = LP.Price.Value
            ElseIf NbUnit > NbMinUnit Then
                'ticket #1513 une des conditions de prorata n est pas active mais elles sont equivalentes
                If LP.MoreUnitPrice.DoubleIsNull Then
                    P.Value = LP.Price.Value * NbUnit / NbMinUnit
                    ProrataAppliedOnMoreUnit = True
                Else
                    P.Value = LP.Price.Value + (NbUnit - NbMinUnit) * LP.MoreUnitPrice.Value
                End If
            Else
                P.Value = LP.Price.Value * NbUnit / NbMinUnit
                ProrataAppliedOnMoreUnit = True
            End If
        End If

        ' Exact multiples of the minimum unit priced from a non-Base group are returned as found;
        ' only prorated or Base-linked results go through money rounding.
        If BOk And ProrataAppliedOnMoreUnit Then P.Value = GDataGDGlobal_definst.GD.MainCurrency.CalculateBusinessAmount(P.Value, GData.GDeclaration.ERoundMode.RoundMoney)

        ' The failure is recorded on GD's shared Error object, with group, ticket and minimum unit
        ' in the detail, before returning False.
        If Not BOk Then
            GDataGDGlobal_definst.GD.Error.InitWithString("Le prix n'a pas été trouvé", GBasic.GDeclaration.EErrorLevel.ErrorSimple, "GMPrice", "FindPriceWithDate", _
        PriceGroup.CompanyCode.Value & " " & PriceGroup.Code.Value & " " & _
        Ticket.Code.Value & " " & Ticket.MinUnit, " ")
        End If

        FindBasicTicketPrice = BOk

    End Function

    ''' <summary>
    ''' Tries, in order: the period type for the date; then the calendar's default period when the
    ''' ticket allows default prices; then either the base group, for a Base-type group, or the
    ''' company default group, for a non-exclusive group. Percentage discounts are applied only when
    ''' the price came directly from a non-Base group.
    ''' </summary>
    Private Function BasicTicketPrice(ByVal PriceGroup As GData.GPriceGroup, ByVal Ticket As GData.GTicket, _
                                  ByVal TCurrency_Code As GBasic.GBString, ByVal DateValidity As GBasic.GBDate, ByRef Price As GData.GPrice, ByVal dataProvider As IPriceDataProvider) As Boolean

        Dim BasicPriceGroup As New GData.GPriceGroup, RetPriceGroup As New GData.GPriceGroup
        Dim PeriodType As New GData.GPeriodType, Calendar As New GData.GCalendar
        Dim bOk As Boolean

        bOk = True

        'GET THE PERIODTYPE GIVEN THE DATE VALIDITY
        PeriodType = GetPeriodType(PriceGroup, DateValidity, dataProvider)
        ' A missing calendar or period type makes the price unfindable on this path, but the
        ' fallbacks below still run.
        bOk = PeriodType IsNot Nothing

        'GETS THE PRICE
        If bOk Then
            Price = dataProvider.GetPrice(PriceGroup.CompanyCode, PriceGroup.Code, Ticket.CompanyCode, Ticket.Code, Ticket.MinUnit, _
        PeriodType.CompanyCode, PeriodType.Calendar_Code, PeriodType.Calendar_Type, PeriodType.Code, GDataGDGlobal_definst.GD.MainCurrency.CompanyCode, GDataGDGlobal_definst.GD.MainCurrency.Code)
            bOk = Price IsNot Nothing
        End If

    'Prend le prix de la grille "par défaut" si l'article est défaut
    If (Not bOk) AndAlso Ticket.DefaultPrice.Value = True Then

            ' Here the period is the calendar's own PeriodType_Code, not one found from the date.
            ' Without the calendar there is no default period, so no price.
            Calendar = dataProvider.GetCalendar(PriceGroup.Calendar_CompanyCode, PriceGroup.Calendar_Code, PriceGroup.Calendar_Type)
            If Calendar IsNot Nothing Then
                Price = dataProvider.GetPrice(PriceGroup.CompanyCode, PriceGroup.Code, Ticket.CompanyCode, Ticket.Code, Ticket.MinUnit, _
                Calendar.CompanyCode, Calendar.Code, Calendar.CType, Calendar.PeriodType_Code, GDataGDGlobal_definst.GD.MainCurrency.CompanyCode, GDataGDGlobal_definst.GD.MainCurrency.Code)
            End If

            bOk = Calendar IsNot Nothing AndAlso Price IsNot Nothing
        End If

    'GETS THE PRICE OF THE BASE PRICEGROUP IF THERE IS ONE
        If PriceGroup.PGType = GData.GDeclaration.EPriceGroupType.Base Then

            ' For a Base-type group, whatever was found above is replaced: the result and the
            ' price both come from the recursive lookup in the group named by BPriceGroup, whose
            ' own rules and discounts apply there.
            BasicPriceGroup = dataProvider.GetPriceGroup(PriceGroup.BPriceGroup_CompanyCode, PriceGroup.BPriceGroup_Code)

            bOk = BasicTicketPrice(BasicPriceGroup, Ticket, TCurrency_Code, DateValidity, Price, dataProvider)

    ElseIf Not bOk Then

        'IF NOT FOUND, GETS THE DEFAULT PRICEGROUP PRICE IF PRICEGROUP NOT EXCLUSIVE
        If Not PriceGroup.Exclusive.Value Then

                'GETS A PRICE IN DEFAULT PRICEGROUP
                RetPriceGroup = dataProvider.GetDefaultPriceGroup(PriceGroup.CompanyCode)

                'gets in default price group if this one is not the priceGroup
                If RetPriceGroup.Code.Value <> PriceGroup.Code.Value Then
                    ' The code comparison keeps the default group from recursing into itself when
                    ' it is the group already being searched.
                    bOk = BasicTicketPrice(RetPriceGroup, Ticket, TCurrency_Code, DateValidity, Price, dataProvider)
                Else
                    bOk = False
                End If
            End If

        Else

            ' Discounts are percentages; for example, a Price of 50 with a DiscountPrice of 10
            ' becomes 45.
            If Not Price.DiscountPrice.DoubleIsNull() Then
                Price.Price.Value = Price.Price.Value - Price.Price.Value * Price.DiscountPrice.Value / 100
            End If

            ' The more-unit discount applies only when there is also a MoreUnitPrice to reduce.
            If (Not Price.DiscountMoreUnitPrice.DoubleIsNull() And (Not Price.MoreUnitPrice.DoubleIsNull())) Then
                Price.MoreUnitPrice.Value = Price.MoreUnitPrice.Value - Price.MoreUnitPrice.Value * Price.DiscountMoreUnitPrice.Value / 100
            End If
        End If

        Return bOk

    End Function

    ''' <summary>
    ''' The date picks the period type within the group's calendar. When no period covers the date,
    ''' the calendar's default period type is used, and only a missing calendar gives Nothing
    ''' outright.
    ''' </summary>
    Public Function GetPeriodType(ByVal priceGroup As GData.GPriceGroup, ByVal dateValidity As GBasic.GBDate, ByVal dataProvider As IPriceDataProvider) As GData.GPeriodType

        Dim calendar = dataProvider.GetCalendar(priceGroup.Calendar_CompanyCode, priceGroup.Calendar_Code, priceGroup.Calendar_Type)
        If calendar Is Nothing Then Return Nothing

        'returns period type for the given date
        Dim periodType = dataProvider.GetPeriodType(calendar, dateValidity)
        If periodType IsNot Nothing Then Return periodType

        'returns period type with empty code
        Return dataProvider.GetDefaultPeriodType(calendar)
    End Function


End Class
