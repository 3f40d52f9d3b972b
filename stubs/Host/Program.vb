' The example host: does the part of the suite that loads the component.
' Host.exe COMMAND COMPANY [CASHIER], COMMAND one of list, config, autofollowup, autorecap.
Module Program

    Function Main(args As String()) As Integer
        Dim commands = {"list", "config", "autofollowup", "autorecap"}
        If args.Length < 2 OrElse Array.IndexOf(commands, args(0).ToLowerInvariant()) < 0 Then
            Console.Error.WriteLine("Host.exe list|config|autofollowup|autorecap COMPANY [CASHIER]")
            Return 2
        End If

        Dim component As New WelmeTec.GWelmeTec()
        Dim ok = component.Init(New GBasic.GBString(args(1)))
        If ok Then
            Select Case args(0).ToLowerInvariant()
                Case "list"
                    component.ShowSectorList()
                Case "config"
                    Dim cashier As New GData.GCashier()
                    cashier.CompanyCode.Value = args(1)
                    cashier.Code.Value = If(args.Length > 2, args(2), "")
                    component.ShowConfig(cashier)
                Case "autofollowup"
                    ok = component.RunAutoFollowUp()
                Case "autorecap"
                    ok = component.RunAutoRecap()
            End Select
        End If
        If Not ok Then Console.Error.WriteLine(GBasic.GB.Error.ToString())
        component.DisconnectDB()
        Return If(ok, 0, 1)
    End Function

End Module
