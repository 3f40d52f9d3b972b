' Caches objects of type T by company and code. On the first request for a key, the subclass's
' Retrieve runs. Its result, even Nothing, is stored and returned on every later request for that
' key.
Imports GBasic

Friend MustInherit Class CodeAndCompanyProxy(Of T)
    Private _index As New Dictionary(Of String, T)

    Protected MustOverride Function Retrieve(companyCode As GBasic.GBString, code As GBasic.GBString) As T
    Public Function GetObject(companyCode As GBasic.GBString, code As GBasic.GBString) As T

        Dim index = GBasic.GGBasic.FormatId(companyCode, code)
        If Not _index.ContainsKey(index) Then
            Dim obj = Retrieve(companyCode, code)

            _index(index) = obj
        End If

        Return _index(index)
    End Function
End Class
