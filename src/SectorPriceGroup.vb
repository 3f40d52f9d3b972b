''' <summary>
''' Pairs a price group's company code and code with its sector price group type. The
''' GCodeAndCompany and GItem constructors both delegate to the string constructor, and the GItem
''' one passes Suffix as the company code.
''' </summary>
Public Class SectorPriceGroup
  Public CompanyCode As String
  Public Code As String

  Public Type As SectorPriceGroupTypeEnum

  Public Sub New()

  End Sub
  Public Sub New(ByVal CodeAndCompany As GBasic.GCodeAndCompany, ByVal Type As SectorPriceGroupTypeEnum)
    Me.New(CodeAndCompany.CompanyCode, CodeAndCompany.Code, Type)
  End Sub
  Public Sub New(ByVal Item As GBasic.GItem, ByVal Type As SectorPriceGroupTypeEnum)
    Me.New(Item.Suffix, Item.Code, Type)
  End Sub

  Public Sub New(ByVal CompanyCode As String, ByVal Code As String, ByVal Type As SectorPriceGroupTypeEnum)
    Me.CompanyCode = CompanyCode
    Me.Code = Code
    Me.Type = Type
  End Sub

End Class
