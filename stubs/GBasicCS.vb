' Stand-in for the suite's GBasicCS library: trace files, one per trace source, under GPATH.
Imports System.IO

Namespace GBasicCS

    Public Enum TraceLevel
        TL_Error = 1
        TL_Warning = 2
        TL_Info = 3
        TL_Debug = 4
        TraceLevelWarning = TL_Warning
        TraceLevelInfo = TL_Info
    End Enum

    Public Enum TraceSourceEnum
        TSE_WelmeTec
        DebugLORVOTRO
    End Enum

    Public Class GTrace
        Private ReadOnly _source As TraceSourceEnum

        Public Sub New(source As TraceSourceEnum)
            _source = source
        End Sub

        Private ReadOnly Property FilePath As String
            Get
                Dim folder = Environment.GetEnvironmentVariable("GPATH")
                If String.IsNullOrEmpty(folder) Then folder = Path.GetTempPath()
                Return Path.Combine(folder, _source.ToString() & ".log")
            End Get
        End Property

        Public Sub Print(level As TraceLevel, message As String)
            Try
                File.AppendAllText(FilePath, String.Format("{0:yyyy-MM-dd HH:mm:ss} {1} {2}{3}", Now, level, message, Environment.NewLine))
            Catch ex As IOException
            End Try
        End Sub

        Public Sub DeleteTraceFile()
            If File.Exists(FilePath) Then File.Delete(FilePath)
        End Sub
    End Class

End Namespace
