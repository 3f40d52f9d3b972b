''' <summary>
''' Holds one eagerly created global object per library, including the GData global that Proxy uses
''' to run its queries.
''' </summary>
Friend Module UpgradeSupport

  Friend GBasicGBGlobal_definst As New GBasic.GBGlobal
  Friend GDataGDGlobal_definst As New GData.GDGlobal
  Friend GAccountGAGlobal_definst As New GAccount.GAGlobal
  Friend GInvoicingGIGlobal_definst As New GInvoicing.GIGlobal
  Friend GUIGUIGlobal_definst As New GUI.GUIGlobal
  Friend GSafeGSGlobal_definst As New GSafe.GSGlobal
End Module
