''' <summary>
''' Caches objects of type T by code value alone, calling the subclass's Retrieve once per code and
''' reusing the stored result; a Nothing code returns Nothing with no lookup.
''' </summary>
Friend MustInherit Class CodeProxy(Of T)
    Private ReadOnly _index As New Dictionary(Of String, T)


    Protected MustOverride Function Retrieve(code As GBasic.GBString) As T
    Public Function GetObject(code As GBasic.GBString) As T
        If code Is Nothing Then Return Nothing

        If Not _index.ContainsKey(code.Value) Then
            Dim obj = Retrieve(code)

            _index(code.Value) = obj
        End If

        Return _index(code.Value)
    End Function
End Class
