' Builds a consolidation Excel workbook that lists the company's contract customers, with
' per-period values copied from each customer's follow-up workbook. OpenConsolid makes sure a
' company template exists, building it once from the global model and stamping it with the company
' name, season label and period date ranges. It then copies that template over the consolidation
' file and opens the copy into xlsWrkB. FillCustomers needs that open workbook: it adds one row
' per customer and, when a follow-up workbook opens as the second workbook, reads it through wshTO
' before closing it. FillConsolid runs these steps in order and saves the result.
Option Strict Off
Option Explicit On

Imports GBasic
Imports GData
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility

Public Class GContractConsolid


    ''' <summary>
    ''' FillCustomers raises InitProgress once with the row count from the query, then raises
    ''' ChangeStatusEvent and ProgressEvent once per customer.
    ''' </summary>
    Public Event InitProgress(ByVal max As Single)
    Public Event ProgressEvent()
    Public Event ChangeStatusEvent(ByVal status As String)

    ''' <summary>
    ''' xlsWrkB holds the company template while it is being stamped, and the consolidation workbook
    ''' after that. wshTO is set only between a successful openTOSheet call and the close in
    ''' FillCustomers.
    ''' </summary>
    Private xlsWrkB As Excel.Workbook
    Private wshTO As Excel.Worksheet

    ''' <summary>
    ''' Dir returns an empty string when no file matches, so this is True only when the company
    ''' template file is present.
    ''' </summary>
    Public Function ExistCompanyModel() As Boolean
        ExistCompanyModel = Dir(GetCompanyModelPath) <> ""
    End Function

    Public Function ExistConsolid() As Boolean
        ExistConsolid = Dir(GetConsolidPath) <> ""
    End Function

    Private Function GetConsolidPath() As String
        GetConsolidPath = GetSavePath() & "\Consolid.xls"
    End Function

    Private Function GetCompanyModelPath() As String
        GetCompanyModelPath = GetModelPath() & "\ModelConsolid.xls"
    End Function

    Private Function GetGlobalModel() As String
        GetGlobalModel = GB.G7Path & "\DesignReport\ModelConsolid.xls"
    End Function

    ''' <summary>
    ''' Each step runs only if the one before it succeeded, and the workbook is saved only after
    ''' every customer row is filled.
    ''' </summary>
    Public Function FillConsolid(ByVal ShowExcel As Boolean) As Boolean
        FillConsolid = OpenConsolid(False)
        If FillConsolid Then
            FillConsolid = FillCustomers()
        End If
        If FillConsolid Then
            SaveWorkBook(xlsWrkB, ShowExcel)
        End If
    End Function

    Public Sub ShowConsolid()
        OpenWorkbook(xlsWrkB, True, GetConsolidPath)
    End Sub

    Private Function OpenConsolid(ByVal ShowExcel As Boolean) As Boolean
        Dim Period As GPeriod
        Dim i As Short
        Dim Columns As Integer
        Dim stamping As Boolean

        OpenConsolid = True

        On Error GoTo GestErr

        OpenExcel()

        ' The company template is built and stamped only when it is absent, so later runs reuse it
        ' as it is.
        If Not ExistCompanyModel() Then
            OpenConsolid = GB.MakeDirectory(GetModelPath())
            If OpenConsolid Then
                OpenConsolid = GB.CopyFile(GetGlobalModel(), GetCompanyModelPath, True)
                If OpenConsolid Then
                    ' While stamping is True, an error that jumps to GestErr leaves it set, so Fin
                    ' closes the template without saving and deletes it.
                    stamping = True
                    xlsWrkB = Nothing
                    xls.Application.Workbooks.Open(GetCompanyModelPath)
                    xlsWrkB = xls.Application.ActiveWorkbook
                    xlsWrkB.Worksheets(1).Range("companyName").value = GICSI.Company.Name.Value
                    xlsWrkB.Worksheets(1).Range("seasonLabel").value = GB.ActiveSeasonLabel
                    For Each Period In Proxy.Instance.Periods
                        ' A result of -1 means the period code was not found among periodCodes,
                        ' and that period gets no label.
                        i = FindCol(Period.PeriodType_Code.Value, xlsWrkB.Worksheets(1), "periodCodes")
                        If i <> -1 Then
                            With xlsWrkB.Worksheets(1).Range("periodLabels")
                                ' Subtracting .Column turns the sheet column i into a 1-based
                                ' index within periodLabels. For example, a range starting at
                                ' column 4 with the code found at column 6 gives cell 3, labelled
                                ' like "01/01 au 15/02".
                                .Cells(i - .Column + 1).value = VB6.Format(Day(Period.StartDate.Value), "00") & "/" & _
                                VB6.Format(Month(Period.StartDate.Value), "00") & " au " & _
                                VB6.Format(Day(Period.EndDate.Value), "00") & "/" & _
                                VB6.Format(Month(Period.EndDate.Value), "00")
                            End With
                        End If
                    Next Period
                    xlsWrkB.Save()
                    xlsWrkB.Close()
                    stamping = False
                End If
            End If
        End If
        If OpenConsolid Then
            ' Every run overwrites the consolidation file with a fresh copy of the company
            ' template, so anything filled earlier is discarded.
            OpenConsolid = GB.CopyFile(GetCompanyModelPath, GetConsolidPath, True)
        End If
        If OpenConsolid Then
            xls.Application.Workbooks.Open(GetConsolidPath)
            xlsWrkB = xls.Application.ActiveWorkbook
            If ShowExcel Then
                xlsWrkB.Application.Visible = True
                xlsWrkB.Application.ActiveWindow.WindowState = Excel.XlWindowState.xlMaximized
            End If
        End If

Fin:
        ' A company template whose stamping failed is closed and removed, so the next run builds
        ' it again.
        If stamping Then
            On Error Resume Next
            xlsWrkB.Close(False)
            Kill(GetCompanyModelPath)
        End If
        Exit Function

' Any error makes the function return False, and Resume Fin clears the error before the cleanup
' runs.
GestErr:
        OpenConsolid = False
        Resume Fin
    End Function

    Private Function FillCustomers() As Boolean
        Dim CCu As New GContractCustomer
        Dim BlockRule As GBlock
        Dim r As GBasic.GMDBResultSet
        Dim Sql As String
        Dim i, j, c As Integer
        Dim Cp As Boolean
        Dim L, k As Integer
        Dim m As Short
        Dim Ok As Boolean
        Dim h As Short
        Dim Pc As String
        Dim Str As New GBasic.GBString

        Sql = "SELECT Code, Name, Nationality"
        Sql = Sql & " FROM ContractCustomer"
        Sql = Sql & " WHERE companyCode" & GICSI.Company.Code.VBtoSQLEgal
        Sql = Sql & LORVOTROConfig.CCTypeList.MakeSQLLimitEgal("CustomerType", "CustomerType_CompanyCode", False)
        Sql = Sql & " ORDER BY Name ASC"
        ' i receives the row count, which is later used as the progress maximum.
        FillCustomers = GD.ExecuteQueryWithResult(Sql, r, i)
        If FillCustomers Then
            RaiseEvent InitProgress(i)
            Try
                Do While Not r.EOF
                    CCu.Code.SQLToVB(r.rdoColumns("Code").Value)
                    CCu.Nationality.SQLToVB(r.rdoColumns("Nationality").Value)
                    CCu.Name.SQLToVB(r.rdoColumns("Name").Value)
                    RaiseEvent ChangeStatusEvent(CCu.Name.Value)
                    RaiseEvent ProgressEvent()
                    Cp = GContractFollowup.ExistFollowUp(CCu.Code.Value)
                    ' A follow-up that fails to open is taken as missing.
                    If Cp Then Cp = openTOSheet(CCu.Code.Value)
                    ' Copying the template row and inserting it with xlDown pushes lastCustomer
                    ' one row down, so Offset(-1, 0) addresses the new copy. Customers therefore
                    ' appear in the query's name order, above the template row.
                    xlsWrkB.Worksheets(1).Range("lastCustomer").Copy()
                    xlsWrkB.Worksheets(1).Range("lastCustomer").Insert(Shift:=Excel.XlDirection.xlDown)
                    With xlsWrkB.Worksheets(1).Range("lastCustomer").Offset(-1, 0)
                        .Cells(2).value = CCu.Code.Value
                        .Cells(3).value = CCu.Nationality.Value
                        .Cells(5).value = CCu.Name.Value
                        If Cp Then
                            .Cells(1).value = "I"
                            .Cells(4).value = wshTO.Range("Rule").Value
                            ' For each matched period, the value at column L goes to the period's
                            ' cell and the value at column k to the cell beside it.
                            L = wshTO.Range("pax11").Column - 2
                            k = L + 1
                            ' c is the distance from the row's first column to the first column of
                            ' periodCodes, so c + h is the h-th period column inside the row. For
                            ' example, a row starting at column 1 with periodCodes starting at
                            ' column 7 gives c = 6, and h = 1 writes Cells(7).
                            c = CInt(xlsWrkB.Worksheets(1).Range("periodCodes").Column - .Column)
                            For h = 1 To xlsWrkB.Worksheets(1).Range("periodCodes").Columns.Count
                                Pc = CStr(CType(xlsWrkB.Worksheets(1).Range("periodCodes").Cells(h), Excel.Range).Value)
                                If Not String.IsNullOrEmpty(Pc) Then
                                    m = FindRow(Pc, wshTO, "periodCodes")
                                    If m <> -1 Then
                                        .Cells(c + h).value = CType(wshTO.Cells(m, L), Excel.Range).Value
                                        .Cells(c + h + 1).value = CType(wshTO.Cells(m, k), Excel.Range).Value
                                    End If
                                End If
                            Next h
                        End If
                    End With
                    If Cp Then
                        ' The follow-up was opened after the consolidation workbook, so it is
                        ' taken as Workbooks(2). It is closed without saving.
                        xls.Application.Workbooks(2).Close(False)
                        wshTO = Nothing
                    End If
                    r.MoveNext()
                Loop
            Finally
                ' Finally closes the result set even when an Excel call throws, and the exception
                ' still propagates.
                r.Close()
            End Try
            ' The template row is deleted only when the loop ends normally, leaving just the
            ' customer rows.
            xlsWrkB.Worksheets(1).Range("lastCustomer").EntireRow.Delete()
        End If
    End Function

    ''' <summary>
    ''' The follow-up file is looked for in the save path under the contract code. Any failure to
    ''' open it returns False.
    ''' </summary>
    Private Function openTOSheet(ByRef ContractCode As String) As Boolean
        On Error GoTo GestErr
        xls.Application.Workbooks.Open(GetSavePath() + "\" + ContractCode + ".xls")
        wshTO = xls.Application.Workbooks(2).Worksheets(1)
        openTOSheet = True
        Exit Function
GestErr:
        openTOSheet = False
    End Function

End Class
