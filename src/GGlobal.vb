' Process-wide fields set up by GWelmeTec and read across the component, plus thin wrappers that
' write to one GTrace at four levels and report exceptions through GB's error object.
Imports GBasicCS

''' <summary>
''' This module holds state shared by the whole sector component: the database, message file,
''' configuration and the current GWelmeTec.
''' </summary>
Module GGlobal

  Public MDB As GBasic.GMDB

  Public MMessage As GBasic.GMMessage

  Public Config As GBasic.GConfig
  Public LORVOTROConfig As GGICConfig
  Public GICSI As GWelmeTec
  ''' <summary>
  ''' Becomes True only after every GWelmeTec.Init step succeeds; while it is False, each Init call
  ''' repeats them all.
  ''' </summary>
  Public InitOK As Boolean
  Private logFile As GTrace = New GTrace(TraceSourceEnum.TSE_WelmeTec)

  Public Sub LogError(msg As String)
    logFile.Print(TraceLevel.TL_Error, msg)
  End Sub

  Public Sub LogWarning(msg As String)
    logFile.Print(TraceLevel.TL_Warning, msg)
  End Sub

  Public Sub LogVerbose(msg As String)
    logFile.Print(TraceLevel.TL_Debug, msg)
  End Sub

  Public Sub LogInfo(msg As String)
    logFile.Print(TraceLevel.TL_Info, msg)
  End Sub

  Public Sub InitLog()
    logFile.DeleteTraceFile()
  End Sub

  Public Sub InitError(ex As Exception, type As Type, method As System.Reflection.MethodBase)
    InitError(ex, type, method, String.Empty)
  End Sub

  ''' <summary>
  ''' Location fields take the type and method names; the last two arguments are fixed.
  ''' </summary>
  Public Sub InitError(ex As Exception, type As Type, method As System.Reflection.MethodBase, info As String)
    GBasicGBGlobal_definst.GB.Error.InitWithString(ex.Message, GBasic.GDeclaration.EErrorLevel.EERRL_Error, type.Name, method.Name, info, ex.ToString(), 0, "")
  End Sub

End Module
