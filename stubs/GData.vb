' Stand-in for the suite's GData library: the suite's data classes and their look-ups, read from
' the suite's database (stubs/host.sql) with parameterised SQL. Written from the component's
' calls; not the suite's code.
Imports GBasic

Namespace GData

    Public Module GDModule
        Public ReadOnly Property GD As GGData
            Get
                Return GDGlobal.Shared
            End Get
        End Property
    End Module

    Public Class GDGlobal
        Friend Shared ReadOnly [Shared] As New GGData()
        Public ReadOnly Property GD As GGData
            Get
                Return [Shared]
            End Get
        End Property
    End Class

    Public Class GDeclaration
        Inherits GBasic.GDeclaration

        Public Enum ECalendarType
            ECLDTCashier = 1
            CalyIndustry = 1
        End Enum

        Public Enum EGroupTypeCode
            gSector = 1
            EGRPTSectorGroup = 1
            GroupSector = 1
            gStatic = 2
            EGRPTContractGroup = 2
            GroupBusiness = 2
        End Enum

        Public Enum EInfoListType
            EINFTCustomerContractType = 1
            InfoTypeListCCType = 1
        End Enum

        Public Enum ERoundMode
            RoundMoney
        End Enum

        Public Enum EPriceGroupType
            Normal = 0
            Base = 1
        End Enum

        Public Enum EContractCUType
            Normal = 0
            Ride = 1
        End Enum
    End Class

    ''' <summary>Runs a query on the suite's database and hands each row to <paramref name="fill"/>.</summary>
    Friend Module SuiteData
        Friend Function Query(sql As String, ParamArray parameters As Object()) As GMDBResultSet
            Dim rs As GMDBResultSet = Nothing
            Dim db = GB.SuiteDB()
            If db Is Nothing OrElse Not db.ExecuteQueryWithResultNoNbr(sql, rs, parameters) Then Return Nothing
            Return rs
        End Function

        Friend Function FirstRow(sql As String, ParamArray parameters As Object()) As GMDBResultSet
            Dim rs = Query(sql, parameters)
            If rs Is Nothing OrElse rs.EOF Then Return Nothing
            Return rs
        End Function

        Friend Function Text(rs As GMDBResultSet, name As String) As GBString
            Return New GBString(Trim(GBString.ConvertFromSQL(rs.rdoColumns(name).Value)))
        End Function

        Friend Function Flag(rs As GMDBResultSet, name As String) As GBBoolean
            Dim result As New GBBoolean()
            result.SQLToVB(rs.rdoColumns(name).Value)
            Return result
        End Function

        Friend Function MakeList(sql As String, ParamArray parameters As Object()) As GItemList
            Dim list As New GItemList()
            Dim rs = Query(sql, parameters)
            While rs IsNot Nothing AndAlso Not rs.EOF
                list.Add(New GItem(Text(rs, "Code").Value, Text(rs, "CompanyCode").Value, Text(rs, "Label").Value))
                rs.MoveNext()
            End While
            Return list
        End Function
    End Module

    Public Class GGData
        Private _mainCurrency As GCurrency
        Private ReadOnly _ride As New GDCRide.GDCRideData()
        Private ReadOnly _config As New GDConfigData()

        Public Function Init() As Boolean
            _mainCurrency = Nothing
            Return GB.SuiteDB() IsNot Nothing
        End Function

        Public ReadOnly Property [Error] As GError
            Get
                Return GB.Error
            End Get
        End Property

        Public ReadOnly Property GDCRide As GDCRide.GDCRideData
            Get
                Return _ride
            End Get
        End Property

        Public ReadOnly Property GDConfig As GDConfigData
            Get
                Return _config
            End Get
        End Property

        Public Function ExecuteQueryWithResult(sql As String, ByRef rs As GMDBResultSet, ByRef count As Integer) As Boolean
            Dim db = GB.SuiteDB()
            Return db IsNot Nothing AndAlso db.ExecuteQueryWithResult(sql, rs, count)
        End Function

        Public Function ExecuteQueryWithResultNoNbr(sql As String, ByRef rs As GMDBResultSet) As Boolean
            Dim db = GB.SuiteDB()
            Return db IsNot Nothing AndAlso db.ExecuteQueryWithResultNoNbr(sql, rs)
        End Function

        Public Function GetGroupTypeCode(type As GDeclaration.EGroupTypeCode) As GBString
            Return New GBString(If(type = GDeclaration.EGroupTypeCode.gSector, "SEC", "BUS"))
        End Function

        Public Function GetSystemInfoList(type As GDeclaration.EInfoListType) As GInfoList
            Dim list As New GInfoList()
            list.Code = "CCTYPE"
            Return list
        End Function

        Public Function FindCompany(ByRef companyCode As GBString, company As GCompany) As Boolean
            Dim rs = FirstRow("SELECT * FROM Company WHERE Code=@p0", companyCode.Value)
            If rs Is Nothing Then
                GB.Error.InitWithString("Société introuvable", GBasic.GDeclaration.EErrorLevel.EERRL_Error, "GGData", "FindCompany", companyCode.Value, "", 0, "")
                Return False
            End If
            company.Code = Text(rs, "Code")
            company.Name = Text(rs, "Name")
            company.PostCode = Text(rs, "PostCode")
            company.Town = Text(rs, "Town")
            company.PriceGroup_CompanyCode = Text(rs, "PriceGroup_CompanyCode")
            company.PriceGroup_Code = Text(rs, "PriceGroup_Code")
            company.IsOtherConfigSuppliers = Flag(rs, "IsOtherConfigSuppliers").Value
            Return True
        End Function

        Public Function FindContractCustomer(companyCode As GBString, code As GBString, customer As GContractCustomer) As Boolean
            Dim rs = FirstRow("SELECT * FROM ContractCustomer WHERE CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
            If rs Is Nothing Then Return False
            customer.Fill(rs)
            Return True
        End Function

        Public Function FindUnit(companyCode As GBString, code As GBString, unit As GUnit) As Boolean
            Dim rs = FirstRow("SELECT * FROM Unit WHERE CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
            If rs Is Nothing Then Return False
            unit.CompanyCode = Text(rs, "CompanyCode")
            unit.Code = Text(rs, "Code")
            unit.RefUnit = CInt(rs.rdoColumns("RefUnit").Value)
            unit.NumberOfRefUnit.SQLToVB(rs.rdoColumns("NumberOfRefUnit").Value)
            Return True
        End Function

        Public Function FindPriceGroup(companyCode As GBString, code As GBString, priceGroup As GPriceGroup) As Boolean
            Dim rs = FirstRow("SELECT * FROM PriceGroup WHERE CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
            If rs Is Nothing Then Return False
            priceGroup.Fill(rs)
            Return True
        End Function

        Public Function FindDefaultPriceGroup(companyCode As GBString, priceGroup As GPriceGroup) As Boolean
            Dim rs = FirstRow("SELECT * FROM PriceGroup WHERE CompanyCode=@p0 AND IsDefault=1", companyCode.Value)
            If rs Is Nothing Then Return False
            priceGroup.Fill(rs)
            Return True
        End Function

        Public Function FindCalendar(companyCode As GBString, code As GBString, type As GDeclaration.ECalendarType, calendar As GCalendar) As Boolean
            Dim rs = FirstRow("SELECT * FROM Calendar WHERE CompanyCode=@p0 AND Code=@p1 AND Type=@p2", companyCode.Value, code.Value, CInt(type))
            If rs Is Nothing Then Return False
            calendar.CompanyCode = Text(rs, "CompanyCode")
            calendar.Code = Text(rs, "Code")
            calendar.CType = CInt(rs.rdoColumns("Type").Value)
            calendar.PeriodType_Code = Text(rs, "PeriodType_Code")
            Return True
        End Function

        Public Function FindPeriodType(companyCode As GBString, calendarCode As GBString, calendarType As GDeclaration.ECalendarType, code As GBString, periodType As GPeriodType) As Boolean
            Dim rs = FirstRow("SELECT * FROM PeriodType WHERE CompanyCode=@p0 AND Calendar_Code=@p1 AND Calendar_Type=@p2 AND Code=@p3", companyCode.Value, calendarCode.Value, CInt(calendarType), code.Value)
            If rs Is Nothing Then Return False
            periodType.Fill(rs)
            Return True
        End Function

        Public Function FindPrice(priceGroupCompanyCode As GBString, priceGroupCode As GBString, ticketCompanyCode As GBString, ticketCode As GBString, ticketMinUnit As Short, periodTypeCompanyCode As GBString, periodTypeCalendar As GBString, periodTypeCalendarType As GDeclaration.ECalendarType, periodTypeCode As GBString, currencyCompanyCode As GBString, currencyCode As GBString, price As GPrice) As Boolean
            Dim rs = FirstRow("SELECT * FROM Price WHERE PriceGroup_CompanyCode=@p0 AND PriceGroup_Code=@p1 AND Ticket_CompanyCode=@p2 AND Ticket_Code=@p3 AND Ticket_MinUnit=@p4" &
                              " AND PeriodType_CompanyCode=@p5 AND PeriodType_Cal=@p6 AND PeriodType_CalType=@p7 AND PeriodType_Code=@p8 AND TCurrency_CompanyCode=@p9 AND TCurrency_Code=@p10",
                              priceGroupCompanyCode.Value, priceGroupCode.Value, ticketCompanyCode.Value, ticketCode.Value, ticketMinUnit,
                              periodTypeCompanyCode.Value, periodTypeCalendar.Value, CInt(periodTypeCalendarType), periodTypeCode.Value, currencyCompanyCode.Value, currencyCode.Value)
            If rs Is Nothing Then Return False
            price.CompanyCode = Text(rs, "CompanyCode")
            price.PriceGroup_CompanyCode = Text(rs, "PriceGroup_CompanyCode")
            price.PriceGroup_Code = Text(rs, "PriceGroup_Code")
            price.Ticket_CompanyCode = Text(rs, "Ticket_CompanyCode")
            price.Ticket_Code = Text(rs, "Ticket_Code")
            price.Ticket_MinUnit = CShort(rs.rdoColumns("Ticket_MinUnit").Value)
            price.PeriodType_CompanyCode = Text(rs, "PeriodType_CompanyCode")
            price.PeriodType_cal = Text(rs, "PeriodType_Cal")
            price.PeriodType_CalType = CInt(rs.rdoColumns("PeriodType_CalType").Value)
            price.PeriodType_Code = Text(rs, "PeriodType_Code")
            price.TCurrency_CompanyCode = Text(rs, "TCurrency_CompanyCode")
            price.TCurrency_Code = Text(rs, "TCurrency_Code")
            price.Price.SQLToVB(rs.rdoColumns("Price").Value)
            price.MoreUnitPrice.SQLToVB(rs.rdoColumns("MoreUnitPrice").Value)
            price.DiscountPrice.SQLToVB(rs.rdoColumns("DiscountPrice").Value)
            price.DiscountMoreUnitPrice.SQLToVB(rs.rdoColumns("DiscountMoreUnitPrice").Value)
            price.ExternalRef = Text(rs, "ExternalRef")
            Return True
        End Function

        Public Function FindGroup(companyCode As GBString, groupType As GBString, code As GBString, group As GGroup) As Boolean
            Dim rs = FirstRow("SELECT * FROM Groups WHERE CompanyCode=@p0 AND Type=@p1 AND Code=@p2", companyCode.Value, groupType.Value, code.Value)
            If rs Is Nothing Then Return False
            group.CompanyCode = Text(rs, "CompanyCode")
            group.Code = Text(rs, "Code")
            Return True
        End Function

        Public Function FindTax(companyCode As GBString, code As GBString, tax As GTax) As Boolean
            Dim rs = FirstRow("SELECT * FROM Tax WHERE CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
            If rs Is Nothing Then Return False
            tax.CompanyCode = Text(rs, "CompanyCode")
            tax.Code = Text(rs, "Code")
            Return True
        End Function

        ''' <summary>The rate in force at the date: the latest one that starts on or before it.</summary>
        Public Function FindTaxRate(companyCode As GBString, taxCode As GBString, atDate As GBDate, rate As GBDouble) As Boolean
            Dim rs = FirstRow("SELECT Rate FROM TaxRate WHERE CompanyCode=@p0 AND Tax_Code=@p1 AND StartDate<=@p2 ORDER BY StartDate DESC", companyCode.Value, taxCode.Value, atDate.Value.ToString("yyyy-MM-dd HH:mm:ss"))
            If rs Is Nothing Then Return False
            rate.SQLToVB(rs.rdoColumns("Rate").Value)
            Return True
        End Function

        Public Function FindInfoListItem(companyCode As GBString, infoListCode As GBString, code As GBString, item As GInfoListItem) As Boolean
            Dim rs = FirstRow("SELECT * FROM InfoListItem WHERE CompanyCode=@p0 AND InfoList_Code=@p1 AND Code=@p2", companyCode.Value, infoListCode.Value, code.Value)
            If rs Is Nothing Then Return False
            Return True
        End Function

        Public ReadOnly Property MainCurrency As GCurrency
            Get
                If _mainCurrency Is Nothing Then
                    _mainCurrency = New GCurrency()
                    Dim rs = FirstRow("SELECT * FROM Currency WHERE IsMain=1")
                    If rs IsNot Nothing Then
                        _mainCurrency.CompanyCode = Text(rs, "CompanyCode")
                        _mainCurrency.Code = Text(rs, "Code")
                        _mainCurrency.Decimals = CInt(rs.rdoColumns("Decimals").Value)
                    End If
                End If
                Return _mainCurrency
            End Get
        End Property

        ''' <summary>The DateAdd interval of a time unit; an article unit has none.</summary>
        Public Function UnitRefInterval(refUnit As Integer, ByRef interval As String) As Boolean
            Select Case CType(refUnit, GCRide.EUnit)
                Case GCRide.EUnit.UnitDay : interval = "d"
                Case GCRide.EUnit.UnitHour : interval = "h"
                Case GCRide.EUnit.UnitWeek : interval = "ww"
                Case GCRide.EUnit.UnitMonth : interval = "m"
                Case Else : Return False
            End Select
            Return True
        End Function
    End Class

    ''' <summary>The suite's accounting bounds: the active season's dates.</summary>
    Public Class GDConfigData
        Public ReadOnly Property StartDate As GBDate
            Get
                Return SeasonDate(True)
            End Get
        End Property

        Public ReadOnly Property EndDate As GBDate
            Get
                Return SeasonDate(False)
            End Get
        End Property

        Private Function SeasonDate(start As Boolean) As GBDate
            Dim startDate, endDate As Date, label As String = ""
            If Not GB.ActiveSeason(startDate, endDate, label) Then Return New GBDate(Date.Today)
            Return New GBDate(If(start, startDate, endDate))
        End Function
    End Class

    Public Class GCompany
        Public Code As New GBString()
        Public Name As New GBString()
        Public PostCode As New GBString()
        Public Town As New GBString()
        Public PriceGroup_CompanyCode As New GBString()
        Public PriceGroup_Code As New GBString()
        Public IsOtherConfigSuppliers As Boolean
    End Class

    Public Class GCashier
        Public CompanyCode As New GBString()
        Public Code As New GBString()

        ''' <summary>True when the suite's data grants the right to this cashier.</summary>
        Public Function Allow(right As String) As Boolean
            Return FirstRow("SELECT RightCode FROM CashierRight WHERE CompanyCode=@p0 AND Cashier_Code=@p1 AND RightCode=@p2", CompanyCode.Value, Code.Value, right) IsNot Nothing
        End Function
    End Class

    Public Class GContractCustomer
        Public Code As New GBString()
        Public Name As New GBString()
        Public Nationality As New GBString()
        Public CustomerType As New GBString()
        Public CompanyCode As New GBString()
        Public Contract_CompanyCode As New GBString()
        Public Contract_Code As New GBString()
        Public ContractType As GDeclaration.EContractCUType
        Public OrderEntry As New GBBoolean()

        Friend Sub Fill(rs As GMDBResultSet)
            Code = Text(rs, "Code")
            Name = Text(rs, "Name")
            Nationality = Text(rs, "Nationality")
            CustomerType = Text(rs, "CustomerType")
            CompanyCode = Text(rs, "CompanyCode")
            Contract_CompanyCode = Text(rs, "Contract_CompanyCode")
            Contract_Code = Text(rs, "Contract_Code")
            ContractType = CInt(rs.rdoColumns("ContractType").Value)
            OrderEntry = Flag(rs, "OrderEntry")
        End Sub

        Public Shared Function MakeItemList(company As GCompany, withEmpty As Boolean) As GItemList
            Return MakeList("SELECT Code, CompanyCode, Name AS Label FROM ContractCustomer WHERE CompanyCode=@p0 ORDER BY Code", company.Code.Value)
        End Function
    End Class

    Public Class GPriceGroup
        Public Code As New GBString()
        Public CompanyCode As New GBString()
        Public Group_Type As New GBString()
        Public Group_Code As New GBString()
        Public Group_CompanyCode As New GBString()
        Public Calendar_CompanyCode As New GBString()
        Public Calendar_Code As New GBString()
        Public Calendar_Type As GDeclaration.ECalendarType
        Public BPriceGroup_CompanyCode As New GBString()
        Public BPriceGroup_Code As New GBString()
        Public PGType As GDeclaration.EPriceGroupType
        Public Exclusive As New GBBoolean()

        Friend Sub Fill(rs As GMDBResultSet)
            Code = Text(rs, "Code")
            CompanyCode = Text(rs, "CompanyCode")
            Group_Type = Text(rs, "Group_Type")
            Group_Code = Text(rs, "Group_Code")
            Group_CompanyCode = Text(rs, "Group_CompanyCode")
            Calendar_CompanyCode = Text(rs, "Calendar_CompanyCode")
            Calendar_Code = Text(rs, "Calendar_Code")
            Calendar_Type = CInt(rs.rdoColumns("Calendar_Type").Value)
            BPriceGroup_CompanyCode = Text(rs, "BPriceGroup_CompanyCode")
            BPriceGroup_Code = Text(rs, "BPriceGroup_Code")
            PGType = CInt(rs.rdoColumns("PGType").Value)
            Exclusive = Flag(rs, "Exclusive")
        End Sub

        ''' <summary>True when the ticket belongs to this price group's establishment group.</summary>
        Public Function IsLinkTicketGroup(ticketCode As GBString, minUnit As Short) As Boolean
            Return FirstRow("SELECT Ticket_Code FROM GroupTicket WHERE Group_CompanyCode=@p0 AND Group_Type=@p1 AND Group_Code=@p2 AND Ticket_Code=@p3 AND Ticket_MinUnit=@p4",
                            Group_CompanyCode.Value, Group_Type.Value, Group_Code.Value, ticketCode.Value, minUnit) IsNot Nothing
        End Function

        Public Shared Function MakeItemList(company As GCompany, withEmpty As Boolean) As GItemList
            Return MakeList("SELECT Code, CompanyCode, Label FROM PriceGroup WHERE CompanyCode=@p0 ORDER BY Code", company.Code.Value)
        End Function
    End Class

    Public Class GCalendar
        Public CompanyCode As New GBString()
        Public Code As New GBString()
        Public PeriodType_Code As New GBString()
        Public [CType] As GDeclaration.ECalendarType

        ''' <summary>The period type of the period that covers the date.</summary>
        Public Function FindPeriodType(atDate As GBDate, periodType As GPeriodType) As Boolean
            Dim rs = FirstRow("SELECT PT.* FROM PeriodType PT, Period P WHERE P.CompanyCode=@p0 AND P.Calendar_Code=@p1 AND P.Calendar_Type=@p2" &
                              " AND P.StartDate<=@p3 AND P.EndDate>=@p3 AND PT.CompanyCode=P.CompanyCode AND PT.Calendar_Code=P.Calendar_Code" &
                              " AND PT.Calendar_Type=P.Calendar_Type AND PT.Code=P.PeriodType_Code ORDER BY P.StartDate",
                              CompanyCode.Value, Code.Value, CInt([CType]), atDate.Value.ToString("yyyy-MM-dd HH:mm:ss"))
            If rs Is Nothing Then Return False
            periodType.Fill(rs)
            Return True
        End Function

        Public Shared Function MakeItemList(company As GCompany, type As GDeclaration.ECalendarType) As GItemList
            Return MakeList("SELECT Code, CompanyCode, Label FROM Calendar WHERE CompanyCode=@p0 AND Type=@p1 ORDER BY Code", company.Code.Value, CInt(type))
        End Function
    End Class

    Public Class GPeriodType
        Public Code As New GBString()
        Public CompanyCode As New GBString()
        Public Calendar_Code As New GBString()
        Public Calendar_Type As GDeclaration.ECalendarType
        Public Label As New GBString()
        Public ExternalRef As New GBString()

        Friend Sub Fill(rs As GMDBResultSet)
            Code = Text(rs, "Code")
            CompanyCode = Text(rs, "CompanyCode")
            Calendar_Code = Text(rs, "Calendar_Code")
            Calendar_Type = CInt(rs.rdoColumns("Calendar_Type").Value)
            Label = Text(rs, "Label")
            ExternalRef = Text(rs, "ExternalRef")
        End Sub
    End Class

    Public Class GPeriod
        Public StartDate As New GBDate()
        Public EndDate As New GBDate()
        Public PeriodType_Code As New GBString()
    End Class

    Public Class GCollectionGPeriod
        Implements IEnumerable

        Public ReadOnly Collection As New List(Of GPeriod)

        Public Sub Add(period As GPeriod)
            Collection.Add(period)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Collection.GetEnumerator()
        End Function
    End Class

    Public Class GUnit
        Public CompanyCode As New GBString()
        Public Code As New GBString()
        Public RefUnit As Integer
        Public NumberOfRefUnit As New GBDouble()
    End Class

    Public Class GPrice
        Public CompanyCode As New GBString()
        Public PriceGroup_CompanyCode As New GBString()
        Public PriceGroup_Code As New GBString()
        Public Ticket_CompanyCode As New GBString()
        Public Ticket_Code As New GBString()
        Public Ticket_MinUnit As Short
        Public PeriodType_cal As New GBString()
        Public PeriodType_CalType As GDeclaration.ECalendarType
        Public PeriodType_CompanyCode As New GBString()
        Public PeriodType_Code As New GBString()
        Public TCurrency_CompanyCode As New GBString()
        Public TCurrency_Code As New GBString()
        Public ExternalRef As New GBString()
        Public Price As New GBDouble()
        Public MoreUnitPrice As New GBDouble()
        Public DiscountPrice As New GBDouble()
        Public DiscountMoreUnitPrice As New GBDouble()
        Public InsertDate As New GBDate()
        Public UpdateDate As New GBDate()
    End Class

    Public Class GCurrency
        Public Code As New GBString()
        Public CompanyCode As New GBString()
        Public Decimals As Integer = 2

        Public Function CalculateBusinessAmount(amount As Double, mode As GDeclaration.ERoundMode) As Double
            Return Math.Round(amount, Decimals, MidpointRounding.AwayFromZero)
        End Function

        Public Function FormatCurrency(amount As Double, withCode As Boolean) As String
            Return amount.ToString("N" & Decimals) & If(withCode, " " & Code.Value, "")
        End Function

        Public Function FormatCurrWithPointDouble(amount As Double) As Double
            Return Math.Round(amount, Decimals, MidpointRounding.AwayFromZero)
        End Function
    End Class

    Public Class GTicket
        Public Code As New GBString()
        Public CompanyCode As New GBString()
        Public Unit_CompanyCode As New GBString()
        Public Unit_Code As New GBString()
        Public MinUnit As Short
        Public ProrataPrice As New GBBoolean()
        Public DefaultPrice As New GBBoolean()
    End Class

    Public Class GGroup
        Public CompanyCode As New GBString()
        Public Code As New GBString()

        Public Shared Function MakeItemList(company As GCompany, type As GDeclaration.EGroupTypeCode) As GItemList
            Return MakeList("SELECT Code, CompanyCode, Label FROM Groups WHERE CompanyCode=@p0 AND Type=@p1 ORDER BY Code", company.Code.Value, GD.GetGroupTypeCode(type).Value)
        End Function
    End Class

    Public Class GTax
        Public CompanyCode As New GBString()
        Public Code As New GBString()

        Public Shared Function MakeItemList(company As GCompany, otherSuppliers As Boolean) As GItemList
            Return MakeList("SELECT Code, CompanyCode, Label FROM Tax WHERE CompanyCode=@p0 ORDER BY Code", company.Code.Value)
        End Function
    End Class

    Public Class GInfoList
        Public Code As String

        Public Shared Function MakeSystemItemList(company As GCompany, type As GDeclaration.EInfoListType) As GItemList
            Return MakeList("SELECT Code, CompanyCode, Label FROM InfoListItem WHERE CompanyCode=@p0 AND InfoList_Code=@p1 ORDER BY Code", company.Code.Value, GD.GetSystemInfoList(type).Code)
        End Function
    End Class

    Public Class GInfoListItem
    End Class

    Public Class GDataProxy
        ''' <summary>The ticket of that code and minimum unit, or Nothing.</summary>
        Public Shared Function GetTicket(companyCode As GBString, code As GBString, minUnit As Integer) As GTicket
            Dim rs = FirstRow("SELECT * FROM Ticket WHERE CompanyCode=@p0 AND Code=@p1 AND MinUnit=@p2", companyCode.Value, code.Value, minUnit)
            If rs Is Nothing Then Return Nothing
            Dim ticket As New GTicket()
            ticket.Code = Text(rs, "Code")
            ticket.CompanyCode = Text(rs, "CompanyCode")
            ticket.Unit_CompanyCode = Text(rs, "Unit_CompanyCode")
            ticket.Unit_Code = Text(rs, "Unit_Code")
            ticket.MinUnit = CShort(rs.rdoColumns("MinUnit").Value)
            ticket.ProrataPrice = Flag(rs, "ProrataPrice")
            ticket.DefaultPrice = Flag(rs, "DefaultPrice")
            Return ticket
        End Function
    End Class

End Namespace

Namespace GData.GDCRide

    Public Class GDCRideData
        Public Function FindContract(companyCode As GBString, code As GBString, contract As GContract) As Boolean
            If FirstRow("SELECT Code FROM RideContract WHERE CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value) Is Nothing Then Return False
            contract.CompanyCode = companyCode.Value
            contract.Code = code.Value
            Return True
        End Function
    End Class

    ''' <summary>A ride contract: its sale price groups, each with the price group that values it.</summary>
    Public Class GContract
        Public CompanyCode As String = ""
        Public Code As String = ""

        Private Function PriceGroups(column As String) As GCollectionGCodeAndCompany
            Dim list As New GCollectionGCodeAndCompany()
            Dim rs = Query("SELECT DISTINCT " & column & "_CompanyCode AS C, " & column & "_Code AS K FROM RideContractPriceGroup WHERE CompanyCode=@p0 AND Contract_Code=@p1", CompanyCode, Code)
            While rs IsNot Nothing AndAlso Not rs.EOF
                list.Add(New GCodeAndCompany(Text(rs, "K").Value, Text(rs, "C").Value), Nothing, Nothing, Nothing)
                rs.MoveNext()
            End While
            Return list
        End Function

        Public Sub GetSalePriceGroupeList(ByRef list As GCollectionGCodeAndCompany)
            list = PriceGroups("SalePriceGroup")
        End Sub

        Public Function ValorisationPriceGroup(companyCode As GBString, code As GBString) As GCodeAndCompany
            Dim rs = FirstRow("SELECT ValPriceGroup_CompanyCode AS C, ValPriceGroup_Code AS K FROM RideContractPriceGroup WHERE CompanyCode=@p0 AND Contract_Code=@p1 AND SalePriceGroup_CompanyCode=@p2 AND SalePriceGroup_Code=@p3",
                              Me.CompanyCode, Me.Code, companyCode.Value, code.Value)
            If rs Is Nothing Then Return Nothing
            Return New GCodeAndCompany(Text(rs, "K").Value, Text(rs, "C").Value)
        End Function

        Public Function ValPriceGroup() As GCollectionGCodeAndCompany
            Return PriceGroups("ValPriceGroup")
        End Function
    End Class

End Namespace
