' Binds a GPriceCalculator to one price group and a new FromDbDataProvider.
Option Explicit On
Option Strict On

Public Class FromDbPriceCalculator
    Inherits GPriceCalculator

    Public Sub New(priceGroup As GData.GPriceGroup)
        MyBase.New(priceGroup, New FromDbDataProvider())
    End Sub
End Class
