Imports System.IO
Imports GData
Imports GBasic.GBApplication
Imports GBasic
Imports GBasicCS.GGlobal
Imports Excel = Microsoft.Office.Interop.Excel
Imports GCore

''' <summary>
''' The events are raised from FillCustomers, so a listener must be attached to the same instance
''' that calls FillRecap.
''' </summary>
Public Class GContractRecap

    '*****************************************************
    'Events
    '*****************************************************
    Public Event InitProgress(ByVal max As Single)
    ''' <summary>
    ''' Raised once per customer, before that customer's rows are written; InitProgress has already
    ''' announced the customer count as the maximum.
    ''' </summary>
    Public Event ProgressEvent()
    ''' <summary>
    ''' Carries the name of the customer about to be processed and is raised just before
    ''' ProgressEvent.
    ''' </summary>
    Public Event ChangeStatusEvent(ByVal status As String)


    ''' <summary>
    ''' Written as the Reference of every adjustment operation that MakeAdjustements creates.
    ''' </summary>
    Private Const ADJREF As String = "REM"

    'Recap
    'Fill Input and Summary Sheet Range
    Private Const CELL_COMPANY_NAME As String = "companyName"
    ''' <summary>
    ''' These two named cells sit on the first sheet of the company model and are written once, when
    ''' OpenRecapWorkBook creates that model; the address cell gets post code and town joined by a
    ''' space.
    ''' </summary>
    Private Const CELL_COMPANY_ADDRESS As String = "companyAddress"

    ''' <summary>
    ''' Each per-period sheet has a header_* row whose cells in columns 5 to 31 hold period keys,
    ''' and a last_* template row; customer rows are inserted just above the template, which
    ''' FillCustomers deletes at the end together with the row under the header.
    ''' </summary>
    Private Const RANGE_HEADER_QUANTITY As String = "header_quantity"
    Private Const RANGE_LAST_QUANTITY As String = "last_quantity"

    ''' <summary>
    ''' The _contractual and _remisable pairs play the same role on the sheets that hold the
    ''' contractual and remisable subsets.
    ''' </summary>
    Private Const RANGE_HEADER_QUANTITY_CONTRACTUAL As String = "header_quantity_contractual"
    Private Const RANGE_LAST_QUANTITY_CONTRACTUAL As String = "last_quantity_contractual"

    Private Const RANGE_HEADER_QUANTITY_REMISABLE As String = "header_quantity_remisable"
    Private Const RANGE_LAST_QUANTITY_REMISABLE As String = "last_quantity_remisable"

    Private Const RANGE_HEADER_DAY As String = "header_day"
    Private Const RANGE_LAST_DAY As String = "last_day"

    Private Const RANGE_HEADER_DAY_CONTRACTUAL As String = "header_day_contractual"
    Private Const RANGE_LAST_DAY_CONTRACTUAL As String = "last_day_contractual"

    Private Const RANGE_HEADER_DAY_REMISABLE As String = "header_day_remisable"
    Private Const RANGE_LAST_DAY_REMISABLE As String = "last_day_remisable"

    Private Const RANGE_HEADER_AMOUNT As String = "header_amount"
    Private Const RANGE_LAST_AMOUNT As String = "last_amount"
    ''' <summary>
    ''' Footer row that receives, for each period column, the RemiseTotal summed over all customers,
    ''' once the customer loop has ended.
    ''' </summary>
    Private Const RANGE_FOOTER_DISCOUNT As String = "footer_discount"
    ''' <summary>
    ''' Footer row carried over cell by cell from the previous recap by FillReportFoot, because each
    ''' run replaces the recap with the model and would otherwise lose it.
    ''' </summary>
    Private Const RANGE_FOOTER_PERSIST_TURNOVER As String = "footer_persist_turnover"

    Private Const RANGE_HEADER_AMOUNT_CONTRACTUAL As String = "header_amount_contractual"
    Private Const RANGE_LAST_AMOUNT_CONTRACTUAL As String = "last_amount_contractual"
    Private Const RANGE_FOOTER_DISCOUNT_CONTRACTUAL As String = "footer_discount_contractual"
    Private Const RANGE_FOOTER_PERSIST_TURNOVER_CONTRACTUAL As String = "footer_persist_turnover_contractual"

    Private Const RANGE_HEADER_AMOUNT_REMISABLE As String = "header_amount_remisable"
    Private Const RANGE_LAST_AMOUNT_REMISABLE As String = "last_amount_remisable"
    Private Const RANGE_FOOTER_DISCOUNT_REMISABLE As String = "footer_discount_remisable"
    Private Const RANGE_FOOTER_PERSIST_TURNOVER_REMISABLE As String = "footer_persist_turnover_remisable"

    ''' <summary>
    ''' The two summary sheets have no per-period columns: their rows hold totals read from the
    ''' follow-up's Total row.
    ''' </summary>
    Private Const RANGE_HEADER_SUMMARY As String = "header_summary"
    Private Const RANGE_LAST_SUMMARY As String = "last_summary"

    Private Const RANGE_HEADER_DETAILED_SUMMARY As String = "header_detailed_summary"
    Private Const RANGE_LAST_DETAILED_SUMMARY As String = "last_detailed_summary"

    ''' <summary>
    ''' Message and error numbers in the contract-recap domain, passed to Error_Renamed.Init and
    ''' MMessage.FindMessage; their values follow their declaration order.
    ''' </summary>
    Private Enum EContractRecap
        ETaxNotFoundInConfig
        EErrOpenFile
        EErrFillReportFoot
        EAdjLabel
    End Enum

    ''' <summary>
    ''' One-based sheet indexes passed to GetWorkSheet, so the sheet order in the recap model must
    ''' match these values.
    ''' </summary>
    Private Enum WorksheetsEnum
        QuantiteBrut = 1
        JourneeBrut = 2
        CaBrut = 3
        ResumeSimple = 4
        ResumeDetail = 5
        QuantiteContractuel = 6
        JourneeContractuel = 7
        CaContractuel = 8
        QuantiteRemisable = 9
        JourneeRemisable = 10
        CaRemisable = 11
    End Enum

    ''' <summary>
    ''' Columns 5 to 31, 27 columns in all, are scanned on every per-period sheet; columns 1 to 4 of
    ''' each customer row hold name, code, nationality and customer type.
    ''' </summary>
    Private Const FIRST_HEADER_COLUMN As Integer = 5
    ''' <summary>
    ''' FIRST_HEADER_COLUMN is also added to ColumnEnum values when the detailed summary cells are
    ''' written, so changing it moves those cells too.
    ''' </summary>
    Private Const LAST_HEADER_COLUMN As Integer = 31

    ''' <summary>
    ''' Runs a full rebuild. In automatic mode it runs only for the current season; otherwise it
    ''' opens Excel, resets the recap from the model, fills every customer, then saves. With
    ''' showExcel the workbook stays open for the user, otherwise it is closed. Returns False on any
    ''' exception once InitError has recorded it. Otherwise it returns True, also when FillCustomers
    ''' found no customer list, because that result is not checked.
    ''' </summary>
    Friend Function FillRecap(ByVal showExcel As Boolean, ByVal modeAuto As Boolean) As Boolean
        Dim wrkRecap As ExcelWorkBook = Nothing
        Try
            ' Start time for the elapsed duration logged at the end.
            Dim t0 = DateTime.Now

            LogInfo(New String("="c, 30))
            LogInfo("Start Fill Recap" & IIf(modeAuto, " (auto)", ""))
            LogInfo(New String("="c, 30))

            ' The season check comes before Excel is opened, so a refused automatic run leaves the
            ' recap files untouched.
            If modeAuto AndAlso Not GB.IsSeasonCurrent Then
                LogWarning("La mise à jour n'est possible que pour la saison courante.")
                Return False
            End If

            ' The application must be open before OpenRecapWorkBook, which already reads the
            ' backup through Excel.
            ExcelApplication.Instance.OpenApplication()
            wrkRecap = OpenRecapWorkBook()

            ' An exception from here reaches the Catch below, where the half-filled workbook is
            ' closed without saving; the recap file on disk then holds the plain model copy, and
            ' any earlier content remains only in the backup file.
            FillCustomers(wrkRecap)

            wrkRecap.Save(showExcel)
            ' When Excel is shown the workbook is left open, so the user closes it.
            If Not showExcel Then
                wrkRecap.Close()
            End If

            ' DateTime subtraction yields a TimeSpan, logged in its default format, e.g.
            ' 00:01:12.5000000 for a run of 72.5 seconds.
            LogInfo(String.Format("== End Fill Recap ({0})", DateTime.Now - t0))
            Return True
        Catch ex As Exception
            GGlobal.InitError(ex, Me.GetType(), System.Reflection.MethodBase.GetCurrentMethod())
            ' The recap is closed unsaved.
            If wrkRecap IsNot Nothing Then wrkRecap.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the persisted turnover footer of the three amount sheets from the previous recap's
    ''' backup into the new recap, cell by cell over the backup range's rows and columns. It runs
    ''' after OpenRecapWorkBook has made the backup and before customers are inserted. The backup
    ''' workbook is closed on both paths. Errors are reported as EErrFillReportFoot at exclamation
    ''' level and give False; OpenRecapWorkBook does not check that result, so filling goes on with
    ''' the model's footer.
    ''' </summary>
    Private Function FillReportFoot(ByVal recapWorkBook As ExcelWorkBook) As Boolean
        Dim recapBkp As ExcelWorkBook = Nothing
        Try
            ' RecapBackupPath holds the previous run's recap, copied there by OpenRecapWorkBook
            ' just before the model overwrote the recap.
            recapBkp = ExcelApplication.Instance.OpenWorkBook(PathToolkit.Instance.RecapBackupPath)

            ' Raw amount sheet first, then the contractual and remisable sheets; each needs the
            ' same range name in the backup and in the new recap.
            Dim backupPersistTurnover As Excel.Range = recapBkp.GetWorkSheet(WorksheetsEnum.CaBrut).GetRange(RANGE_FOOTER_PERSIST_TURNOVER)
            ' The bounds come from the backup range, and Cells(i, j) is relative to the target
            ' range's top-left cell, so both ranges are expected to have the same shape.
            Dim nbRowsPersistTurnover As Integer = backupPersistTurnover.Cells.Rows.Count
            Dim nbColsPersistTurnover As Integer = backupPersistTurnover.Cells.Columns.Count
            For i As Integer = 1 To nbRowsPersistTurnover
                For j As Integer = 1 To nbColsPersistTurnover
                    ' The target range is looked up again for every cell; the contractual and
                    ' remisable blocks below repeat this pattern.
                    recapWorkBook.GetWorkSheet(WorksheetsEnum.CaBrut).GetRange(RANGE_FOOTER_PERSIST_TURNOVER).Cells(i, j) = backupPersistTurnover.Cells(i, j)
                Next
            Next

            backupPersistTurnover = recapBkp.GetWorkSheet(WorksheetsEnum.CaContractuel).GetRange(RANGE_FOOTER_PERSIST_TURNOVER_CONTRACTUAL)
            nbRowsPersistTurnover = backupPersistTurnover.Cells.Rows.Count
            nbColsPersistTurnover = backupPersistTurnover.Cells.Columns.Count
            For i As Integer = 1 To nbRowsPersistTurnover
                For j As Integer = 1 To nbColsPersistTurnover
                    recapWorkBook.GetWorkSheet(WorksheetsEnum.CaContractuel).GetRange(RANGE_FOOTER_PERSIST_TURNOVER_CONTRACTUAL).Cells(i, j) = backupPersistTurnover.Cells(i, j)
                Next
            Next

            backupPersistTurnover = recapBkp.GetWorkSheet(WorksheetsEnum.CaRemisable).GetRange(RANGE_FOOTER_PERSIST_TURNOVER_REMISABLE)
            nbRowsPersistTurnover = backupPersistTurnover.Cells.Rows.Count
            nbColsPersistTurnover = backupPersistTurnover.Cells.Columns.Count
            For i As Integer = 1 To nbRowsPersistTurnover
                For j As Integer = 1 To nbColsPersistTurnover
                    recapWorkBook.GetWorkSheet(WorksheetsEnum.CaRemisable).GetRange(RANGE_FOOTER_PERSIST_TURNOVER_REMISABLE).Cells(i, j) = backupPersistTurnover.Cells(i, j)
                Next
            Next

            recapBkp.Close()
            Return True
        Catch ex As Exception
            ' Inside a Catch, Visual Basic sets Err from the caught exception, so Err.Description
            ' and Err.Number carry its message and code into the error record.
            GICSI.Error_Renamed.Init(MMessage, GDeclaration.EGICSDomain.EGICSDContractRecap, EContractRecap.EErrFillReportFoot, EErrorLevel.exclamation, "GContractRecap", "FillReportFoot", "", Err.Description, Err.Number, "")
            ' Closing here keeps the backup workbook from staying open in the shared Excel
            ' instance after a failure.
            If recapBkp IsNot Nothing Then recapBkp.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Remplit la recap de tous les clients (Utilise le Reader ou le classeur TO)
    ''' </summary>
    ''' <param name="wrkRecap"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FillCustomers(ByVal wrkRecap As ExcelWorkBook) As Boolean
        ' Keyed by the header text of a period column on the raw amount sheet; each value sums
        ' RemiseTotal over customers with a follow-up, e.g. 120 and 80 under the same key give
        ' 200.
        Dim totalPeriodDiscounts = New Dictionary(Of String, Double)
        ' Without a customer list the method returns before any row or footer is written.
        Dim customers = Proxy.Instance.Customers
        If customers Is Nothing Then Return False

        ' The setting read here chooses between the follow-up reader (True, also the initial
        ' value) and opening each customer's follow-up workbook.
        Dim useReader As Boolean = True
        GGlobal.Config.ReadBoolean("ContractRecap", "UseReader", True, useReader)

        ' Raised once with the customer count; ProgressEvent then fires once per customer, so
        ' progress reaches that maximum when the loop ends.
        RaiseEvent InitProgress(customers.Count)
        For Each Cc As GContractCustomer In customers
            Dim t0 = DateTime.Now

            LogVerbose(New String("-"c, 20))
            LogVerbose(String.Format("Start Customer {0}", Cc.Code.Value))
            LogVerbose(New String("-"c, 20))

            RaiseEvent ChangeStatusEvent(Cc.Name.Value)
            RaiseEvent ProgressEvent()

            ' Both branches write the same rows on all eleven sheets and add to the same discount
            ' dictionary; they differ only in where the follow-up values are read from.
            If useReader Then
                FillCustomer(Cc, wrkRecap, totalPeriodDiscounts)

            Else
                Dim wbCustomer As ExcelWorkBook = Nothing
                Dim wshTO As ExcelWorkSheet = Nothing
                ' Without a follow-up, wshTO stays Nothing and the customer still gets rows
                ' holding only the four identity columns.
                If GContractFollowup.ExistFollowUp(Cc.Code.Value) Then
                    ' The individual follow-up workbook path is derived from the customer code.
                    wbCustomer = ExcelApplication.Instance.OpenWorkBook(PathToolkit.Instance.GetIndivPath(Cc.Code.Value))
                    ' Only the first sheet of the individual workbook is read.
                    wshTO = wbCustomer.GetWorkSheet(1)
                End If

                Try
                    ' The follow-up workbook is still open during this call, so wshTO can be read
                    ' throughout.
                    FillCustomer(Cc, wrkRecap, wshTO, totalPeriodDiscounts)
                Finally
                    ' The individual workbook is closed before the next customer is processed, so
                    ' only one follow-up workbook is open at a time, also when FillCustomer fails.
                    If wbCustomer IsNot Nothing Then
                        wbCustomer.Close()
                        wbCustomer = Nothing
                    End If
                End Try
            End If

            ' Unlike the verbose start banner, this line with the customer's elapsed time is
            ' logged at info level.
            LogInfo(String.Format("-- End Customer {0} ({1})", Cc.Code.Value, (DateTime.Now - t0).ToString))
        Next

        ' The discount footers are written only here, after every customer has added to
        ' totalPeriodDiscounts. Each amount sheet is matched on its own header text, so a period
        ' appears on a footer only when that sheet's header uses the same key as the raw amount
        ' sheet; other columns get 0.
        Dim recapAmountSheet As ExcelWorkSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.CaBrut)
        recapAmountSheet.FindRow(RANGE_FOOTER_DISCOUNT)

        Dim wrkFootDiscount = recapAmountSheet.GetRange(RANGE_FOOTER_DISCOUNT)

        ' On a one-row range Cells(i) indexes along the row, so i picks the same column in header
        ' and footer when both ranges start in the same column.
        For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
            Dim tmpHeaderPeriod As String = recapAmountSheet.GetRange(RANGE_HEADER_AMOUNT).Cells(i).Value
            ' A period that no customer contributed to gets 0 rather than whatever the model held.
            If totalPeriodDiscounts.ContainsKey(tmpHeaderPeriod) Then
                wrkFootDiscount.Cells(i) = totalPeriodDiscounts.Item(tmpHeaderPeriod)
            Else
                wrkFootDiscount.Cells(i) = 0
            End If
        Next

        wrkFootDiscount = Nothing

        ' Same footer fill for the contractual amount sheet, using the totals taken from the raw
        ' amount sheet.
        recapAmountSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.CaContractuel)
        recapAmountSheet.FindRow(RANGE_FOOTER_DISCOUNT_CONTRACTUAL)

        Dim wrkFootDiscountContract = recapAmountSheet.GetRange(RANGE_FOOTER_DISCOUNT_CONTRACTUAL)

        For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
            Dim tmpHeaderPeriod As String = recapAmountSheet.GetRange(RANGE_HEADER_AMOUNT_CONTRACTUAL).Cells(i).Value
            If totalPeriodDiscounts.ContainsKey(tmpHeaderPeriod) Then
                wrkFootDiscountContract.Cells(i) = totalPeriodDiscounts.Item(tmpHeaderPeriod)
            Else
                wrkFootDiscountContract.Cells(i) = 0
            End If
        Next

        wrkFootDiscountContract = Nothing

        ' Same footer fill for the remisable amount sheet.
        recapAmountSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.CaRemisable)
        recapAmountSheet.FindRow(RANGE_FOOTER_DISCOUNT_REMISABLE)

        Dim wrkFootDiscountRemisable = recapAmountSheet.GetRange(RANGE_FOOTER_DISCOUNT_REMISABLE)

        For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
            Dim tmpHeaderPeriod As String = recapAmountSheet.GetRange(RANGE_HEADER_AMOUNT_REMISABLE).Cells(i).Value
            If totalPeriodDiscounts.ContainsKey(tmpHeaderPeriod) Then
                wrkFootDiscountRemisable.Cells(i) = totalPeriodDiscounts.Item(tmpHeaderPeriod)
            Else
                wrkFootDiscountRemisable.Cells(i) = 0
            End If
        Next

        wrkFootDiscountRemisable = Nothing

        'Suppression lignes vides
        wrkRecap.GetWorkSheet(WorksheetsEnum.QuantiteBrut).GetRange(RANGE_LAST_QUANTITY).EntireRow.Delete()
        ' For each of the eleven sheets the template row goes first, then the row directly under
        ' the header. Customers are inserted above the template, so when the model has a row
        ' between header and template, that row is still directly under the header and is removed
        ' here.
        wrkRecap.GetWorkSheet(WorksheetsEnum.QuantiteBrut).GetRange(RANGE_HEADER_QUANTITY).Offset(1, 0).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.JourneeBrut).GetRange(RANGE_LAST_DAY).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.JourneeBrut).GetRange(RANGE_HEADER_DAY).Offset(1, 0).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.CaBrut).GetRange(RANGE_LAST_AMOUNT).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.CaBrut).GetRange(RANGE_HEADER_AMOUNT).Offset(1, 0).EntireRow.Delete()

        ' The summary sheets are cleaned the same way, then the contractual and remisable sheets.
        wrkRecap.GetWorkSheet(WorksheetsEnum.ResumeSimple).GetRange(RANGE_LAST_SUMMARY).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.ResumeSimple).GetRange(RANGE_HEADER_SUMMARY).Offset(1, 0).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.ResumeDetail).GetRange(RANGE_LAST_DETAILED_SUMMARY).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.ResumeDetail).GetRange(RANGE_HEADER_DETAILED_SUMMARY).Offset(1, 0).EntireRow.Delete()

        wrkRecap.GetWorkSheet(WorksheetsEnum.QuantiteContractuel).GetRange(RANGE_LAST_QUANTITY_CONTRACTUAL).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.QuantiteContractuel).GetRange(RANGE_HEADER_QUANTITY_CONTRACTUAL).Offset(1, 0).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.JourneeContractuel).GetRange(RANGE_LAST_DAY_CONTRACTUAL).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.JourneeContractuel).GetRange(RANGE_HEADER_DAY_CONTRACTUAL).Offset(1, 0).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.CaContractuel).GetRange(RANGE_LAST_AMOUNT_CONTRACTUAL).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.CaContractuel).GetRange(RANGE_HEADER_AMOUNT_CONTRACTUAL).Offset(1, 0).EntireRow.Delete()

        wrkRecap.GetWorkSheet(WorksheetsEnum.QuantiteRemisable).GetRange(RANGE_LAST_QUANTITY_REMISABLE).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.QuantiteRemisable).GetRange(RANGE_HEADER_QUANTITY_REMISABLE).Offset(1, 0).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.JourneeRemisable).GetRange(RANGE_LAST_DAY_REMISABLE).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.JourneeRemisable).GetRange(RANGE_HEADER_DAY_REMISABLE).Offset(1, 0).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.CaRemisable).GetRange(RANGE_LAST_AMOUNT_REMISABLE).EntireRow.Delete()
        wrkRecap.GetWorkSheet(WorksheetsEnum.CaRemisable).GetRange(RANGE_HEADER_AMOUNT_REMISABLE).Offset(1, 0).EntireRow.Delete()

        Return True
    End Function

    ''' <summary>
    ''' Adds this customer's row to each of the eleven sheets, reading values through a
    ''' GContractFollowupReader opened on the customer when a follow-up exists. Each section copies
    ''' the template row above itself, writes the four identity cells, then fills period columns or
    ''' summary cells when there is a follow-up. Only the raw amount section adds to the ByRef
    ''' discount dictionary. Exceptions are not caught here and end the whole run in FillRecap.
    ''' </summary>
    Private Function FillCustomer(ByVal Cc As GContractCustomer, ByVal wrkRecap As ExcelWorkBook, ByRef totalPeriodDiscounts As Dictionary(Of String, Double)) As Boolean
        ' Checked here rather than passed in, so this overload decides on its own whether a reader
        ' is opened.
        Dim existFollowup = GContractFollowup.ExistFollowUp(Cc.Code.Value)

        Dim reader As GContractFollowupReader = Nothing

        ' reader stays Nothing without a follow-up; every use below is guarded by the same
        ' existFollowup flag.
        If existFollowup Then
            reader = New GContractFollowupReader
            reader.Open(Cc)
        End If

        'QuantiteBrut
        Dim recapSheet As ExcelWorkSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.QuantiteBrut)
        ' Copy puts the template row on the clipboard, and Insert with xlDown inserts the copied
        ' cells in its place and pushes the template one row down; the named range moves with it,
        ' so Offset(-1, 0) is the new row. Customers thus appear in processing order, the first at
        ' the top.
        recapSheet.GetRange(RANGE_LAST_QUANTITY).Copy()
        recapSheet.GetRange(RANGE_LAST_QUANTITY).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRange = recapSheet.GetRange(RANGE_LAST_QUANTITY).Offset(-1, 0)
        ' Columns 1 to 4 are written for every customer, with or without a follow-up, so all
        ' customers appear on every sheet.
        recapSheetRange.Cells(1).value = Cc.Name.Value
        recapSheetRange.Cells(2).value = Cc.Code.Value
        recapSheetRange.Cells(3).value = Cc.Nationality.Value
        recapSheetRange.Cells(4).value = Cc.CustomerType.Value
        If existFollowup Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                ' The header text of a period column is the key into the follow-up and must match
                ' a RowEnum member name exactly, since IsDefined and Parse on a string compare
                ' names case-sensitively; other headers leave the copied template cell as it was.
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_QUANTITY).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    ' Raw quantity for that period, straight from the reader.
                    recapSheetRange.Cells(i) = reader.Read(CodePeriod, GContractFollowup.ColumnEnum.QuantiteTotalBrut)
                End If
            Next
        End If
        recapSheetRange = Nothing

        'QuantiteContractuel
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.QuantiteContractuel)
        recapSheet.GetRange(RANGE_LAST_QUANTITY_CONTRACTUAL).Copy()
        recapSheet.GetRange(RANGE_LAST_QUANTITY_CONTRACTUAL).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeContractual = recapSheet.GetRange(RANGE_LAST_QUANTITY_CONTRACTUAL).Offset(-1, 0)
        recapSheetRangeContractual.Cells(1).value = Cc.Name.Value
        recapSheetRangeContractual.Cells(2).value = Cc.Code.Value
        recapSheetRangeContractual.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeContractual.Cells(4).value = Cc.CustomerType.Value
        If existFollowup Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_QUANTITY_CONTRACTUAL).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    ' Contractual quantity sums RemisableIndiv, RemisableGroup and NonRemisable;
                    ' e.g. 10, 5 and 3 give 18.
                    Dim countSubset As Double = 0
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.QuantiteTotalRemisableIndiv)
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.QuantiteTotalRemisableGroup)
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.QuantiteTotalNonRemisable)
                    recapSheetRangeContractual.Cells(i) = countSubset
                End If
            Next
        End If
        recapSheetRangeContractual = Nothing

        'QuantiteRemisable
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.QuantiteRemisable)
        recapSheet.GetRange(RANGE_LAST_QUANTITY_REMISABLE).Copy()
        recapSheet.GetRange(RANGE_LAST_QUANTITY_REMISABLE).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeRemisable = recapSheet.GetRange(RANGE_LAST_QUANTITY_REMISABLE).Offset(-1, 0)
        recapSheetRangeRemisable.Cells(1).value = Cc.Name.Value
        recapSheetRangeRemisable.Cells(2).value = Cc.Code.Value
        recapSheetRangeRemisable.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeRemisable.Cells(4).value = Cc.CustomerType.Value
        If existFollowup Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_QUANTITY_REMISABLE).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    ' The remisable sheet sums only the two Remisable columns, so the same example
                    ' gives 15.
                    Dim countSubset As Double = 0
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.QuantiteTotalRemisableIndiv)
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.QuantiteTotalRemisableGroup)
                    recapSheetRangeRemisable.Cells(i) = countSubset
                End If
            Next
        End If
        recapSheetRangeRemisable = Nothing

        'JourneeBrut
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.JourneeBrut)
        ' The day sheets follow the quantity pattern with the follow-up's Journee columns.
        recapSheet.GetRange(RANGE_LAST_DAY).Copy()
        recapSheet.GetRange(RANGE_LAST_DAY).Insert(Excel.XlDirection.xlDown)

        recapSheetRange = recapSheet.GetRange(RANGE_LAST_DAY).Offset(-1, 0)
        recapSheetRange.Cells(1).value = Cc.Name.Value
        recapSheetRange.Cells(2).value = Cc.Code.Value
        recapSheetRange.Cells(3).value = Cc.Nationality.Value
        recapSheetRange.Cells(4).value = Cc.CustomerType.Value
        If existFollowup Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_DAY).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    recapSheetRange.Cells(i) = reader.Read(CodePeriod, GContractFollowup.ColumnEnum.JourneeTotalBrut)
                End If
            Next
        End If
        recapSheetRange = Nothing

        'JourneeContractuel
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.JourneeContractuel)
        recapSheet.GetRange(RANGE_LAST_DAY_CONTRACTUAL).Copy()
        recapSheet.GetRange(RANGE_LAST_DAY_CONTRACTUAL).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeContractualDay = recapSheet.GetRange(RANGE_LAST_DAY_CONTRACTUAL).Offset(-1, 0)
        recapSheetRangeContractualDay.Cells(1).value = Cc.Name.Value
        recapSheetRangeContractualDay.Cells(2).value = Cc.Code.Value
        recapSheetRangeContractualDay.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeContractualDay.Cells(4).value = Cc.CustomerType.Value
        If existFollowup Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_DAY_CONTRACTUAL).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    Dim countSubset As Double = 0
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.JourneeTotalRemisableIndiv)
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.JourneeTotalRemisableGroup)
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.JourneeTotalNonRemisable)
                    recapSheetRangeContractualDay.Cells(i) = countSubset
                End If
            Next
        End If
        recapSheetRangeContractualDay = Nothing

        'JourneeRemisable
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.JourneeRemisable)
        recapSheet.GetRange(RANGE_LAST_DAY_REMISABLE).Copy()
        recapSheet.GetRange(RANGE_LAST_DAY_REMISABLE).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeRemisableDay = recapSheet.GetRange(RANGE_LAST_DAY_REMISABLE).Offset(-1, 0)
        recapSheetRangeRemisableDay.Cells(1).value = Cc.Name.Value
        recapSheetRangeRemisableDay.Cells(2).value = Cc.Code.Value
        recapSheetRangeRemisableDay.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeRemisableDay.Cells(4).value = Cc.CustomerType.Value
        If existFollowup Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_DAY_REMISABLE).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    Dim countSubset As Double = 0
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.JourneeTotalRemisableIndiv)
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.JourneeTotalRemisableGroup)
                    recapSheetRangeRemisableDay.Cells(i) = countSubset
                End If
            Next
        End If
        recapSheetRangeRemisableDay = Nothing

        'MontantBrut
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.CaBrut)
        recapSheet.GetRange(RANGE_LAST_AMOUNT).Copy()
        recapSheet.GetRange(RANGE_LAST_AMOUNT).Insert(Excel.XlDirection.xlDown)

        ' This raw amount section is the only place that adds to totalPeriodDiscounts, which
        ' FillCustomers later writes into the footers of all three amount sheets.
        Dim recapSheetRangeAmount = recapSheet.GetRange(RANGE_LAST_AMOUNT).Offset(-1, 0)
        recapSheetRangeAmount.Cells(1).value = Cc.Name.Value
        recapSheetRangeAmount.Cells(2).value = Cc.Code.Value
        recapSheetRangeAmount.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeAmount.Cells(4).value = Cc.CustomerType.Value
        If existFollowup Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_AMOUNT).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    recapSheetRangeAmount.Cells(i) = reader.Read(CodePeriod, GContractFollowup.ColumnEnum.MontantTotalBrut)

                    ' The period's RemiseTotal is added under the header key across customers;
                    ' customers without a follow-up add nothing.
                    Dim remise As Double = reader.Read(CodePeriod, GContractFollowup.ColumnEnum.RemiseTotal)
                    If totalPeriodDiscounts.ContainsKey(tmpHeaderPeriod) Then
                        totalPeriodDiscounts(tmpHeaderPeriod) += remise
                    Else
                        totalPeriodDiscounts.Add(tmpHeaderPeriod, remise)
                    End If
                End If
            Next
            ' Count is the number of cells in the one-row range, so Count - 1 is its next-to-last
            ' cell; e.g. a 34-cell row gets the customer's Total RemiseTotal in cell 33.
            recapSheetRangeAmount.Cells(recapSheetRangeAmount.Count - 1) = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.RemiseTotal)
        End If
        recapSheetRangeAmount = Nothing

        'MontantContractuel
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.CaContractuel)
        recapSheet.GetRange(RANGE_LAST_AMOUNT_CONTRACTUAL).Copy()
        recapSheet.GetRange(RANGE_LAST_AMOUNT_CONTRACTUAL).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeAmountContractual = recapSheet.GetRange(RANGE_LAST_AMOUNT_CONTRACTUAL).Offset(-1, 0)
        recapSheetRangeAmountContractual.Cells(1).value = Cc.Name.Value
        recapSheetRangeAmountContractual.Cells(2).value = Cc.Code.Value
        recapSheetRangeAmountContractual.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeAmountContractual.Cells(4).value = Cc.CustomerType.Value
        If existFollowup Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_AMOUNT_CONTRACTUAL).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    Dim countSubset As Double = 0
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.MontantTotalRemisableIndiv)
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.MontantTotalRemisableGroup)
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.MontantTotalNonRemisable)
                    recapSheetRangeAmountContractual.Cells(i) = countSubset

                End If
            Next
            ' The contractual and remisable amount rows get the same Total RemiseTotal in their
            ' next-to-last cell, but add nothing to the period dictionary.
            recapSheetRangeAmountContractual.Cells(recapSheetRangeAmountContractual.Count - 1) = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.RemiseTotal)
        End If
        recapSheetRangeAmountContractual = Nothing

        'MontantRemisable
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.CaRemisable)
        recapSheet.GetRange(RANGE_LAST_AMOUNT_REMISABLE).Copy()
        recapSheet.GetRange(RANGE_LAST_AMOUNT_REMISABLE).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeAmountRemisable = recapSheet.GetRange(RANGE_LAST_AMOUNT_REMISABLE).Offset(-1, 0)
        recapSheetRangeAmountRemisable.Cells(1).value = Cc.Name.Value
        recapSheetRangeAmountRemisable.Cells(2).value = Cc.Code.Value
        recapSheetRangeAmountRemisable.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeAmountRemisable.Cells(4).value = Cc.CustomerType.Value
        If existFollowup Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_AMOUNT_REMISABLE).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    Dim countSubset As Double = 0
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.MontantTotalRemisableIndiv)
                    countSubset += reader.Read(CodePeriod, GContractFollowup.ColumnEnum.MontantTotalRemisableGroup)
                    recapSheetRangeAmountRemisable.Cells(i) = countSubset

                End If
            Next
            recapSheetRangeAmountRemisable.Cells(recapSheetRangeAmountRemisable.Count - 1) = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.RemiseTotal)
        End If
        recapSheetRangeAmountRemisable = Nothing

        'ResumeSimple
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.ResumeSimple)
        recapSheet.GetRange(RANGE_LAST_SUMMARY).Copy()
        recapSheet.GetRange(RANGE_LAST_SUMMARY).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeSummary = recapSheet.GetRange(RANGE_LAST_SUMMARY).Offset(-1, 0)
        recapSheetRangeSummary.Cells(1).value = Cc.Name.Value
        recapSheetRangeSummary.Cells(2).value = Cc.Code.Value
        recapSheetRangeSummary.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeSummary.Cells(4).value = Cc.CustomerType.Value
        If existFollowup Then

            ' Cells 5 to 7 take the Total row's raw quantity, days and amount; cells 8, 12 and 16
            ' keep what the template row holds.
            recapSheetRangeSummary.Cells(5).value = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.QuantiteTotalBrut)
            recapSheetRangeSummary.Cells(6).value = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.JourneeTotalBrut)
            recapSheetRangeSummary.Cells(7).value = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantTotalBrut)

            ' Cells 9 to 11 each sum the individual and group Remisable amounts of one column
            ' family (Station, Vallee, TroisVallees); CDbl makes the addition numeric.
            Dim montantStation As Double = CDbl(reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantStationRemisableIndiv)) + CDbl(reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantStationRemisableGroup))
            recapSheetRangeSummary.Cells(9).value = montantStation
            Dim montantVallee As Double = CDbl(reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantValleeRemisableIndiv)) + CDbl(reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantValleeRemisableGroup))
            recapSheetRangeSummary.Cells(10).value = montantVallee
            Dim montantTroisVallees As Double = CDbl(reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantTroisValleesRemisableIndiv)) + CDbl(reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantTroisValleesRemisableGroup))
            recapSheetRangeSummary.Cells(11).value = montantTroisVallees

            'Remise
            recapSheetRangeSummary.Cells(13).value = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.RemiseStationTotal)
            ' Cells 13 to 15 hold the Total row discounts; MakeAdjustements reads worksheet column
            ' 13 of this sheet as the amount to adjust.
            recapSheetRangeSummary.Cells(14).value = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.RemiseValleeTotal)
            recapSheetRangeSummary.Cells(15).value = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.RemiseTroisValleesTotal)

            ' Reference amount and net reference amount from the Total row.
            recapSheetRangeSummary.Cells(17).value = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.ReferenceMontant)
            recapSheetRangeSummary.Cells(18).value = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.ReferenceMontantNet)

        End If
        recapSheetRangeSummary = Nothing

        'ResumeDetail
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.ResumeDetail)
        recapSheet.GetRange(RANGE_LAST_DETAILED_SUMMARY).Copy()
        recapSheet.GetRange(RANGE_LAST_DETAILED_SUMMARY).Insert(Excel.XlDirection.xlDown)

        ' The detailed summary starts with the same identity cells and the same three totals as
        ' the simple summary.
        Dim recapSheetRangeDetailSummary = recapSheet.GetRange(RANGE_LAST_DETAILED_SUMMARY).Offset(-1, 0)
        recapSheetRangeDetailSummary.Cells(1).value = Cc.Name.Value
        recapSheetRangeDetailSummary.Cells(2).value = Cc.Code.Value
        recapSheetRangeDetailSummary.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeDetailSummary.Cells(4).value = Cc.CustomerType.Value
        If existFollowup Then
            recapSheetRangeDetailSummary.Cells(5).value = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.QuantiteTotalBrut)
            recapSheetRangeDetailSummary.Cells(6).value = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.JourneeTotalBrut)
            recapSheetRangeDetailSummary.Cells(7).value = reader.Read(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantTotalBrut)
            ' Walks ColumnEnum from MontantStationBrut to QuantiteTotalNonContractuel and writes
            ' each value to the cell at its enum value plus 5; e.g. a member worth 3 lands in cell
            ' 8. A For over an enum steps the underlying integer by one, so every integer between
            ' the two members is read, and reordering ColumnEnum moves these cells.
            For column As GContractFollowup.ColumnEnum = GContractFollowup.ColumnEnum.MontantStationBrut To GContractFollowup.ColumnEnum.QuantiteTotalNonContractuel
                recapSheetRangeDetailSummary.Cells(column + FIRST_HEADER_COLUMN).value = reader.Read(GContractFollowup.RowEnum.Total, column)
            Next

        End If
        recapSheetRangeDetailSummary = Nothing

        ' Disposed only after the last section, so one reader serves all eleven sheets for this
        ' customer.
        If reader IsNot Nothing Then reader.Dispose()

    End Function


    ''' <summary>
    ''' Writes the same rows and cells as the reader overload, but reads every value from wshTO, the
    ''' first sheet of the customer's follow-up workbook, which FillCustomers opens and closes
    ''' around this call. When wshTO is Nothing only the identity columns are written.
    ''' </summary>
    Private Function FillCustomer(ByVal Cc As GContractCustomer, ByVal wrkRecap As ExcelWorkBook, ByVal wshTO As ExcelWorkSheet, ByRef totalPeriodDiscounts As Dictionary(Of String, Double)) As Boolean
        Dim existTO As Boolean = wshTO IsNot Nothing

        'QuantiteBrut
        Dim recapSheet As ExcelWorkSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.QuantiteBrut)
        recapSheet.GetRange(RANGE_LAST_QUANTITY).Copy()
        recapSheet.GetRange(RANGE_LAST_QUANTITY).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRange = recapSheet.GetRange(RANGE_LAST_QUANTITY).Offset(-1, 0)
        recapSheetRange.Cells(1).value = Cc.Name.Value
        recapSheetRange.Cells(2).value = Cc.Code.Value
        recapSheetRange.Cells(3).value = Cc.Nationality.Value
        recapSheetRange.Cells(4).value = Cc.CustomerType.Value
        ' existTO plays the role that existFollowup plays in the reader overload.
        If existTO Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_QUANTITY).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    ' The RowEnum value parsed from the header is the row number in the follow-up
                    ' sheet, and the ColumnEnum value is the column number.
                    recapSheetRange.Cells(i) = wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.QuantiteTotalBrut)
                End If
            Next
        End If
        recapSheetRange = Nothing

        'QuantiteContractuel
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.QuantiteContractuel)
        recapSheet.GetRange(RANGE_LAST_QUANTITY_CONTRACTUAL).Copy()
        recapSheet.GetRange(RANGE_LAST_QUANTITY_CONTRACTUAL).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeContractual = recapSheet.GetRange(RANGE_LAST_QUANTITY_CONTRACTUAL).Offset(-1, 0)
        recapSheetRangeContractual.Cells(1).value = Cc.Name.Value
        recapSheetRangeContractual.Cells(2).value = Cc.Code.Value
        recapSheetRangeContractual.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeContractual.Cells(4).value = Cc.CustomerType.Value
        If existTO Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_QUANTITY_CONTRACTUAL).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    Dim countSubset As Double = 0
                    ' CDbl of an empty cell's Value, which is Nothing, gives 0, so a blank
                    ' follow-up cell counts as zero; a cell holding text that is not a number
                    ' raises an InvalidCastException that ends the whole run.
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.QuantiteTotalRemisableIndiv).Value)
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.QuantiteTotalRemisableGroup).Value)
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.QuantiteTotalNonRemisable).Value)
                    recapSheetRangeContractual.Cells(i) = countSubset
                End If
            Next
        End If
        recapSheetRangeContractual = Nothing

        'QuantiteRemisable
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.QuantiteRemisable)
        recapSheet.GetRange(RANGE_LAST_QUANTITY_REMISABLE).Copy()
        recapSheet.GetRange(RANGE_LAST_QUANTITY_REMISABLE).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeRemisable = recapSheet.GetRange(RANGE_LAST_QUANTITY_REMISABLE).Offset(-1, 0)
        recapSheetRangeRemisable.Cells(1).value = Cc.Name.Value
        recapSheetRangeRemisable.Cells(2).value = Cc.Code.Value
        recapSheetRangeRemisable.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeRemisable.Cells(4).value = Cc.CustomerType.Value
        If existTO Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_QUANTITY_REMISABLE).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    Dim countSubset As Double = 0
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.QuantiteTotalRemisableIndiv).Value)
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.QuantiteTotalRemisableGroup).Value)
                    recapSheetRangeRemisable.Cells(i) = countSubset
                End If
            Next
        End If
        recapSheetRangeRemisable = Nothing

        'JourneeBrut
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.JourneeBrut)
        recapSheet.GetRange(RANGE_LAST_DAY).Copy()
        recapSheet.GetRange(RANGE_LAST_DAY).Insert(Excel.XlDirection.xlDown)

        recapSheetRange = recapSheet.GetRange(RANGE_LAST_DAY).Offset(-1, 0)
        recapSheetRange.Cells(1).value = Cc.Name.Value
        recapSheetRange.Cells(2).value = Cc.Code.Value
        recapSheetRange.Cells(3).value = Cc.Nationality.Value
        recapSheetRange.Cells(4).value = Cc.CustomerType.Value
        If existTO Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_DAY).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    recapSheetRange.Cells(i) = wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.JourneeTotalBrut)
                End If
            Next
        End If
        recapSheetRange = Nothing

        'JourneeContractuel
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.JourneeContractuel)
        recapSheet.GetRange(RANGE_LAST_DAY_CONTRACTUAL).Copy()
        recapSheet.GetRange(RANGE_LAST_DAY_CONTRACTUAL).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeContractualDay = recapSheet.GetRange(RANGE_LAST_DAY_CONTRACTUAL).Offset(-1, 0)
        recapSheetRangeContractualDay.Cells(1).value = Cc.Name.Value
        recapSheetRangeContractualDay.Cells(2).value = Cc.Code.Value
        recapSheetRangeContractualDay.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeContractualDay.Cells(4).value = Cc.CustomerType.Value
        If existTO Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_DAY_CONTRACTUAL).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    Dim countSubset As Double = 0
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.JourneeTotalRemisableIndiv).Value)
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.JourneeTotalRemisableGroup).Value)
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.JourneeTotalNonRemisable).Value)
                    recapSheetRangeContractualDay.Cells(i) = countSubset
                End If
            Next
        End If
        recapSheetRangeContractualDay = Nothing

        'JourneeRemisable
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.JourneeRemisable)
        recapSheet.GetRange(RANGE_LAST_DAY_REMISABLE).Copy()
        recapSheet.GetRange(RANGE_LAST_DAY_REMISABLE).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeRemisableDay = recapSheet.GetRange(RANGE_LAST_DAY_REMISABLE).Offset(-1, 0)
        recapSheetRangeRemisableDay.Cells(1).value = Cc.Name.Value
        recapSheetRangeRemisableDay.Cells(2).value = Cc.Code.Value
        recapSheetRangeRemisableDay.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeRemisableDay.Cells(4).value = Cc.CustomerType.Value
        If existTO Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_DAY_REMISABLE).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    Dim countSubset As Double = 0
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.JourneeTotalRemisableIndiv).Value)
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.JourneeTotalRemisableGroup).Value)
                    recapSheetRangeRemisableDay.Cells(i) = countSubset
                End If
            Next
        End If
        recapSheetRangeRemisableDay = Nothing

        'MontantBrut
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.CaBrut)
        recapSheet.GetRange(RANGE_LAST_AMOUNT).Copy()
        recapSheet.GetRange(RANGE_LAST_AMOUNT).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeAmount = recapSheet.GetRange(RANGE_LAST_AMOUNT).Offset(-1, 0)
        recapSheetRangeAmount.Cells(1).value = Cc.Name.Value
        recapSheetRangeAmount.Cells(2).value = Cc.Code.Value
        recapSheetRangeAmount.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeAmount.Cells(4).value = Cc.CustomerType.Value
        If existTO Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_AMOUNT).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    recapSheetRangeAmount.Cells(i) = wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.MontantTotalBrut)

                    ' RemiseTotal is the discount that is summed per period into
                    ' totalPeriodDiscounts, as in the reader variant.
                    Dim remise As Double = wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.RemiseTotal).Value
                    If totalPeriodDiscounts.ContainsKey(tmpHeaderPeriod) Then
                        totalPeriodDiscounts(tmpHeaderPeriod) += remise
                    Else
                        ' Indexer assignment adds a missing key, so this branch does what Add does
                        ' in the reader overload.
                        totalPeriodDiscounts(tmpHeaderPeriod) = remise
                    End If
                End If
            Next
            ' The Total row's RemiseTotal is written at Count - 1, as in the reader variant.
            recapSheetRangeAmount.Cells(recapSheetRangeAmount.Count - 1) = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.RemiseTotal)
        End If
        recapSheetRangeAmount = Nothing

        'MontantContractuel
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.CaContractuel)
        recapSheet.GetRange(RANGE_LAST_AMOUNT_CONTRACTUAL).Copy()
        recapSheet.GetRange(RANGE_LAST_AMOUNT_CONTRACTUAL).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeAmountContractual = recapSheet.GetRange(RANGE_LAST_AMOUNT_CONTRACTUAL).Offset(-1, 0)
        recapSheetRangeAmountContractual.Cells(1).value = Cc.Name.Value
        recapSheetRangeAmountContractual.Cells(2).value = Cc.Code.Value
        recapSheetRangeAmountContractual.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeAmountContractual.Cells(4).value = Cc.CustomerType.Value
        If existTO Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_AMOUNT_CONTRACTUAL).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    Dim countSubset As Double = 0
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.MontantTotalRemisableIndiv).Value)
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.MontantTotalRemisableGroup).Value)
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.MontantTotalNonRemisable).Value)
                    recapSheetRangeAmountContractual.Cells(i) = countSubset

                End If
            Next
            recapSheetRangeAmountContractual.Cells(recapSheetRangeAmountContractual.Count - 1) = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.RemiseTotal)
        End If
        recapSheetRangeAmountContractual = Nothing

        'MontantRemisable
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.CaRemisable)
        recapSheet.GetRange(RANGE_LAST_AMOUNT_REMISABLE).Copy()
        recapSheet.GetRange(RANGE_LAST_AMOUNT_REMISABLE).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeAmountRemisable = recapSheet.GetRange(RANGE_LAST_AMOUNT_REMISABLE).Offset(-1, 0)
        recapSheetRangeAmountRemisable.Cells(1).value = Cc.Name.Value
        recapSheetRangeAmountRemisable.Cells(2).value = Cc.Code.Value
        recapSheetRangeAmountRemisable.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeAmountRemisable.Cells(4).value = Cc.CustomerType.Value
        If existTO Then
            For i As Integer = FIRST_HEADER_COLUMN To LAST_HEADER_COLUMN
                Dim tmpHeaderPeriod As String = recapSheet.GetRange(RANGE_HEADER_AMOUNT_REMISABLE).Cells(i).Value
                If [Enum].IsDefined(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod) Then
                    Dim CodePeriod As GContractFollowup.RowEnum = DirectCast([Enum].Parse(GetType(GContractFollowup.RowEnum), tmpHeaderPeriod), GContractFollowup.RowEnum)
                    Dim countSubset As Double = 0
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.MontantTotalRemisableIndiv).Value)
                    countSubset += CDbl(wshTO.GetRange(CodePeriod, GContractFollowup.ColumnEnum.MontantTotalRemisableGroup).Value)
                    recapSheetRangeAmountRemisable.Cells(i) = countSubset

                End If
            Next
            recapSheetRangeAmountRemisable.Cells(recapSheetRangeAmountRemisable.Count - 1) = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.RemiseTotal)
        End If
        recapSheetRangeAmountRemisable = Nothing

        'ResumeSimple
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.ResumeSimple)
        recapSheet.GetRange(RANGE_LAST_SUMMARY).Copy()
        recapSheet.GetRange(RANGE_LAST_SUMMARY).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeSummary = recapSheet.GetRange(RANGE_LAST_SUMMARY).Offset(-1, 0)
        recapSheetRangeSummary.Cells(1).value = Cc.Name.Value
        recapSheetRangeSummary.Cells(2).value = Cc.Code.Value
        recapSheetRangeSummary.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeSummary.Cells(4).value = Cc.CustomerType.Value
        ' Summary cells are copied as values from the follow-up's Total row and match the reader
        ' overload cell for cell.
        If existTO Then

            recapSheetRangeSummary.Cells(5).value = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.QuantiteTotalBrut).Value
            recapSheetRangeSummary.Cells(6).value = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.JourneeTotalBrut).Value
            recapSheetRangeSummary.Cells(7).value = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantTotalBrut).Value

            Dim montantStation As Double = CDbl(wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantStationRemisableIndiv).Value) + CDbl(wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantStationRemisableGroup).Value)
            recapSheetRangeSummary.Cells(9).value = montantStation
            Dim montantVallee As Double = CDbl(wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantValleeRemisableIndiv).Value) + CDbl(wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantValleeRemisableGroup).Value)
            recapSheetRangeSummary.Cells(10).value = montantVallee
            Dim montantTroisVallees As Double = CDbl(wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantTroisValleesRemisableIndiv).Value) + CDbl(wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantTroisValleesRemisableGroup).Value)
            recapSheetRangeSummary.Cells(11).value = montantTroisVallees

            'Remise
            recapSheetRangeSummary.Cells(13).value = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.RemiseStationTotal).Value
            recapSheetRangeSummary.Cells(14).value = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.RemiseValleeTotal).Value
            recapSheetRangeSummary.Cells(15).value = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.RemiseTroisValleesTotal).Value

            recapSheetRangeSummary.Cells(17).value = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.ReferenceMontant).Value
            recapSheetRangeSummary.Cells(18).value = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.ReferenceMontantNet).Value

        End If
        recapSheetRangeSummary = Nothing

        'ResumeDetail
        recapSheet = wrkRecap.GetWorkSheet(WorksheetsEnum.ResumeDetail)
        recapSheet.GetRange(RANGE_LAST_DETAILED_SUMMARY).Copy()
        recapSheet.GetRange(RANGE_LAST_DETAILED_SUMMARY).Insert(Excel.XlDirection.xlDown)

        Dim recapSheetRangeDetailSummary = recapSheet.GetRange(RANGE_LAST_DETAILED_SUMMARY).Offset(-1, 0)
        recapSheetRangeDetailSummary.Cells(1).value = Cc.Name.Value
        recapSheetRangeDetailSummary.Cells(2).value = Cc.Code.Value
        recapSheetRangeDetailSummary.Cells(3).value = Cc.Nationality.Value
        recapSheetRangeDetailSummary.Cells(4).value = Cc.CustomerType.Value
        If existTO Then
            recapSheetRangeDetailSummary.Cells(5).value = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.QuantiteTotalBrut).Value
            recapSheetRangeDetailSummary.Cells(6).value = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.JourneeTotalBrut).Value
            recapSheetRangeDetailSummary.Cells(7).value = wshTO.GetRange(GContractFollowup.RowEnum.Total, GContractFollowup.ColumnEnum.MontantTotalBrut).Value
            ' Same enum-driven block and cell placement as in the reader overload.
            For column As GContractFollowup.ColumnEnum = GContractFollowup.ColumnEnum.MontantStationBrut To GContractFollowup.ColumnEnum.QuantiteTotalNonContractuel
                recapSheetRangeDetailSummary.Cells(column + FIRST_HEADER_COLUMN).value = wshTO.GetRange(GContractFollowup.RowEnum.Total, column).Value
            Next
        End If
        recapSheetRangeDetailSummary = Nothing

    End Function

    ''' <summary>
    ''' Deletes the company model, the backup and the recap, each only if present, so the next
    ''' FillRecap copies the global model again and starts without a backup or carried-over footers.
    ''' Any failure returns False with nothing recorded, and files deleted before the failure stay
    ''' deleted.
    ''' </summary>
    Public Shared Function PatchDeleteRecapWithModel() As Boolean
        Try

            ' Deleting the model makes OpenRecapWorkBook rebuild it and write the company name and
            ' address again.
            If IO.File.Exists(PathToolkit.Instance.CompanyModelRecapPath) Then
                IO.File.Delete(PathToolkit.Instance.CompanyModelRecapPath)
            End If

            If IO.File.Exists(PathToolkit.Instance.RecapBackupPath) Then
                IO.File.Delete(PathToolkit.Instance.RecapBackupPath)
            End If

            If IO.File.Exists(PathToolkit.Instance.RecapPath) Then
                IO.File.Delete(PathToolkit.Instance.RecapPath)
            End If

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Returns the recap workbook for a new run, open in the shared Excel application. It makes
    ''' sure a company model exists, backs up any existing recap, overwrites the recap with the
    ''' model, then restores the persisted turnover footers from the backup. Every run therefore
    ''' starts from the model, and customer rows from earlier runs are not kept. ExcelApplication
    ''' must already be open.
    ''' </summary>
    Private Function OpenRecapWorkBook() As ExcelWorkBook
        ' The company model is built once from the global model and then reused; company name or
        ' address changes need it deleted first, as PatchDeleteRecapWithModel does.
        If Not File.Exists(PathToolkit.Instance.CompanyModelRecapPath) Then
            GB.MakeDirectory(PathToolkit.Instance.CompanyDirectory)
            GB.MakeDirectory(PathToolkit.Instance.CompanyModelDirectory)
            GB.CopyFile(PathToolkit.Instance.GlobalModelRecapPath, PathToolkit.Instance.CompanyModelRecapPath, True)

            Dim bookrecap As ExcelWorkBook = ExcelApplication.Instance.OpenWorkBook(PathToolkit.Instance.CompanyModelRecapPath)
            Dim sheetRecap As ExcelWorkSheet = bookrecap.GetWorkSheet(1)
            sheetRecap.WriteCell(CELL_COMPANY_NAME, GICSI.Company.Name.Value)
            ' Post code and town are joined by one space, e.g. 12345 and Town give "12345 Town".
            sheetRecap.WriteCell(CELL_COMPANY_ADDRESS, GICSI.Company.PostCode.Value & " " & GICSI.Company.Town.Value)
            ' Saved and closed before the copies below, so the recap copy contains the company
            ' cells.
            bookrecap.Save(False)
            bookrecap.Close()
        End If

        OpenRecapWorkBook = Nothing

        ' Checked before the overwrite below; it decides both whether a backup is taken and
        ' whether FillReportFoot runs.
        Dim hasRecap As Boolean = File.Exists(PathToolkit.Instance.RecapPath)

        If hasRecap Then
            If IO.File.Exists(PathToolkit.Instance.RecapBackupPath) Then
                IO.File.Delete(PathToolkit.Instance.RecapBackupPath)
            End If
            ' Only one backup is kept: the recap of the previous run replaces it.
            File.Copy(PathToolkit.Instance.RecapPath, PathToolkit.Instance.RecapBackupPath, True)
        End If

        ' Overwrites the recap with a fresh model copy; earlier customer rows now exist only in
        ' the backup just taken.
        IO.File.Copy(PathToolkit.Instance.CompanyModelRecapPath, PathToolkit.Instance.RecapPath, True)

        ' This is the workbook FillRecap fills and saves.
        OpenRecapWorkBook = ExcelApplication.Instance.OpenWorkBook(PathToolkit.Instance.RecapPath)

        ' A first run has no backup, so the footers stay as the model holds them.
        If hasRecap Then
            FillReportFoot(OpenRecapWorkBook)
        End If

    End Function

    ''' <summary>
    ''' Creates an adjustment operation for each customer in ccList whose column-13 value on the
    ''' recap's simple summary is non-zero, with the amount negated and the configured tax attached.
    ''' nbAdj is increased by one per successful add, starting from the caller's value. Returns the
    ''' result of the tax lookup or of the last AddNew, so a failed add followed by a successful one
    ''' still gives True. Excel is quit at the end of the normal path.
    ''' </summary>
    Public Function MakeAdjustements(ByRef ccList As GCollectionGBString, ByRef AccountingDate As GBDate, ByRef nbAdj As Short) As Boolean
        Try
            ' One operation object is reused; every field set below is assigned again for each
            ' customer.
            Dim AdjOperation = New GInvoicing.GAdjustmentOperation

            Dim TaxRate As New GBDouble
            Dim AdjLabel As String
            Dim summaryRow As Short
            Dim Cc As String
            Dim MontantAdj As Double
            Dim ok As Boolean
            Dim EffectDate As New GBDate

            ExcelApplication.Instance.OpenApplication()
            ' The label comes from the message table under EAdjLabel and is the same for every
            ' adjustment.
            AdjLabel = MMessage.FindMessage(GDeclaration.EGICSDomain.EGICSDContractRecap, EContractRecap.EAdjLabel)

            ok = True
            ' Without a tax code no rate is looked up and ok stays False, so no recap row is read.
            If LORVOTROConfig.Tax.Code.Value = "" Then
                GICSI.Error_Renamed.Init(MMessage, GDeclaration.EGICSDomain.EGICSDContractRecap, EContractRecap.ETaxNotFoundInConfig, EErrorLevel.exclamation, "GContractRecap", "MakeAdjustements", "", "", 0, "")
                ok = False
            End If
            If ok Then
                ' The tax rate is looked up at the current time, not at AccountingDate.
                EffectDate.Value = Now
                ok = GD.FindTaxRate(GICSI.Company.Code, LORVOTROConfig.Tax.Code, EffectDate, TaxRate)
            End If

            ' Reads the recap at RecapPath as last saved by FillRecap.
            Dim recapWorkBook As ExcelWorkBook = ExcelApplication.Instance.OpenWorkBook(PathToolkit.Instance.RecapPath)
            If ok Then
                ' Row 8 is the first row scanned; column 3 holds the key compared with ccList and
                ' column 13 the amount.
                summaryRow = 8
                Cc = recapWorkBook.GetWorkSheet(WorksheetsEnum.ResumeSimple).GetRange(summaryRow, 3).Value
                ' An empty cell reads as Nothing, which equals an empty string in a Visual Basic
                ' string comparison, so the scan stops at the first row with an empty column 3,
                ' including a blank row in the middle of the list.
                Do While Cc <> ""
                    ' Customers not in ccList are skipped and the scan goes on.
                    If ccList.ExistItem(Cc) Then
                        MontantAdj = recapWorkBook.GetWorkSheet(WorksheetsEnum.ResumeSimple).GetRange(summaryRow, 13).Value
                        ' Zero amounts create no operation and leave nbAdj unchanged.
                        If MontantAdj <> 0 Then
                            AdjOperation.CompanyCode.Value = GICSI.Company.Code.Value
                            AdjOperation.ContractCustomerCode.Value = Cc
                            ' The amount is negated, e.g. 150.5 in column 13 gives -150.5, then
                            ' formatted with the main currency's FormatCurrWithPointDouble.
                            AdjOperation.Amount.Value = -MontantAdj
                            AdjOperation.Amount.Value = GD.MainCurrency.FormatCurrWithPointDouble(AdjOperation.Amount.Value)
                            AdjOperation.CurrencyCode.Value = GD.MainCurrency.Code.Value
                            AdjOperation.AccountingDate.Value = AccountingDate.Value
                            AdjOperation.Label.Value = AdjLabel
                            ' Every operation created here carries the same ADJREF reference.
                            AdjOperation.Reference.Value = ADJREF
                            AdjOperation.TaxRate.Value = TaxRate.Value
                            AdjOperation.TaxCode.Value = LORVOTROConfig.Tax.Code.Value
                            ' ok is overwritten by each add, and the loop goes on after a failed
                            ' add.
                            ok = AdjOperation.AddNew(True)
                            If ok Then nbAdj += 1
                        End If
                    End If
                    summaryRow += 1
                    Cc = recapWorkBook.GetWorkSheet(WorksheetsEnum.ResumeSimple).GetRange(summaryRow, 3).Value
                Loop
                ' The workbook is closed on the path that scanned the rows.
                recapWorkBook.Close()
            End If
            ' Excel is quit after the adjustments; FillRecap, by contrast, leaves the application
            ' running.
            ExcelApplication.Instance.QuitApplication()
            Return ok
        Catch ex As Exception
            ' Exceptions are recorded by InitError and give False; the quit above is skipped on
            ' that path.
            GGlobal.InitError(ex, Me.GetType(), System.Reflection.MethodBase.GetCurrentMethod())
            Return False
        End Try
    End Function


End Class
