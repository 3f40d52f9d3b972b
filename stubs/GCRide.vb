' Stand-in for the suite's GCRide library: the unit kinds (Unit.RefUnit in the suite's data).
Namespace GCRide
    Public Enum EUnit
        UnitArticle = 0
        UnitDay = 1
        UnitHour = 2
        UnitWeek = 3
        UnitMonth = 4
    End Enum
End Namespace
