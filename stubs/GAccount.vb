' Stand-in for the suite's GAccount library: read access to the sale and order operations, which
' live in the suite's database.
Imports GBasic

Namespace GAccount

    Public Class GAGlobal
        Private Shared ReadOnly [Shared] As New GGAccount()
        Public ReadOnly Property GA As GGAccount
            Get
                Return [Shared]
            End Get
        End Property
    End Class

    Public Class GGAccount
        Public Function Init(companyCode As GBString) As Boolean
            Return GB.SuiteDB() IsNot Nothing
        End Function

        Public ReadOnly Property BaseType As Integer
            Get
                Return 0
            End Get
        End Property

        Public Function ExecuteQueryWithResultNoNbr(sql As String, ByRef rs As GMDBResultSet) As Boolean
            Dim db = GB.SuiteDB()
            Return db IsNot Nothing AndAlso db.ExecuteQueryWithResultNoNbr(sql, rs)
        End Function
    End Class

End Namespace
