' Wraps Excel automation in three classes: one shared ExcelApplication that starts and quits a
' single Excel instance, ExcelWorkBook objects it returns from OpenWorkBook, and ExcelWorkSheet
' objects taken from a workbook by index. OpenApplication must run before OpenWorkBook, because
' _xls stays Nothing until then. Each wrapper only holds its Excel object and passes reads, writes
' and saves straight through, logging timings and cell writes with LogVerbose. FindRow and FindCol
' turn any failure, including no match, into -1.
Imports GBasic


Public Class ExcelApplication
    Implements System.IDisposable

    Private _xls As Excel.Application

    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' Filled on the first call to Instance. The private constructor means no other
    ''' ExcelApplication can be created.
    ''' </summary>
    Private Shared _instance As ExcelApplication = Nothing

    Private Sub New()
    End Sub

    Public Shared Function Instance() As ExcelApplication
        If _instance Is Nothing Then
            _instance = New ExcelApplication
        End If
        Return _instance
    End Function


    Public Function OpenWorkBook(path As String) As ExcelWorkBook
        ' The start time is taken before opening so the log shows how long the open took, as a
        ' TimeSpan.
        Dim dt As DateTime = DateTime.Now
        Dim xlsWrkB As Excel.Workbook = _xls.Application.Workbooks.Open(path)
        LogVerbose(String.Format("Open Sheet {0} ({1})", path, DateTime.Now - dt))
        Return New ExcelWorkBook(xlsWrkB)
    End Function

    Public Sub OpenApplication()
        ' A second call reuses the running Excel instead of starting another one.
        If _xls Is Nothing Then
            LogVerbose("Open Excel Application")
            _xls = New Excel.Application
        End If
    End Sub

    Public Sub QuitApplication()
        Try
            If _xls IsNot Nothing Then
                LogVerbose("Quit Excel Application")
                _xls.Application.Quit()
                _xls.Quit()
                For Each w As Excel.Workbook In _xls.Workbooks
                    _xls.Workbooks(1).Application.Quit()
                Next
                ' Dropping the reference and then waiting for finalizers lets the runtime release
                ' its COM references, so the Excel process can exit.
                _xls = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
            End If
        Catch ex As Exception
            ' A failed quit still drops the instance, so OpenApplication starts a new one.
            _xls = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The result is whether the CurVer registry path under HKEY_LOCAL_MACHINE could be read. On
    ''' failure, a GBasic error is also raised for the user.
    ''' </summary>
    Public Function IsExcelInstalled() As Boolean
        Dim gReg As New GRegistry()
        Dim s As String = ""
        gReg.Hkey = GBasic.GDeclaration.HKEY_REGISTRY.HKEY_LOCAL_MACHINE
        gReg.Path = "SOFTWARE\Classes\Excel.Application\CurVer"
        Dim key As String = ""
        Dim bOK As Boolean = gReg.ReadString(key, s)
        If Not bOK Then
            UpgradeSupport.GBasicGBGlobal_definst.GB.Error.InitWithString("Microsoft Excel doit être installé sur ce poste pour gérer les suivis", GBasic.GDeclaration.EErrorLevel.gsbl_Error, "", "", "", "", 0, "")
        End If
        Return bOK
    End Function

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Quits Excel at most once. Later calls only set the flag again.
        If Not Me.disposedValue Then
            QuitApplication()
        End If
        Me.disposedValue = True
    End Sub

    ' Ce code est ajouté par Visual Basic pour implémenter correctement le modèle pouvant être supprimé.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ne modifiez pas ce code. Placez le code de nettoyage dans Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class


Public Class ExcelWorkBook
    Private xlsWrkB As Excel.Workbook

    Public Sub New(xlsWrkB As Excel.Workbook)
        Me.xlsWrkB = xlsWrkB
    End Sub

    Public Function GetWorkSheet(index As Integer) As ExcelWorkSheet
        ' Excel's Worksheets collection is 1-based, so index 1 is the first sheet.
        Return New ExcelWorkSheet(DirectCast(xlsWrkB.Worksheets(index), Excel.Worksheet))
    End Function

    Public Sub Save(showExcel As Boolean)
        ' The workbook's window is unhidden before saving, whether or not Excel itself is then
        ' shown.
        xlsWrkB.Parent.Windows(xlsWrkB.Name).Visible = True
        If showExcel Then
            Show()
        End If
        Dim dt As DateTime = DateTime.Now
        xlsWrkB.Save()
        LogVerbose(String.Format("Save Sheet {0} ({1})", xlsWrkB.FullName, DateTime.Now - dt))
    End Sub

    Public Sub Print()
        ' PrintOut's first two arguments are the from and to pages, so only page 1 is printed.
        xlsWrkB.PrintOut(1, 1)
    End Sub

    Public Sub Show()
        xlsWrkB.Application.Visible = True
        xlsWrkB.Application.ActiveWindow.WindowState = Excel.XlWindowState.xlMaximized
    End Sub

    Public Sub Close()
        ' Errors while closing are ignored, so Close can be called on an already closed workbook.
        Try
            If xlsWrkB IsNot Nothing Then
                xlsWrkB.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub
End Class

Public Class ExcelWorkSheet
    Private _wrkSheet As Excel.Worksheet
    Private DEBUG_COLOR As Color = Color.FromArgb(0, 255, 0)

    Public Sub New(wrkSheet As Excel.Worksheet)
        Me._wrkSheet = wrkSheet
    End Sub

    Public Sub WriteCell(cellName As String, cellValue As Object)
        _wrkSheet.Range(cellName).Value = cellValue
        LogVerbose(String.Format("cell({0})= {1}", cellName, cellValue.ToString()))
    End Sub

    Public Sub WriteCell(row As Integer, col As Integer, cellValue As Object)
        ' Row and column are 1-based. For example, (2, 3) is cell C2.
        _wrkSheet.Cells(row, col) = cellValue
        LogVerbose(String.Format("cell({0},{1})= {2}", row, col, cellValue.ToString()))
    End Sub

    Public Function GetRange(name As String) As Excel.Range
        Return _wrkSheet.Range(name)
    End Function

    Public Function GetRange(row As Integer, column As Integer) As Excel.Range
        Return _wrkSheet.Cells(row, column)
    End Function

    Public Function FindRow(data As String, myRange As String) As Integer
        Try
            ' Searches cell values column by column, case-insensitively, and matches part of a
            ' cell, so "12" finds "2012". If nothing matches, Find returns Nothing, reading .Row
            ' throws, and -1 is returned.
            Return _wrkSheet.Range(myRange).Find(data, , Excel.XlFindLookIn.xlValues, Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByColumns, Excel.XlSearchDirection.xlNext, False, False).Row

        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Function FindRow(data As Object) As Integer
        Try
            ' Data is treated as an address, not searched for: "B7" gives 7.
            Return _wrkSheet.Range(data).Row

        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Function FindCol(data As Object, myRange As String) As Integer
        Try
            ' Uses the same partial, case-insensitive search as FindRow, but returns the column of
            ' the first hit.
            Return _wrkSheet.Range(myRange).Find(data, , Excel.XlFindLookIn.xlValues, Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByColumns, Excel.XlSearchDirection.xlNext, False, False).Column

        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Function FindCol(data As Object) As Integer
        Try
            ' For the address "B7" this gives 2.
            Return _wrkSheet.Range(data).Column

        Catch ex As Exception
            Return -1
        End Try
    End Function

End Class
