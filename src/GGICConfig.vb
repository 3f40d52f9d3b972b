' Holds one company's configuration: three sector groups, a tax, a calendar, contract customer
' types, an optional out-of-contract group, a public price group, a min-values flag and the sector
' price groups. Load reads the single Config row for the given company, then the GenericItem and
' ContractCustomerType rows, then resolves each stored code pair into a full object through the
' global GD. Save rewrites the same three tables by deleting the current company's rows and
' inserting fresh ones, and can run inside its own transaction. Load filters Config by the code
' passed in, while the helper loaders and Save use GICSI.Company.Code, so the two are expected to
' match. Every query goes through the shared MDB connection, which must already be open.
Imports WelmeTec.GGlobal
Imports GBasic
Imports GData

Class GGICConfig
  Public Sector1 As GGroup
  Public Sector2 As GGroup
  Public Sector3 As GGroup
  Public Tax As GTax
  Public Calendar As GCalendar
  Public CCTypeList As GCollectionGCodeAndCompany
  Public OutContractGroup As GGroup
  Public PublicPriceGroup As GPriceGroup
  Public IgnoreMinValues As GBBoolean
  ''' <summary>
  ''' Keyed by "CompanyCode-Code". LoadGenericItems fills it, and Save writes it back as GenericItem
  ''' rows whose ItemType is the enum name.
  ''' </summary>
  Public SectorPriceGroups As Dictionary(Of String, SectorPriceGroup)

  ''' <summary>
  ''' ItemType markers in GenericItem for the out contract group and public price group rows. On
  ''' load, a row whose ItemType is neither of these nor a SectorPriceGroupTypeEnum name is ignored.
  ''' </summary>
  Private Const OUT_CONTRACT_GROUP As String = "OutContractGroup"
  Private Const PUBLIC_PRICE_GROUP As String = "PublicPriceGroup"


  ''' <summary>
  ''' Returns True only when exactly one Config row matches; with zero or several rows the fields
  ''' stay untouched and the other loads are skipped. The three follow-up steps run in order because
  ''' LoadObjectAttributs resolves codes that the earlier steps filled. Their outcome does not
  ''' change the return value.
  ''' </summary>
  Public Function Load(CompanyCode As GBString) As Boolean
    Dim QUERY As String
    Dim result As GMDBResultSet = Nothing
    Dim resultCount As Long

    Load = False
    '
    QUERY = "SELECT " & GetFieldList()
    QUERY = QUERY & " FROM Config"
    QUERY = QUERY & " WHERE CompanyCode" & CompanyCode.VBtoSQLEgal()
    Load = MDB.ExecuteQueryWithResult(QUERY, result, resultCount) And resultCount = 1
    If Load Then
      InitWithResult(result)
    End If
    '
    If Load Then
      LoadGenericItems()
      LoadCCTypeList()
      LoadObjectAttributs()
    End If
  End Function

  ''' <summary>
  ''' Replaces each code-only object with the record GD finds for that object's own CompanyCode and
  ''' Code, passing the object itself as the target.
  ''' </summary>
  Public Sub LoadObjectAttributs()
    Dim GD As GGData

    GD = GDataGDGlobal_definst.GD

    GD.FindGroup(Sector1.CompanyCode, GD.GetGroupTypeCode(GData.GDeclaration.EGroupTypeCode.EGRPTSectorGroup), Sector1.Code, Sector1)
    GD.FindGroup(Sector2.CompanyCode, GD.GetGroupTypeCode(GData.GDeclaration.EGroupTypeCode.EGRPTSectorGroup), Sector2.Code, Sector2)
    GD.FindGroup(Sector3.CompanyCode, GD.GetGroupTypeCode(GData.GDeclaration.EGroupTypeCode.EGRPTSectorGroup), Sector3.Code, Sector3)

    ' When GenericItem held no public price group, the company's own price group is used instead.
    If String.IsNullOrEmpty(PublicPriceGroup.Code.Value) Then
      PublicPriceGroup.CompanyCode.Value = GICSI.Company.PriceGroup_CompanyCode.Value
      PublicPriceGroup.Code.Value = GICSI.Company.PriceGroup_Code.Value
    End If
    GD.FindPriceGroup(PublicPriceGroup.CompanyCode, PublicPriceGroup.Code, PublicPriceGroup)
    ' OutContractGroup stays Nothing unless a GenericItem row of that type was loaded, so it is
    ' looked up only when present.
    If OutContractGroup IsNot Nothing Then
      GD.FindGroup(OutContractGroup.CompanyCode, GD.GetGroupTypeCode(GData.GDeclaration.EGroupTypeCode.EGRPTContractGroup), OutContractGroup.Code, OutContractGroup)
    End If

    GD.FindCalendar(Calendar.CompanyCode, Calendar.Code, GData.GDeclaration.ECalendarType.ECLDTCashier, Calendar)
    GD.FindTax(Tax.CompanyCode, Tax.Code, Tax)

  End Sub

  ''' <summary>
  ''' When GCommit is True, a transaction is begun here and ended with the final result; when it is
  ''' False, the caller owns any transaction. Each step runs only if every earlier step succeeded,
  ''' so the first failure skips the rest.
  ''' </summary>
  Public Function Save(GCommit As Boolean) As Boolean
    Dim QUERY As String

    Save = True
    '
    If GCommit Then
      Save = MDB.BeginTransaction()
    End If
    '
    QUERY = "DELETE FROM Config WHERE CompanyCode" & GICSI.Company.Code.VBtoSQLEgal()
    If Save Then
      Save = MDB.ExecuteQuery(QUERY)
    End If
    '
    If Save Then
      QUERY = "INSERT INTO Config(CompanyCode,Sector1_CompanyCode,Sector1_Code,Sector2_CompanyCode"
      QUERY = QUERY & ",Sector2_Code,Sector3_CompanyCode,Sector3_Code,Tax_CompanyCode,Tax_Code"
      QUERY = QUERY & ",Calendar_CompanyCode,Calendar_Code,IgnoreMinValues)"
      QUERY = QUERY & "VALUES (" & GICSI.Company.Code.VBtoSQL()
      QUERY = QUERY & "," & Sector1.CompanyCode.VBtoSQL()
      QUERY = QUERY & "," & Sector1.Code.VBtoSQL()
      QUERY = QUERY & "," & Sector2.CompanyCode.VBtoSQL()
      QUERY = QUERY & "," & Sector2.Code.VBtoSQL()
      QUERY = QUERY & "," & Sector3.CompanyCode.VBtoSQL()
      QUERY = QUERY & "," & Sector3.Code.VBtoSQL()
      QUERY = QUERY & "," & Tax.CompanyCode.VBtoSQL()
      QUERY = QUERY & "," & Tax.Code.VBtoSQL()
      QUERY = QUERY & "," & Calendar.CompanyCode.VBtoSQL()
      QUERY = QUERY & "," & Calendar.Code.VBtoSQL()
      QUERY = QUERY & "," & IgnoreMinValues.VBtoSQL(MDB.BaseType)
      QUERY = QUERY & ")"
      Save = MDB.ExecuteQuery(QUERY)
    End If
    ' Save generic items
    If Save Then
      ' All of the company's GenericItem rows go before the sector price groups, the out contract
      ' group and the public price group are written back.
      QUERY = "DELETE FROM GenericItem WHERE CompanyCode" & GICSI.Company.Code.VBtoSQLEgal()
      Save = MDB.ExecuteQuery(QUERY)
    End If
    ' Save Sector price group
    If Save Then
      For Each priceGroup In SectorPriceGroups.Values
        ' Type.ToString() writes the enum name, which LoadGenericItems later recognises with
        ' Enum.IsDefined and parses back.
        Save = AddNewGenericItem(priceGroup.CompanyCode, priceGroup.Code, priceGroup.Type.ToString())
        If Not Save Then
          Exit For
        End If
      Next
    End If
    ' add OUT contract group
    If Save AndAlso OutContractGroup IsNot Nothing Then
      Save = AddNewGenericItem(OutContractGroup.CompanyCode.Value, OutContractGroup.Code.Value, OUT_CONTRACT_GROUP)
    End If
    ' Add Public price group
    If Save Then
      Save = AddNewGenericItem(PublicPriceGroup.CompanyCode.Value, PublicPriceGroup.Code.Value, PUBLIC_PRICE_GROUP)
    End If

    ' Save customer contract type
    If Save Then
      QUERY = "DELETE FROM ContractCustomerType WHERE CompanyCode" & GICSI.Company.Code.VBtoSQLEgal()
      If Save Then
        Save = MDB.ExecuteQuery(QUERY)
      End If
    End If
    If Save Then
      ' Each customer type becomes one row under the current company's code.
      For Each cctype As GCodeAndCompany In CCTypeList
        Save = AddNewContractCustomerType(cctype)
        If Not Save Then Exit For
      Next
    End If

    If GCommit Then
      MDB.EndTransaction(Save)
    End If
  End Function

  ''' <summary>
  ''' Builds one GenericItem INSERT, turning each value into SQL text with GBString.VBtoSQL.
  ''' </summary>
  Private Function AddNewGenericItem(CompanyCode As String, Code As String, ItemType As String) As Boolean
    Dim QUERY As String

    QUERY = "INSERT INTO GenericItem(CompanyCode,Code,ItemType)"
    QUERY &= "VALUES (" & New GBString(CompanyCode).VBtoSQL()
    QUERY &= "," & New GBString(Code).VBtoSQL()
    QUERY &= "," & New GBString(ItemType).VBtoSQL()
    QUERY &= ")"

    AddNewGenericItem = MDB.ExecuteQuery(QUERY)
  End Function

  ''' <summary>
  ''' The owning CompanyCode column is always the current company; cctype supplies only the
  ''' InfoListItem pair.
  ''' </summary>
  Private Function AddNewContractCustomerType(cctype As GCodeAndCompany) As Boolean
    Dim QUERY As String

    QUERY = "INSERT INTO ContractCustomerType(CompanyCode,InfoListItem_CompanyCode,InfoListItem_Code)"
    QUERY &= "VALUES (" & GICSI.Company.Code.VBtoSQL()
    QUERY &= "," & New GBString(cctype.CompanyCode).VBtoSQL()
    QUERY &= "," & New GBString(cctype.Code).VBtoSQL()
    QUERY &= ")"

    AddNewContractCustomerType = MDB.ExecuteQuery(QUERY)
  End Function

  ''' <summary>
  ''' Each row is sorted by its ItemType. A SectorPriceGroupTypeEnum name adds a SectorPriceGroup,
  ''' while the two marker names replace OutContractGroup or PublicPriceGroup, so with several such
  ''' rows the last one read wins. If the query fails, the dictionary stays empty and the other two
  ''' fields keep their values.
  ''' </summary>
  Private Sub LoadGenericItems()
    Dim QUERY As String
    Dim resultcount As Long
    Dim result As GMDBResultSet = Nothing

    QUERY = "SELECT CompanyCode, Code, ItemType"
    QUERY &= " FROM GenericItem"
    QUERY &= " WHERE CompanyCode" & GICSI.Company.Code.VBtoSQLEgal()

    ' A second Load into the same instance starts from an empty dictionary.
    SectorPriceGroups.Clear()
    If MDB.ExecuteQueryWithResult(QUERY, result, resultcount) Then
      While Not result.EOF
        ' Trim removes surrounding spaces, so the text can compare exactly with the case-sensitive
        ' enum names and with the constants.
        Dim itemType As String = Trim(result.rdoColumns("ItemType").Value)
        If [Enum].IsDefined(GetType(SectorPriceGroupTypeEnum), itemType) Then
          Dim priceGroup As New SectorPriceGroup()
          priceGroup.Code = Trim(result.rdoColumns("Code").Value)
          priceGroup.CompanyCode = Trim(result.rdoColumns("CompanyCode").Value)
          priceGroup.Type = [Enum].Parse(GetType(SectorPriceGroupTypeEnum), itemType)
          ' Key is CompanyCode-Code, for example "01-ABC". Dictionary.Add throws on a duplicate
          ' key.
          SectorPriceGroups.Add(String.Concat(priceGroup.CompanyCode, "-", priceGroup.Code), priceGroup)
        ElseIf itemType = OUT_CONTRACT_GROUP Then
          ' A new object replaces any earlier one; only its codes are set here, and
          ' LoadObjectAttributs fills in the rest.
          OutContractGroup = New GGroup
          OutContractGroup.CompanyCode.SQLToVB(result.rdoColumns("CompanyCode"))
          OutContractGroup.Code.SQLToVB(result.rdoColumns("Code"))
        ElseIf itemType = PUBLIC_PRICE_GROUP Then
          PublicPriceGroup = New GPriceGroup
          PublicPriceGroup.CompanyCode.SQLToVB(result.rdoColumns("CompanyCode"))
          PublicPriceGroup.Code.SQLToVB(result.rdoColumns("Code"))
        End If
        result.MoveNext()
      End While
    End If

  End Sub

  ''' <summary>
  ''' CCTypeList is replaced even when the query fails, leaving it empty. A row is kept only if GD
  ''' finds it in the system customer contract type info list; rows that are not found are dropped
  ''' and so vanish from the table on the next Save. item serves only as the lookup target, and
  ''' entries are keyed "CompanyCode-Code".
  ''' </summary>
  Private Sub LoadCCTypeList()
    Dim QUERY As String
    Dim result As GMDBResultSet = Nothing
    Dim itemCount As Long

    Dim item As New GInfoListItem()
    CCTypeList = New GCollectionGCodeAndCompany()

    QUERY = "SELECT InfoListItem_CompanyCode, InfoListItem_Code"
    QUERY &= " FROM ContractCustomerType"
    QUERY &= " WHERE CompanyCode" & GICSI.Company.Code.VBtoSQLEgal()

    If MDB.ExecuteQueryWithResult(QUERY, result, itemCount) Then
      While Not result.EOF
        Dim codeAndCompany As New GCodeAndCompany()
        codeAndCompany.Code = Trim(result.rdoColumns("InfoListItem_Code").Value)
        codeAndCompany.CompanyCode = Trim(result.rdoColumns("InfoListItem_CompanyCode").Value)
        If GDataGDGlobal_definst.GD.FindInfoListItem(New GBString(codeAndCompany.CompanyCode), New GBString(GDataGDGlobal_definst.GD.GetSystemInfoList(GData.GDeclaration.EInfoListType.EINFTCustomerContractType).Code), New GBString(codeAndCompany.Code), item) Then
          CCTypeList.Add(codeAndCompany, Trim(codeAndCompany.CompanyCode) & "-" & Trim(codeAndCompany.Code), Nothing, Nothing)
        End If
        result.MoveNext()
      End While
    End If

  End Sub

  ''' <summary>
  ''' Selects CompanyCode and then the column names that InitWithResult reads back by name.
  ''' </summary>
  Private Function GetFieldList() As String
    Return "CompanyCode,Sector1_CompanyCode,Sector1_Code,Sector2_CompanyCode,Sector2_Code,Sector3_CompanyCode,Sector3_Code,Tax_CompanyCode,Tax_Code,Calendar_CompanyCode,Calendar_Code,IgnoreMinValues"
  End Function

  ''' <summary>
  ''' Copies only code pairs and the flag from the current row; the full objects come later from
  ''' LoadObjectAttributs.
  ''' </summary>
  Private Sub InitWithResult(result As GMDBResultSet)

    Sector1.CompanyCode.SQLToVB(result.rdoColumns("Sector1_CompanyCode").Value)
    Sector1.Code.SQLToVB(result.rdoColumns("Sector1_Code").Value)
    Sector2.CompanyCode.SQLToVB(result.rdoColumns("Sector2_CompanyCode").Value)
    Sector2.Code.SQLToVB(result.rdoColumns("Sector2_Code").Value)
    Sector3.CompanyCode.SQLToVB(result.rdoColumns("Sector3_CompanyCode").Value)
    Sector3.Code.SQLToVB(result.rdoColumns("Sector3_Code").Value)
    Tax.CompanyCode.SQLToVB(result.rdoColumns("Tax_CompanyCode").Value)
    Tax.Code.SQLToVB(result.rdoColumns("Tax_Code").Value)
    Calendar.CompanyCode.SQLToVB(result.rdoColumns("Calendar_CompanyCode").Value)
    Calendar.Code.SQLToVB(result.rdoColumns("Calendar_Code").Value)
    IgnoreMinValues.SQLToVB(result.rdoColumns("IgnoreMinValues").Value)
  End Sub

  ''' <summary>
  ''' Every member except OutContractGroup is non-Nothing after construction, and Load,
  ''' LoadObjectAttributs and Save dereference them without checks. An OutContractGroup of Nothing
  ''' means none is configured.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    Sector1 = New GGroup()
    Sector2 = New GGroup()
    Sector3 = New GGroup()
    Tax = New GTax()
    Calendar = New GCalendar()
    CCTypeList = New GCollectionGCodeAndCompany()
    OutContractGroup = Nothing
    PublicPriceGroup = New GPriceGroup()
    IgnoreMinValues = New GBBoolean()
    SectorPriceGroups = New Dictionary(Of String, SectorPriceGroup)
  End Sub

End Class
