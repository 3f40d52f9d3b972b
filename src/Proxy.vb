''' <summary>
''' Cette classe sert d'accesseur par défaut. Ces méthodes permettent d'accéder aux données
''' rapidement et conservent les résultats en mémoire.
''' 
''' Il convient que cette classe soit utilisée par défaut.
''' </summary>
''' 
Public Class Proxy

#Region "Attributes"
  ''' <summary>
  ''' Created when the class is first used. Together with the private constructor, this gives every
  ''' caller the same instance and the same caches.
  ''' </summary>
  Private Shared _instance As New Proxy
  ''' <summary>
  ''' Each cache below stays Nothing until its property is first read, and that first read runs one
  ''' database load. Clear sets four of them back to Nothing.
  ''' </summary>
  Private _customers As List(Of GData.GContractCustomer)
  Private _refUnits As Dictionary(Of String, Double)
  Private _outContractTickets As List(Of String)
  Private _sectors As GBasic.GCollectionGBString
  Private _periods As GData.GCollectionGPeriod
#End Region


#Region "Methodes"

  Public Shared ReadOnly Property Instance As Proxy
    Get
      Return Proxy._instance
    End Get
  End Property

  ''' <summary>
  ''' Private, so Instance is the only way to get a Proxy.
  ''' </summary>
  Private Sub New()

  End Sub

#End Region

#Region "Indexers"

  ''' <summary>
  ''' Retourne la liste des clients sous contrat
  ''' </summary>
  ''' 
  Public ReadOnly Property Customers As List(Of GData.GContractCustomer)
    Get
      ' GetAllCustomers returns Nothing when its query fails, so the cache stays unset and the
      ' next read runs the query again. Clear does not reset this cache.
      If _customers Is Nothing Then
        _customers = Me.GetAllCustomers
      End If
      Return _customers
    End Get
  End Property

  ''' <summary>
  ''' Retourne la liste des tickets hors contrat
  ''' </summary>
  ''' 
  Public ReadOnly Property OutContractTickets As List(Of String)
    Get
      If _outContractTickets Is Nothing Then
        ' The list must exist before MakeOutContractTickets runs, because that method adds rows
        ' through this property and would otherwise re-enter it. The Boolean result is ignored, so
        ' a failed load leaves an empty list cached until Clear.
        _outContractTickets = New List(Of String)
        Me.MakeOutContractTickets()
      End If
      Return _outContractTickets
    End Get
  End Property

  ''' <summary>
  ''' retourne la liste des périodes
  ''' </summary>
  ''' 
  Public ReadOnly Property Periods As GData.GCollectionGPeriod
    Get
      If _periods Is Nothing Then
        ' Same pattern: MakePeriods adds through the Periods property, so the collection is
        ' created first.
        _periods = New GData.GCollectionGPeriod
        Me.MakePeriods()
      End If
      Return _periods
    End Get
  End Property

  ''' <summary>
  ''' retourne la liste des secteurs
  ''' </summary>
  ''' 
  Public ReadOnly Property Sectors As GBasic.GCollectionGBString
    Get
      If _sectors Is Nothing Then
        ' MakeSectors adds through the Sectors property, so the collection must be assigned before
        ' the call.
        _sectors = New GBasic.GCollectionGBString
        Me.MakeSectors()
      End If
      Return _sectors
    End Get
  End Property

  ''' <summary>
  ''' Retourne les coefficients unitaires pour chaque produit
  ''' </summary>
  ''' 
  Public ReadOnly Property RefUnits As Dictionary(Of String, Double)
    Get
      If _refUnits Is Nothing Then
        ' MakeRefUnits adds through the RefUnits property, so the dictionary is created before it
        ' runs.
        _refUnits = New Dictionary(Of String, Double)
        Me.MakeRefUnits()
      End If
      Return _refUnits
    End Get
  End Property


  ''' <summary>
  ''' After this, the next read of OutContractTickets, Sectors, Periods or RefUnits queries the
  ''' database again. The customer list is kept.
  ''' </summary>
  Public Sub Clear()
    _outContractTickets = Nothing
    _sectors = Nothing
    _periods = Nothing
    _refUnits = Nothing
  End Sub

#End Region

  Private Function MakeOutContractTickets() As Boolean
    Dim bRet As Boolean = True
    Dim sSQL As String
    Dim rs As GBasic.GMDBResultSet = Nothing


    ' With no out-of-contract group configured, the list stays empty and the method still returns
    ' True.
    If Not GGlobal.LORVOTROConfig.OutContractGroup Is Nothing Then

      sSQL = "SELECT Ticket_Code, Ticket_MinUnit"
      sSQL = sSQL & " FROM GroupTicket"
      sSQL = sSQL & " WHERE CompanyCode" & GGlobal.GICSI.Company.Code.VBtoSQLEgal
      sSQL = sSQL & " AND Group_Type" & GDataGDGlobal_definst.GD.GetGroupTypeCode(GData.GDeclaration.EGroupTypeCode.gStatic).VBtoSQLEgal
      sSQL = sSQL & " AND Group_CompanyCode" & GGlobal.LORVOTROConfig.OutContractGroup.CompanyCode.VBtoSQLEgal
      sSQL = sSQL & " AND Group_Code" & GGlobal.LORVOTROConfig.OutContractGroup.Code.VBtoSQLEgal

      bRet = GDataGDGlobal_definst.GD.ExecuteQueryWithResultNoNbr(sSQL, rs)
      If bRet Then
        While Not rs.EOF
          ' The key is the trimmed ticket code followed by the trimmed minimum unit. For example,
          ' code ABC with min unit 2 gives ABC2, the same key shape that Sectors uses.
          Me.OutContractTickets.Add(Trim(rs.rdoColumns("Ticket_Code").Value) & Trim(rs.rdoColumns("Ticket_MinUnit").Value))
          rs.MoveNext()
        End While
      End If
      If rs IsNot Nothing Then rs.Close()
    End If

    Return bRet
  End Function

  Private Function MakePeriods() As Boolean
    Dim bRet As Boolean = True
    Dim sSQL As String
    Dim rs As GBasic.GMDBResultSet = Nothing


    sSQL = "SELECT PeriodType_Code, StartDate, EndDate"
    sSQL = sSQL & " FROM Period"
    sSQL = sSQL & " WHERE companyCode" & GGlobal.LORVOTROConfig.Calendar.CompanyCode.VBtoSQLEgal
    sSQL = sSQL & " AND Calendar_Code" & GGlobal.LORVOTROConfig.Calendar.Code.VBtoSQLEgal
    ' Ascending start dates keep Periods in chronological order for the calendar set in the
    ' configuration.
    sSQL = sSQL & " ORDER BY StartDate ASC"

    bRet = GDataGDGlobal_definst.GD.ExecuteQueryWithResultNoNbr(sSQL, rs)
    If bRet Then
      While Not rs.EOF
        Dim period As New GData.GPeriod
        period.StartDate.SQLToVB(rs.rdoColumns("StartDate").Value)
        period.EndDate.SQLToVB(rs.rdoColumns("EndDate").Value)
        period.PeriodType_Code.SQLToVB(rs.rdoColumns("PeriodType_Code").Value)

        Me.Periods.Add(period)
        rs.MoveNext()
      End While
    End If
    If rs IsNot Nothing Then rs.Close()

    Return bRet
  End Function

  ''' <summary>
  ''' Initialize the sectors in the price legend
  ''' </summary>
  ''' 
  Private Function MakeSectors() As Boolean
    Dim bRet As Boolean = True
    Dim sSQL As String
    Dim rs As GBasic.GMDBResultSet = Nothing

    sSQL = "SELECT Group_Code, Ticket_Code, Ticket_MinUnit"
    sSQL = sSQL & " FROM GroupTicket"
    sSQL = sSQL & " WHERE CompanyCode" & GGlobal.GICSI.Company.Code.VBtoSQLEgal
    ' Only sector-type groups of the current company are read.
    sSQL = sSQL & " AND Group_Type" & GDataGDGlobal_definst.GD.GetGroupTypeCode(GData.GDeclaration.EGroupTypeCode.gSector).VBtoSQLEgal

    bRet = GDataGDGlobal_definst.GD.ExecuteQueryWithResultNoNbr(sSQL, rs)
    If bRet Then
      While Not rs.EOF
        Dim sector As New GBasic.GBString
        sector.Value = Trim(rs.rdoColumns("Group_Code").Value)
        ' The group code is added with the ticket code plus min unit as the second argument, the
        ' same concatenated format as the OutContractTickets keys.
        Me.Sectors.Add(sector, Trim(rs.rdoColumns("Ticket_Code").Value) & Trim(rs.rdoColumns("Ticket_MinUnit").Value))
        rs.MoveNext()
      End While
    End If
    If rs IsNot Nothing Then rs.Close()

    Return bRet
  End Function

  Private Function MakeRefUnits() As Boolean
    Dim sSQL As String
    Dim rs As GBasic.GMDBResultSet = Nothing
    Dim RefUnit As GBasic.GBDouble
    Dim TicketCode As GBasic.GBString, MinUnit As Integer

    Dim bRet As Boolean = True

    ' One GBDouble is reused for every row. Only its Double value goes into the dictionary, so
    ' later rows do not change earlier entries.
    RefUnit = New GBasic.GBDouble

    sSQL = "SELECT T.CompanyCode, T.Code, T.MinUnit, U.NumberOfRefUnit"
    sSQL = sSQL & " FROM Unit as U, Ticket as T"
    sSQL = sSQL & " WHERE T.CompanyCode " & GGlobal.GICSI.Company.Code.VBtoSQLEgal
    sSQL = sSQL & " AND T.CompanyCode= U.CompanyCode"
    sSQL = sSQL & " AND T.Unit_Code= U.Code"
    ' Keeps only units whose reference unit is the article unit, joined to the tickets of the
    ' current company.
    sSQL = sSQL & " AND U.RefUnit=" & GCRide.EUnit.UnitArticle

    bRet = GDataGDGlobal_definst.GD.ExecuteQueryWithResultNoNbr(sSQL, rs)
    If bRet Then
      While Not rs.EOF
        RefUnit.SQLToVB(rs.rdoColumns("NumberOfRefUnit").Value)

        TicketCode = New GBasic.GBString
        TicketCode.SQLToVB(rs.rdoColumns("Code").Value)
        MinUnit = rs.rdoColumns("MinUnit").Value

        ' Dictionary.Add throws if two rows produce the same key. For example, code X with min
        ' unit 12 and code X1 with min unit 2 both give X12.
        Me.RefUnits.Add(TicketCode.Value & MinUnit, RefUnit.Value)
        rs.MoveNext()
      End While
    End If
    If rs IsNot Nothing Then rs.Close()

    Return bRet
  End Function

  Private Function GetAllCustomers() As List(Of GData.GContractCustomer)
    Dim sSQL As String
    Dim rs As GBasic.GMDBResultSet = Nothing
    Dim iNbr As Integer

    sSQL = "SELECT Code, Name, Nationality, CustomerType"
    sSQL = sSQL & " FROM ContractCustomer"
    sSQL = sSQL & " WHERE companyCode" & GGlobal.GICSI.Company.Code.VBtoSQLEgal
    ' Limits rows to the customer types listed in the configuration, and sorts them by name.
    sSQL = sSQL & GGlobal.LORVOTROConfig.CCTypeList.MakeSQLLimitEgal("CustomerType", "CustomerType_CompanyCode", False)
    sSQL = sSQL & " ORDER BY Name ASC"

    ' On failure, the result set is closed and Nothing is returned, which leaves the Customers
    ' cache unset.
    If Not GDataGDGlobal_definst.GD.ExecuteQueryWithResult(sSQL, rs, iNbr) Then
      If rs IsNot Nothing Then rs.Close()
      Return Nothing
    End If

    Dim arrCustomer As New List(Of GData.GContractCustomer)
    While Not rs.EOF
      Dim cust As New GData.GContractCustomer
      cust.Code.SQLToVB(rs.rdoColumns("Code").Value)
      cust.Nationality.SQLToVB(rs.rdoColumns("Nationality").Value)
      cust.Name.SQLToVB(rs.rdoColumns("Name").Value)
      cust.CustomerType.SQLToVB(rs.rdoColumns("CustomerType").Value)
      arrCustomer.Add(cust)
      rs.MoveNext()
    End While
    rs.Close()

    Return arrCustomer
  End Function

End Class
