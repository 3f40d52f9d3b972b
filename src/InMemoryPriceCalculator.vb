' Binds a GPriceCalculator to one price group and a new InMemoryDataProvider.
Option Explicit On
Option Strict On

Public Class InMemoryPriceCalculator
    Inherits GPriceCalculator

    Public Sub New(priceGroup As GData.GPriceGroup)
        MyBase.New(priceGroup, New InMemoryDataProvider())
    End Sub
End Class
