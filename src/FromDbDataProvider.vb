''' <summary>
''' Answers the price calculator's data requests by going to the global GD object on every call,
''' with nothing cached between calls. Each getter creates an empty object and passes it to the
''' matching GD Find method to be filled. It returns Nothing when that Find reports failure, so
''' callers test for Nothing rather than for an empty object. Group membership and date-based period
''' lookup are handed to the price group and calendar objects themselves. Because every request
''' reads fresh data, Initialize has nothing to prepare.
''' </summary>
Friend Class FromDbDataProvider
    Implements IPriceDataProvider

    ''' <summary>
    ''' Left empty because no lookup depends on preloaded data here; each call below fetches what it
    ''' needs when asked.
    ''' </summary>
    Public Sub Initialize(priceGroup As GData.GPriceGroup) Implements IPriceDataProvider.Initialize

    End Sub

    Public Function GetUnit(companyCode As GBasic.GBString, code As GBasic.GBString) As GData.GUnit Implements WelmeTec.IPriceDataProvider.GetUnit
        Dim unit As New GData.GUnit
        ' The unit is identified by company and code; a miss returns Nothing, which callers must
        ' check before using the unit's reference-unit fields.
        If Not GDataGDGlobal_definst.GD.FindUnit(companyCode, code, unit) Then Return Nothing

        Return unit
    End Function
    Public Function IsLinkTicketGroup(priceGroup As GData.GPriceGroup, ticketCode As GBasic.GBString, ticketUnit As Short) As Boolean Implements WelmeTec.IPriceDataProvider.IsLinkTicketGroup
        ' Membership is asked of the price group object on each call, with no ticket set kept
        ' between calls.
        Return priceGroup.IsLinkTicketGroup(ticketCode, ticketUnit)
    End Function
    Public Function GetDefaultPriceGroup(companyCode As GBasic.GBString) As GData.GPriceGroup Implements WelmeTec.IPriceDataProvider.GetDefaultPriceGroup
        Dim priceGroup As New GData.GPriceGroup
        If Not GDataGDGlobal_definst.GD.FindDefaultPriceGroup(companyCode, priceGroup) Then Return Nothing

        Return priceGroup
    End Function
    Public Function GetCalendar(companyCode As GBasic.GBString, code As GBasic.GBString, calendarType As GData.GDeclaration.ECalendarType) As GData.GCalendar Implements WelmeTec.IPriceDataProvider.GetCalendar
        Dim calendar As New GData.GCalendar
        If Not GDataGDGlobal_definst.GD.FindCalendar(companyCode, code, calendarType, calendar) Then Return Nothing

        Return calendar
    End Function
    Public Function GetPriceGroup(companyCode As GBasic.GBString, code As GBasic.GBString) As GData.GPriceGroup Implements WelmeTec.IPriceDataProvider.GetPriceGroup
        Dim priceGroup As New GData.GPriceGroup
        If Not GDataGDGlobal_definst.GD.FindPriceGroup(companyCode, code, priceGroup) Then Return Nothing

        Return priceGroup
    End Function
    Public Function GetPrice(priceGroup_CompanyCode As GBasic.GBString, priceGroup_Code As GBasic.GBString, ticket_CompanyCode As GBasic.GBString, ticket_Code As GBasic.GBString, ticket_MinUnit As Short, periodType_CompanyCode As GBasic.GBString, periodType_cal As GBasic.GBString, periodType_CalType As GData.GDeclaration.ECalendarType, periodType_Code As GBasic.GBString, currency_CompanyCode As GBasic.GBString, currency_Code As GBasic.GBString) As GData.GPrice Implements IPriceDataProvider.GetPrice
        Dim price = New GData.GPrice
        ' One price row is identified by price group, ticket with its minimum unit, period type
        ' (company, calendar, calendar type, code) and currency; GD fills price only when that
        ' exact combination exists.
        If Not GDataGDGlobal_definst.GD.FindPrice(priceGroup_CompanyCode, priceGroup_Code, ticket_CompanyCode, ticket_Code, ticket_MinUnit, _
                                 periodType_CompanyCode, periodType_cal, periodType_CalType, periodType_Code, currency_CompanyCode, currency_Code, price) Then Return Nothing
        Return price
    End Function
    Public Function GetDefaultPeriodType(calendar As GData.GCalendar) As GData.GPeriodType Implements WelmeTec.IPriceDataProvider.GetDefaultPeriodType
        Dim periodType As New GData.GPeriodType
        ' The default period type is the one named by the calendar's own PeriodType_Code, not one
        ' chosen by date; GetPeriodType below covers the date-based case.
        If Not GDataGDGlobal_definst.GD.FindPeriodType(calendar.CompanyCode, calendar.Code, calendar.CType, calendar.PeriodType_Code, periodType) Then Return Nothing

        Return periodType
    End Function
    Public Function GetPeriodType(calendar As GData.GCalendar, dateValidity As GBasic.GBDate) As GData.GPeriodType Implements WelmeTec.IPriceDataProvider.GetPeriodType
        Dim periodType As New GData.GPeriodType
        ' The calendar picks the period that covers dateValidity; a date outside every period
        ' gives Nothing, and the calculator then falls back to GetDefaultPeriodType.
        If Not calendar.FindPeriodType(dateValidity, periodType) Then Return Nothing

        Return periodType
    End Function

End Class
