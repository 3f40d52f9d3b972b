' Stand-in for the suite's GInvoicing library: credit-note adjustments, written as rows of the
' suite's AdjustmentOperation table.
Imports GBasic

Namespace GInvoicing

    Public Class GIGlobal
        Private Shared ReadOnly [Shared] As New GGInvoicing()
        Public ReadOnly Property GI As GGInvoicing
            Get
                Return [Shared]
            End Get
        End Property
    End Class

    Public Class GGInvoicing
        Public Function Init(companyCode As GBString) As Boolean
            Return GB.SuiteDB() IsNot Nothing
        End Function
    End Class

    Public Class GField(Of T)
        Public Value As T
    End Class

    Public Class GAdjustmentOperation
        Public CompanyCode As New GField(Of String)
        Public ContractCustomerCode As New GField(Of String)
        Public CurrencyCode As New GField(Of String)
        Public Label As New GField(Of String)
        Public Reference As New GField(Of String)
        Public TaxCode As New GField(Of String)
        Public Amount As New GField(Of Double)
        Public TaxRate As New GField(Of Double)
        Public AccountingDate As New GField(Of Date)

        Public Function AddNew(withCommit As Boolean) As Boolean
            Dim db = GB.SuiteDB()
            Return db IsNot Nothing AndAlso db.ExecuteQuery("INSERT INTO AdjustmentOperation(CompanyCode,ContractCustomerCode,CurrencyCode,Label,Reference,TaxCode,Amount,TaxRate,AccountingDate) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8)",
                CompanyCode.Value, ContractCustomerCode.Value, CurrencyCode.Value, Label.Value, Reference.Value, TaxCode.Value, Amount.Value, TaxRate.Value, AccountingDate.Value.ToString("yyyy-MM-dd HH:mm:ss"))
        End Function
    End Class

End Namespace
