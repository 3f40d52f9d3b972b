''' <summary>
''' Kinds of sector price group that SectorPriceGroup.Type can hold.
''' </summary>
Public Enum SectorPriceGroupTypeEnum
  PgRemisableIndiv
  PgRemisableGroup
  PgNetIndiv
  PgNetGroup
  PgOutContract
End Enum
