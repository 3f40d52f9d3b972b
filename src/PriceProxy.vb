' Caches every price row of a price group, loaded in one query the first time that group is asked
' for or when Initialize is called. An outer dictionary holds one inner dictionary per group,
' keyed by code and company. Each inner dictionary maps a ticket, period-type and currency key to
' a price. A zero discount is left unset, so the calculator's null checks skip it. A group whose
' query fails keeps an empty table, and its lookups return Nothing without querying again.
Imports GBasic

Friend Class PriceProxy

    ' Passage de la grille d'identifiants prime-couple article-unité minimale-unité 
    ' vers prix
    Private ReadOnly _index As New Dictionary(Of String, Dictionary(Of String, GData.GPrice))

    Public Sub Initialize(ByVal priceGroup As GData.GPriceGroup)

        Dim sSQL As String
        Dim rs As GMDBResultSet = Nothing

        ' The empty table is registered before the query, so a failed query still leaves the group
        ' marked as loaded.
        Dim priceGroupIdentifier As String = New GCodeAndCompany(priceGroup.Code.Value, priceGroup.CompanyCode.Value).ToString
        Dim prices = New Dictionary(Of String, GData.GPrice)
        _index(priceGroupIdentifier) = prices

        'initialize prices
        sSQL = "SELECT CompanyCode,PriceGroup_CompanyCode,PriceGroup_Code,Ticket_CompanyCode,Ticket_Code,Ticket_MinUnit,"
        sSQL = sSQL & "PeriodType_CompanyCode,PeriodType_Cal,PeriodType_CalType,PeriodType_Code,TCurrency_CompanyCode,"
        sSQL = sSQL & "TCurrency_Code,Price,MoreUnitPrice,DiscountPrice,DiscountMoreUnitPrice,InsertDate,UpdateDate,ExternalRef"
        sSQL = sSQL & " FROM Price"
        sSQL = sSQL & " WHERE  PriceGroup_CompanyCode" & priceGroup.CompanyCode.VBtoSQLEgal()
        sSQL = sSQL & " AND PriceGroup_Code" & priceGroup.Code.VBtoSQLEgal()

        ' On a failed query the method leaves with the group's table empty.
        If Not GDataGDGlobal_definst.GD.ExecuteQueryWithResultNoNbr(sSQL, rs) Then Exit Sub

        While Not rs.EOF

            Dim price As New GData.GPrice
            Dim discount As New GBasic.GBDouble

            price.CompanyCode.SQLToVB(rs.rdoColumns("CompanyCode").Value)

            price.PriceGroup_CompanyCode.SQLToVB(rs.rdoColumns("PriceGroup_CompanyCode").Value)
            price.PriceGroup_Code.SQLToVB(rs.rdoColumns("PriceGroup_Code").Value)

            price.Ticket_CompanyCode.SQLToVB(rs.rdoColumns("Ticket_CompanyCode").Value)
            price.Ticket_Code.SQLToVB(rs.rdoColumns("Ticket_Code").Value)
            ' The minimum unit is taken as a plain value, because it forms part of the lookup key.
            price.Ticket_MinUnit = rs.rdoColumns("Ticket_MinUnit").Value

            price.PeriodType_CompanyCode.SQLToVB(rs.rdoColumns("PeriodType_CompanyCode").Value)
            price.PeriodType_cal.SQLToVB(rs.rdoColumns("PeriodType_Cal").Value)
            price.PeriodType_CalType = CInt(rs.rdoColumns("PeriodType_CalType").Value)
            price.PeriodType_Code.SQLToVB(rs.rdoColumns("PeriodType_code").Value)

            price.TCurrency_CompanyCode.SQLToVB(rs.rdoColumns("TCurrency_CompanyCode").Value)
            price.TCurrency_Code.SQLToVB(rs.rdoColumns("TCurrency_Code").Value)
            price.Price.SQLToVB(rs.rdoColumns("Price").Value)
            price.MoreUnitPrice.SQLToVB(rs.rdoColumns("MoreUnitPrice").Value)
            discount.SQLToVB(rs.rdoColumns("DiscountPrice").Value)
            ' Only a present, non-zero discount is copied, so a zero in the data leaves
            ' DiscountPrice unset and BasicTicketPrice applies no discount.
            If Not discount.DoubleIsNull And discount.Value <> 0 Then price.DiscountPrice.Value = discount.Value
            discount.SQLToVB(rs.rdoColumns("DiscountMoreUnitPrice").Value)
            If Not discount.DoubleIsNull And discount.Value <> 0 Then price.DiscountMoreUnitPrice.Value = discount.Value

            price.InsertDate.SQLToVB(rs.rdoColumns("InsertDate").Value)
            price.UpdateDate.SQLToVB(rs.rdoColumns("UpdateDate").Value)
            price.ExternalRef.SQLToVB(rs.rdoColumns("ExternalRef").Value)

            Dim ticketIdentifier As New GTicketCodeUsage(price.Ticket_CompanyCode.Value, price.Ticket_Code.Value, price.Ticket_MinUnit)
            Dim periodTypeIdentifier = New PeriodTypeIdentifier(price.PeriodType_CompanyCode.Value, price.PeriodType_Code.Value, price.PeriodType_cal.Value, price.PeriodType_CalType)
            Dim currencyIdentifier = New GCodeAndCompany(price.TCurrency_Code.Value, price.TCurrency_CompanyCode.Value)
            ' The key uses the row's own ticket, period type and currency; if two rows yield the
            ' same key, the later row overwrites the earlier.
            Dim priceKey = FormatId(ticketIdentifier, periodTypeIdentifier, currencyIdentifier)

            prices(priceKey) = price

            rs.MoveNext()

        End While
        rs.Close()
    End Sub
    Public Function GetPrice(ByVal priceGroup As GData.GPriceGroup, ByVal ticketIdentifier As GTicketCodeUsage, ByVal periodTypeIdentifier As PeriodTypeIdentifier, ByVal currency As GData.GCurrency) As GData.GPrice

        Dim priceGroupKey As String = New GCodeAndCompany(priceGroup.Code.Value, priceGroup.CompanyCode.Value).ToString
        ' Loads on first use for a group not yet cached, so lookups work without a prior
        ' Initialize.
        If Not _index.ContainsKey(priceGroupKey) Then Initialize(priceGroup)

        Dim prices = _index(priceGroupKey)

        ' Only the currency's code and company enter the key, in the same GCodeAndCompany form as
        ' each row's TCurrency fields.
        Dim currencyIdentifier = New GCodeAndCompany(currency.Code.Value, currency.CompanyCode.Value)

        Dim priceKey = FormatId(ticketIdentifier, periodTypeIdentifier, currencyIdentifier)
        ' A missing key returns Nothing, which BasicTicketPrice treats as not found, and its
        ' fallbacks then run.
        If Not prices.ContainsKey(priceKey) Then Return Nothing

        Return prices(priceKey)
    End Function
    Private Function FormatId(ticketIdentifier As GTicketCodeUsage, periodTypeIdentifier As PeriodTypeIdentifier, currencyIdentifier As GCodeAndCompany) As String
        ' The three identifiers are joined through their string forms, so Initialize and GetPrice
        ' must build them from the same fields for keys to match.
        Return String.Format("{0}-{1}-{2}", ticketIdentifier, periodTypeIdentifier, currencyIdentifier)
    End Function

End Class
