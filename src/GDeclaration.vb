' Declares the EGICSDomain enum, with explicit values 1 and 7, inside a class registered for COM
' under the given ProgId.
Imports WelmeTec.GGlobal
Imports GBasic
Imports GBasicCS
Imports GData
Imports GInvoicing

<System.Runtime.InteropServices.ProgId("GDeclaration_NET.GDeclaration")>
Public Class GDeclaration

    Enum EGICSDomain
        EGICSDfrmConfig = 1
        EGICSDContractRecap = 7
    End Enum

End Class
