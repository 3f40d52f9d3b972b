' Entry class of the component. Constructing it sets the module-wide Config, MMessage and GICSI.
' Init then starts GB, GD with the company lookup, GI, GA, the ini file, the database, the message
' file, LORVOTROConfig and patches in that order, stopping at the first failure. Once Init has
' run, RunAutoRecap and RunAutoFollowUp do batch work over contracts through the shared MDB and
' LORVOTROConfig, and two methods open forms. Patches are delegates keyed by code, each applied at
' most once per company, with every success recorded in the Patch table.
Imports WelmeTec.GGlobal
Imports GBasic
Imports GData
Imports GInvoicing

' Gestion des secteurs
Public Class GWelmeTec

    Public Error_Renamed As GError
    Public Company As GCompany
    Private PathFile As String
    Private DSN As String
    ''' <summary>
    ''' Maps a patch code to its function; Init fills it just before ApplyPatchList walks it.
    ''' </summary>
    Private patchList As Dictionary(Of String, PatchFunction)

    Private Delegate Function PatchFunction() As Boolean

    '++++++++++++++++++++++++++++++++++++++++++++++++
    '#PropESE.PropESEStart
    '++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub New()
        MyBase.New()
        patchList = New Dictionary(Of String, PatchFunction)
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Each new instance replaces the module-wide Config, MMessage and GICSI, so the most recently
    ''' built instance is the one the component refers to. InitOK is module-wide, so Init on a later
    ''' instance after a successful run skips every step, FindCompany for that instance included.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        Config = New GConfig()
        MMessage = New GMMessage()
        Company = New GCompany()
        GICSI = Me
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++
    '#PropESE.PropESEEnd
    '++++++++++++++++++++++++++++++++++++++++++++++++

    '---------------------------------------------------------------------------------------
    ' Procedure : Init
    ' DateTime  : 07/02/2005 17:24
    ' Purpose   : Initialisation de la classe
    '---------------------------------------------------------------------------------------
    '
    Public Function Init(ByRef companyCode As GBasic.GBString) As Boolean
        ' After a successful first call, later calls skip every step below and return True.
        Dim result As Boolean = InitOK

        Init = True
        If Not InitOK Then
            result = GBasicGBGlobal_definst.GB.Init(True)

            ' Error_Renamed is taken from GB right after GB.Init, before any other step can fail;
            ' RunAutoFollowUp logs it.
            Error_Renamed = GBasicGBGlobal_definst.GB.Error
            If result Then

                result = GDataGDGlobal_definst.GD.Init()
                If result Then
                    result = GDataGDGlobal_definst.GD.FindCompany(companyCode, Company)
                End If
            End If
            If result Then
                result = GInvoicingGIGlobal_definst.GI.Init(companyCode)
            End If
            If result Then
                result = GAccountGAGlobal_definst.GA.Init(companyCode)
            End If
            If result Then
                ' The ini path is built as GB.GPath\INI\WelmeTec.ini.
                Config.Init(GBasicGBGlobal_definst.GB.GPath & "\INI\" & "WelmeTec.ini")
            End If
            ' The DSN comes from the ini file, so the ini must be read before ConnectDB. The
            ' database must be open before LORVOTROConfig.Load, which queries MDB.
            If result Then
                result = Config.ReadString("Database", "WelmeTec", "", DSN, False)
                If Not result Then
                    GBasicGBGlobal_definst.GB.ErrorInitMessage(GGBasic.MessageForInit(GGBasic.EInitMessages.egbmMisingorIncorrect) & " " & "WelmeTec.ini", GetType(GWelmeTec).Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "")
                End If
                If result Then
                    result = ConnectDB()
                    If Not result Then
                        GBasicGBGlobal_definst.GB.ErrorInitMessage(GGBasic.MessageForInit(GGBasic.EInitMessages.egbmMisingorIncorrect) & " " & "WelmeTec.mdb", GetType(GWelmeTec).Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "")
                    End If
                End If
            End If
            If result Then
                ' The message file path is relative to GB.G7Path. A failed read and a failed
                ' MMessage.Init are both reported as an incorrect file format.
                result = Config.ReadString("Database", "Message", "", PathFile, False)
                If result Then
                    result = MMessage.Init(GBasicGBGlobal_definst.GB.G7Path & "\" & PathFile)
                End If
                If Not result Then
                    GBasicGBGlobal_definst.GB.ErrorInitMessage(GGBasic.MessageForInit(GGBasic.EInitMessages.egbmIncorrectFileFormat) & " " & PathFile, GetType(GWelmeTec).Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "")
                End If
            End If
            If result Then
                LORVOTROConfig = New GGICConfig()
                ' Load's return value is not kept in result, so Init still succeeds when no Config
                ' row exists. In that case LORVOTROConfig keeps its constructor defaults,
                ' including an empty CCTypeList.
                LORVOTROConfig.Load(companyCode)
            End If
            If result Then
                ' The Patch table must exist before ApplyPatchList queries it.
                CreateTablePatch()
                ' This patch is registered only when today falls strictly between the two dates in
                ' the condition. Otherwise patchList stays empty and ApplyPatchList does nothing.
                If Date.Today < New Date(2015, 12, 31) And Date.Today > New Date(2015, 12, 1) Then
                    patchList("GSEV-5890") = New PatchFunction(AddressOf GContractRecap.PatchDeleteRecapWithModel)
                End If
                ApplyPatchList()
            End If
            ' A failed initialisation is tried again on the next call.
            InitOK = result
        End If
        '
        Init = result
    End Function

    ''' <summary>
    ''' Any failure of the probe SELECT is taken to mean the table is missing, and the table is then
    ''' created with a primary key on (CompanyCode, Code).
    ''' </summary>
    Private Sub CreateTablePatch()
        Dim QUERY As String
        Dim result As GMDBResultSet = Nothing

        QUERY = "SELECT CompanyCode FROM Patch"
        If Not MDB.ExecuteQueryWithResultNoNbr(QUERY, result) Then
            If MDB.ExecuteQuery("CREATE TABLE Patch (CompanyCode Char(5) not null, Code varchar(36) not null, InsertDate Date not null)") Then
                MDB.ExecuteQuery("ALTER TABLE Patch ADD CONSTRAINT Patch_PK PRIMARY KEY (CompanyCode, Code)")
            End If
        End If
    End Sub

    ''' <summary>
    ''' A patch runs only when its lookup query succeeds and finds no Patch row for the current
    ''' company and code. It is recorded only when its function returns True, so a failed patch is
    ''' tried again on the next Init.
    ''' </summary>
    Private Sub ApplyPatchList()
        Dim QUERY As String
        Dim result As GMDBResultSet = Nothing

        For Each patchName As String In patchList.Keys
            Dim patchFunction = patchList.Item(patchName)
            QUERY = "SELECT Code"
            QUERY = QUERY & " FROM Patch"
            QUERY = QUERY & " WHERE CompanyCode" & GICSI.Company.Code.VBtoSQLEgal()
            QUERY = QUERY & " AND Code" & New GBasic.GBString(patchName).VBtoSQLEgal()
            If MDB.ExecuteQueryWithResultNoNbr(QUERY, result) Then
                If result.RowCount = 0 Then
                    If patchFunction() Then
                        SavePatch(patchName)
                    End If
                End If
            End If
        Next
    End Sub

    Private Function SavePatch(code As String) As Boolean

        Dim QUERY As String

        QUERY = "INSERT INTO Patch(CompanyCode,Code,InsertDate)"
        QUERY = QUERY & "VALUES (" & GICSI.Company.Code.VBtoSQL()
        QUERY = QUERY & "," & New GBasic.GBString(code).VBtoSQL()
        QUERY = QUERY & "," & New GBasic.GBDate().DateTimeVBtoSQL(MDB.BaseType)
        QUERY = QUERY & ")"
        SavePatch = MDB.ExecuteQuery(QUERY)
    End Function

    ''' <summary>
    ''' Create a new contract recap for each contract in the database
    ''' </summary>
    Public Function RunAutoRecap() As Boolean

        Dim recapControler As New GContractRecap
        RunAutoRecap = recapControler.FillRecap(False, True)
    End Function

    ''' <summary>
    ''' Create a new follow up for each contract in the database
    ''' </summary>
    Public Function RunAutoFollowUp() As Boolean

        Dim start As DateTime = DateTime.Now()
        GGlobal.LogInfo(New String("="c, 30))
        GGlobal.LogInfo("Start Fill TO Sheets (auto)")
        GGlobal.LogInfo(New String("="c, 30))

        ' Follow-up sheets are filled only for the current season; otherwise a warning is logged
        ' and False is returned.
        If Not GBasicGBGlobal_definst.GB.IsSeasonCurrent Then
            GGlobal.LogWarning("La mise à jour n'est possible que pour la saison courante.")
            Return False
        End If

        Dim resultCount As Integer
        Dim result As GMDBResultSet = Nothing
        ' Selects the current company's contract codes in Code order, narrowed by the clause that
        ' MakeSQLLimitEgal builds from LORVOTROConfig.CCTypeList on the CustomerType columns.
        Dim QUERY As String = "SELECT Code FROM ContractCustomer WHERE CompanyCode " & GICSI.Company.Code.VBtoSQLEgal() & LORVOTROConfig.CCTypeList.MakeSQLLimitEgal("CustomerType", "CustomerType_CompanyCode", False) & " ORDER BY Code"
        Dim ok As Boolean = GDataGDGlobal_definst.GD.ExecuteQueryWithResult(QUERY, result, resultCount)
        If Not ok Then
            GGlobal.LogError(Error_Renamed.ToString())
            Return False
        End If

        ' Excel is opened once for the whole batch and quit after the loop, including when the
        ' loop stops early.
        ExcelApplication.Instance.OpenApplication()
        ' One pass per returned row, with MoveNext advancing the cursor. The first sheet that
        ' fails is logged, stops the loop and makes the method return False. With no contracts, ok
        ' stays True from the query.
        For i As Integer = 0 To resultCount - 1
            Dim timeStart = DateTime.Now
            Dim contractCode As New GBasic.GBString(Trim(result.rdoColumns("Code").Value))

            GGlobal.LogVerbose(New String("-"c, 30))
            GGlobal.LogVerbose(String.Format("Start Fill TO Sheet {0}", contractCode.Value))
            GGlobal.LogVerbose(New String("-"c, 30))

            ok = New GContractFollowup(contractCode).FillSheet()
            GGlobal.LogInfo(String.Format("-- End Fill Sheet {0} ({1})", contractCode.Value, DateTime.Now - timeStart))

            If Not ok Then
                GGlobal.LogError(Error_Renamed.ToString())
                Exit For
            End If

            result.MoveNext()
        Next
        ExcelApplication.Instance.QuitApplication()

        ' The count logged is resultCount, even when the loop stopped early.
        GGlobal.LogInfo(String.Format("== End Fill TO Sheets - {0} items ({1})", resultCount, DateTime.Now - start))

        Return ok
    End Function

    ''' <summary>
    ''' Creates a new module-wide MDB from the DSN that Init reads from the ini file; before that
    ''' read, DSN has no value.
    ''' </summary>
    Public Function ConnectDB() As Boolean
        MDB = New GMDB()
        ConnectDB = MDB.Init(DSN)
    End Function

    ''' <summary>
    ''' Disposes the shared connection if there is one and then clears MDB, so later calls find
    ''' Nothing.
    ''' </summary>
    Public Sub DisconnectDB()
        If MDB IsNot Nothing Then
            MDB.Dispose()
        End If
        MDB = Nothing
    End Sub

    Public Sub ShowSectorList()
        Dim frm As New frmSectorList
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Passes the cashier on to frmConfig.ShowMe.
    ''' </summary>
    Public Sub ShowConfig(ByRef Cashier As GData.GCashier)
        Dim frm As New frmConfig()
        frm.ShowMe(Cashier)
    End Sub

End Class
