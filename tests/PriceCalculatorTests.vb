Imports GBasic
Imports GData
Imports WelmeTec

''' <summary>GPriceCalculator's rules on the sample price groups, with prices the tests add.</summary>
Public Class PriceCalculatorTests
    Implements IDisposable

    Private ReadOnly _component As GWelmeTec

    Public Sub New()
        Assert.True(TestHost.Start("C1", _component))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' This undoes what the tests change: it deletes prices tagged test, resets every group's
        ' Exclusive flag and calendar to 0 and CAL, and sets TRV6's minimum unit back to 1.
        TestHost.Execute("Suite.db", "DELETE FROM Price WHERE ExternalRef='test'; UPDATE PriceGroup SET Exclusive=0, Calendar_Code='CAL'; UPDATE Ticket SET MinUnit=1 WHERE Code='TRV6'")
        _component.DisconnectDB()
    End Sub

    Private Shared Sub AddPrice(group As String, ticket As String, period As String, price As Double, Optional more As String = "NULL", Optional discount As String = "NULL", Optional minUnit As Integer = 1)
        ' The invariant culture writes decimals such as 150.5 with a dot in the SQL. {0} is the
        ' group, {1} the ticket, {6} the minimum unit, {2} the period, {3} the price, and {4} more
        ' and {5} discount, both SQL NULL unless given. The final 'test' is the ExternalRef that
        ' Dispose deletes by.
        TestHost.Execute("Suite.db", String.Format(Globalization.CultureInfo.InvariantCulture, "INSERT INTO Price VALUES ('C1', 'C1', '{0}', 'C1', '{1}', {6}, 'C1', 'CAL', 1, '{2}', 'C1', 'EUR', {3}, {4}, {5}, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', 'test')", group, ticket, period, price, more, discount, minUnit))
    End Sub

    ''' <summary>
    ''' Price looks up the group, builds the in-memory or database calculator and initializes it,
    ''' then fetches the ticket with the given minimum unit and prices usage units on that day. A
    ''' Nothing result means no price was found.
    ''' </summary>
    Private Shared Function Price(group As String, ticket As String, usage As Short, day As Date, Optional inMemory As Boolean = False, Optional minUnit As Integer = 1) As GBDouble
        Dim priceGroup As New GPriceGroup()
        Assert.True(GD.FindPriceGroup(New GBString("C1"), New GBString(group), priceGroup))
        ' The CType gives both branches of If the common type GPriceCalculator.
        Dim calculator As GPriceCalculator = If(inMemory, CType(New InMemoryPriceCalculator(priceGroup), GPriceCalculator), New FromDbPriceCalculator(priceGroup))
        calculator.Initialize()
        Dim t = GDataProxy.GetTicket(New GBString("C1"), New GBString(ticket), minUnit)
        Return calculator.CalculatePrice(t, usage, New GBDate(day))
    End Function

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub BothCalculatorsGiveThePeriodPrice(inMemory As Boolean)
        AddPrice("OC", "HC1", "A49", 20)
        AddPrice("OC", "HC1", "A52", 52)
        ' On the CAL calendar, 6 December at 23:00 falls in period A49 and 21 December in A52, and
        ' both calculators must agree.
        Assert.Equal(20.0, Price("OC", "HC1", 1, #12/06/2026 11:00:00 PM#, inMemory).Value)
        Assert.Equal(52.0, Price("OC", "HC1", 1, #12/21/2026 3:00:00 PM#, inMemory).Value)
    End Sub

    <Fact>
    Public Sub ADefaultPriceTicketTakesTheCalendarDefaultPeriod()
        ' SAIS has no test price, so the 900 comes from the calendar's default period. With
        ' calendar NONE there is no default period, so the result is Nothing.
        Assert.Equal(900.0, Price("DEF", "SAIS", 1, #12/01/2026#).Value)
        TestHost.Execute("Suite.db", "UPDATE PriceGroup SET Calendar_Code='NONE' WHERE Code='DEF'")
        Assert.Null(Price("DEF", "SAIS", 1, #12/01/2026#))
    End Sub

    <Fact>
    Public Sub ABaseGroupTakesItsBaseGroupPrice()
        AddPrice("BAS", "STA1", "A49", 10)
        ' BAS takes its price from its base group, so the 10 added for BAS itself is not used and
        ' 45 comes from the base group.
        Assert.Equal(45.0, Price("BAS", "STA1", 1, #12/01/2026#, True).Value)
    End Sub

    <Fact>
    Public Sub AMissingPriceFallsBackToTheDefaultGroupUnlessExclusive()
        AddPrice("DEF", "STA1", "A49", 41)
        ' RI has no STA1 price, so it falls back to DEF's 41; marking RI exclusive stops that
        ' fallback.
        Assert.Equal(41.0, Price("RI", "STA1", 1, #12/01/2026#).Value)
        TestHost.Execute("Suite.db", "UPDATE PriceGroup SET Exclusive=1 WHERE Code='RI'")
        Assert.Null(Price("RI", "STA1", 1, #12/01/2026#))
    End Sub

    <Fact>
    Public Sub DiscountsMoreUnitAndProportionalPrices()
        AddPrice("RG", "STA1", "A49", 50, discount:="10")
        ' A discount of 10 on 50 gives 45, a 10 percent cut. With more set to 30, three units cost
        ' 50 + 2 × 30 = 110.
        Assert.Equal(45.0, Price("RG", "STA1", 1, #12/01/2026#).Value)
        AddPrice("NG", "STA1", "A49", 50, more:="30")
        Assert.Equal(110.0, Price("NG", "STA1", 3, #12/01/2026#).Value)
        ' PUB's sample VAL1 price gives 150 for three units.
        Assert.Equal(150.0, Price("PUB", "VAL1", 3, #12/01/2026#).Value)
        TestHost.Execute("Suite.db", "UPDATE Ticket SET MinUnit=2 WHERE Code='TRV6'")
        ' With a minimum unit of 2 on both the ticket and the price, 301 for the pair gives 301 /
        ' 2 = 150.5 for one unit.
        AddPrice("NI", "TRV6", "A49", 301, minUnit:=2)
        Assert.Equal(150.5, Price("NI", "TRV6", 1, #12/01/2026#, minUnit:=2).Value)
    End Sub

    <Fact>
    Public Sub AProrataPriceSharesTheUnitsBetweenPeriods()
        AddPrice("PUB", "PRO4", "A49", 40)
        AddPrice("PUB", "PRO4", "A50", 80)
        ' At 22:00 on 6 December the prorata ticket costs 60, halfway between A49's 40 and A50's
        ' 80.
        Assert.Equal(60.0, Price("PUB", "PRO4", 1, #12/06/2026 10:00:00 PM#, True).Value)
    End Sub

End Class
