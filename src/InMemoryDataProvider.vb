' Serves the price calculator's data requests from objects kept for the provider's lifetime
' instead of asking GD on each call. Initialize preloads one price group's linked tickets and its
' price table. Units, price groups, calendars, default groups and period types are fetched through
' their own proxies on request. Prices are found by building identifiers that match the keys
' PriceProxy stored when it loaded the group.
Imports GBasic

Public Class InMemoryDataProvider
    Implements IPriceDataProvider

    ''' <summary>
    ''' Holds each price group's table of prices, indexed by ticket, period type and currency.
    ''' </summary>
    Private ReadOnly _priceProxy As New PriceProxy
    Private ReadOnly _periodTypeProxy As New PeriodTypeProxy
    ''' <summary>
    ''' Holds each price group's set of linked tickets, used for the establishment-group check.
    ''' </summary>
    Private ReadOnly _groupTicketProxy As New GroupTicketProxy
    Private ReadOnly _unitProxy As New UnitProxy
    Private ReadOnly _priceGroupProxy As New PriceGroupProxy
    Private ReadOnly _calendarProxy As New CalendarProxy
    Private ReadOnly _defaultPriceGroupProxy As New DefaultPriceGroupProxy

    ''' <summary>
    ''' Preloads the two per-group tables for priceGroup; calling it again for the same group
    ''' replaces that group's cached entries.
    ''' </summary>
    Public Sub Initialize(priceGroup As GData.GPriceGroup) Implements IPriceDataProvider.Initialize
        _groupTicketProxy.Initialize(priceGroup)
        _priceProxy.Initialize(priceGroup)
    End Sub

    Public Function GetUnit(companyCode As GBasic.GBString, code As GBasic.GBString) As GData.GUnit Implements IPriceDataProvider.GetUnit
        Return _unitProxy.GetObject(companyCode, code)
    End Function
    Public Function IsLinkTicketGroup(priceGroup As GData.GPriceGroup, ticketCode As GBasic.GBString, ticketUnit As Short) As Boolean Implements IPriceDataProvider.IsLinkTicketGroup
        Return _groupTicketProxy.IsLinkTicketGroup(priceGroup, ticketCode, ticketUnit)
    End Function
    Public Function GetDefaultPriceGroup(companyCode As GBasic.GBString) As GData.GPriceGroup Implements IPriceDataProvider.GetDefaultPriceGroup
        Return _defaultPriceGroupProxy.GetObject(companyCode)
    End Function
    Public Function GetCalendar(companyCode As GBasic.GBString, code As GBasic.GBString, calendarType As GData.GDeclaration.ECalendarType) As GData.GCalendar Implements IPriceDataProvider.GetCalendar
        Return _calendarProxy.GetObject(companyCode, code, calendarType)
    End Function
    Public Function GetPriceGroup(companyCode As GBasic.GBString, code As GBasic.GBString) As GData.GPriceGroup Implements IPriceDataProvider.GetPriceGroup
        Return _priceGroupProxy.GetObject(companyCode, code)
    End Function
    Public Function GetPrice(priceGroup_CompanyCode As GBasic.GBString, priceGroup_Code As GBasic.GBString, ticket_CompanyCode As GBasic.GBString, ticket_Code As GBasic.GBString, ticket_MinUnit As Short, periodType_CompanyCode As GBasic.GBString, periodType_cal As GBasic.GBString, periodType_CalType As GData.GDeclaration.ECalendarType, periodType_Code As GBasic.GBString, currency_CompanyCode As GBasic.GBString, currency_Code As GBasic.GBString) As GData.GPrice Implements IPriceDataProvider.GetPrice

        ' Ticket and period type are wrapped in the same identifier types that
        ' PriceProxy.Initialize uses for each row, so the keys compare equal.
        Dim ticketIdentifier As New GTicketCodeUsage(ticket_CompanyCode.Value, ticket_Code.Value, ticket_MinUnit)
        Dim periodTypeIdentifier As New PeriodTypeIdentifier(periodType_CompanyCode.Value, periodType_Code.Value, periodType_cal.Value, periodType_CalType)
        ' The currency part of the key comes from GD.MainCurrency.
        Dim currency As GData.GCurrency = GDataGDGlobal_definst.GD.MainCurrency
        ' PriceProxy needs the group object itself, so that it can find the group's price table or
        ' load it by code and company.
        Dim priceGroup As GData.GPriceGroup = _priceGroupProxy.GetObject(priceGroup_CompanyCode, priceGroup_Code)

        Return _priceProxy.GetPrice(priceGroup, ticketIdentifier, periodTypeIdentifier, currency)
    End Function
    Public Function GetDefaultPeriodType(calendar As GData.GCalendar) As GData.GPeriodType Implements IPriceDataProvider.GetDefaultPeriodType
        ' Covers a date with no period: the calculator asks for this after GetPeriodType returns
        ' Nothing.
        Return _periodTypeProxy.GetDefaultPeriodType(calendar)
    End Function
    Public Function GetPeriodType(calendar As GData.GCalendar, dateValidity As GBasic.GBDate) As GData.GPeriodType Implements WelmeTec.IPriceDataProvider.GetPeriodType
        Return _periodTypeProxy.GetPeriodType(calendar, dateValidity)
    End Function
End Class
