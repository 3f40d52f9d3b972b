' Caches, for each price group, the set of tickets linked to that group's establishment group,
' loaded from the GroupTicket table the first time the group is needed. Each ticket is held as a
' company, code and minimum-unit string. The loader and the membership check build the group and
' ticket keys the same way, so only matching strings count as linked. A group with no Group_Type
' or Group_Code gets an empty set.
Imports GBasic

Friend Class GroupTicketProxy

    ''' <summary>
    ''' Maps a price-group key (code and company) to that group's linked ticket keys.
    ''' </summary>
    Private ReadOnly _index As New Dictionary(Of String, HashSet(Of String))

    Public Sub Initialize(priceGroup As GData.GPriceGroup)
        If Not priceGroup Is Nothing Then

            Dim priceGroupIdentifier As String = New GCodeAndCompany(priceGroup.Code.Value, priceGroup.CompanyCode.Value).ToString

            Dim tickets = New HashSet(Of String)
            ' The empty set is stored before any check or query. A group without group keys, or
            ' one whose query fails to run, is then cached as having no linked tickets and is not
            ' queried again.
            _index(priceGroupIdentifier) = tickets

            If String.IsNullOrEmpty(priceGroup.Group_Type.Value) Then Return
            If String.IsNullOrEmpty(priceGroup.Group_Code.Value) Then Return

            Dim rs As GMDBResultSet = Nothing
            Try
                'initialize tickets
                Dim sSQL As String = "SELECT Ticket_Code, Ticket_MinUnit"
                sSQL = sSQL & " FROM GroupTicket"
                sSQL = sSQL & " WHERE Group_CompanyCode" & priceGroup.CompanyCode.VBtoSQLEgal()
                sSQL = sSQL & " AND Group_Type" & priceGroup.Group_Type.VBtoSQLEgal()
                sSQL = sSQL & " AND Group_Code" & priceGroup.Group_Code.VBtoSQLEgal()
                If Not GDataGDGlobal_definst.GD.ExecuteQueryWithResultNoNbr(sSQL, rs) Then Return

                While Not rs.EOF
                    Dim ticket_Code = GBasic.GBString.ConvertFromSQL(rs.rdoColumns("Ticket_Code").Value)
                    Dim ticket_MinUnit = CShort(GBasic.GBString.ConvertFromSQL(rs.rdoColumns("Ticket_MinUnit").Value))

                    ' The ticket's company is taken from the price group, not from the row;
                    ' IsLinkTicketGroup builds its key the same way.
                    Dim ticketIdentifier = New GTicketCodeUsage(priceGroup.CompanyCode.Value, ticket_Code, ticket_MinUnit)

                    tickets.Add(ticketIdentifier.ToString())
                    rs.MoveNext()
                End While
            Catch ex As Exception
                ' A set cut short by an error is not kept, and the error goes to the caller.
                _index.Remove(priceGroupIdentifier)
                Throw
            Finally
                If rs IsNot Nothing Then rs.Close()
            End Try

        End If
    End Sub
    Public Function IsLinkTicketGroup(priceGroup As GData.GPriceGroup, ticketCode As GBasic.GBString, ticketUnit As Short) As Boolean

        Dim priceGroupIdentifier = New GCodeAndCompany(priceGroup.Code.Value, priceGroup.CompanyCode.Value).ToString()
        ' Loads on first use for each group, so membership works even when Initialize was not
        ' called for it.
        If Not _index.ContainsKey(priceGroupIdentifier) Then Initialize(priceGroup)

        Dim tickets As HashSet(Of String) = _index(priceGroupIdentifier)

        If tickets Is Nothing Then Return False
        Dim ticketIdentifier = New GTicketCodeUsage(priceGroup.CompanyCode.Value, ticketCode.Value, ticketUnit).ToString()
        ' A ticket is linked only when its code and this exact minimum unit appear together for
        ' the group.
        Return tickets.Contains(ticketIdentifier)

    End Function
End Class
