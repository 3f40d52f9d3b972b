' Lists the current company's contract customers in a grid, restricted to the configured customer
' types and optionally to one customer code. From the selected rows, the user can refresh Excel
' follow-up sheets or the recap, show or print sheets, or compute adjustments. On load, the filter
' combo is filled, the grid is wired and loaded, and the captions are set. UpdateContext then
' enables each button from the row count, the selection and file availability, and runs again
' after every selection change or action. The follow-up and recap objects report status and
' progress through events that share one set of handlers. Each Excel action first checks that
' Excel is installed, and closing the form quits the Excel application.
Option Strict Off
Option Explicit On

Partial Public Class frmSectorList
    ''' <summary>
    ''' ListArray is the in-memory table bound to the grid, and MyList wraps that same grid to
    ''' expose selection bookmarks, row count and select-all.
    ''' </summary>
    Private ListArray As New GUI.GXArray
    Private MyList As New GUI.GTDBGrid
    ''' <summary>
    ''' Holds the bookmark of the last current row, as a string, set on each row or column change.
    ''' </summary>
    Private CurRow As String
    '
    Private Const CCODE As Integer = 0
    Private Const CLABEL As Integer = 1
    Private Const CNAT As Integer = 2
    Private Const CB2BTYPE As Integer = 3
    Private Const NBCOL As Integer = 4
    '
    Private WithEvents CF As GContractFollowup
    Private WithEvents CR As New GContractRecap
    '
    '-----------------------------------------------------------------------------------------------------
    ' Chargement des messages en fonction du langage et de la culture.
    '-----------------------------------------------------------------------------------------------------
    Private Sub LoadMessage()
        ' The title is a fixed literal and is not translated.
        Me.Text = "Suivis Excel D3V"
        '
        With UpgradeSupport.GUIGUIGlobal_definst.GU.Translator
            cmdCancel.Text = .GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.cmdCancel)
            cmdDisplay.Text = .GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.cmdDisplay)
            cmdPrint.Text = .GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.cmdPrint)
            fraFilter.Text = .GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.fraFilter)
            '
            cmdUpdate.Text = "Actualiser"
            cmdAdjust.Text = "Calculer les avoirs"
        End With
        '
        List.Columns(CCODE).Caption = "Code"
        List.Columns(CLABEL).Caption = "Libellé"
        List.Columns(CNAT).Caption = "Nationalité"
        List.Columns(CB2BTYPE).Caption = "Type"
        '
        lblFilterB2B.Text = "&Client en compte :"
        cmdList.Text = "Lister"
        cmdReset.Text = "Effacer"
    End Sub
    ''' <summary>
    ''' Quitting here also closes the Excel instance that cmdDisplay_Click opens and leaves running.
    ''' </summary>
    Private Sub frmSectorList_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '
        ExcelApplication.Instance.QuitApplication()
        '
    End Sub
    '
    '-----------------------------------------------------------------------------------------------------
    ' Actions au chargement de la feuille
    '-----------------------------------------------------------------------------------------------------
    Private Sub frmSectorList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters: the combo is filled before LoadList because MakeQuery reads its
        ' selection, and InitList wires MyList before rows are bound. UpdateContext comes last
        ' because it reads the visible row count, and the minimum size is fixed from the loaded
        ' size.
        cmbFilterB2B.SetItemList(GData.GContractCustomer.MakeItemList(GGlobal.GICSI.Company, True))
        InitList()
        LoadList()
        LoadMessage()
        UpdateContext()
        MyBase.MinimumSize = MyBase.Size
    End Sub
    '
    '-----------------------------------------------------------------------------------------------------
    ' Affiche un message d'état en bas de liste
    '-----------------------------------------------------------------------------------------------------
    '
    Friend Sub PrintStatus(ByVal Status As String)
        statusLabel.Text = Status
    End Sub
    '
    '-----------------------------------------------------------------------------------------------------
    ' Initialisation de la liste
    '-----------------------------------------------------------------------------------------------------
    '
    Private Sub InitList()
        '
        MyList.List = List
        ' The grid is read-only, highlights whole rows, and extends its last column to fill the
        ' width.
        GUI.GTDBGrid.SetStandardStyle(List, False)
        List.AllowColSelect = False
        List.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        List.AllowUpdate = False
        List.ExtendRightColumn = True
        List.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        '
        List.Splits(0).DisplayColumns(CNAT).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        List.Splits(0).DisplayColumns(CB2BTYPE).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        List.Splits(0).DisplayColumns(CNAT).HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        List.Splits(0).DisplayColumns(CB2BTYPE).HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        '
    End Sub
    '
    '-----------------------------------------------------------------------------------------------------
    ' Charge la liste des suivis
    '-----------------------------------------------------------------------------------------------------
    '
    Private Sub LoadList()
        ' Loads nothing when no customer type is configured, and leaves the grid untouched when
        ' the query fails. In both cases no message is shown here.
        Dim NbLine As Integer
        Dim RS As GBasic.GMDBResultSet = Nothing
        Dim Nat As New GBasic.GBString
        '
        If GGlobal.LORVOTROConfig.CCTypeList.Count <> 0 Then
            '
            If UpgradeSupport.GDataGDGlobal_definst.GD.ExecuteQueryWithResult(MakeQuery(), RS, NbLine) = False Then Exit Sub
            ' The second dimension holds the NBCOL columns of the column constants.
            ListArray.Redim(0, NbLine - 1, 0, NBCOL - 1)
            '
            Dim W As Short
            For W = 0 To NbLine - 1
                ' A single GBString is reused: each row's nationality goes through SQLToVB, and
                ' its Value is copied at once into the array, while the other columns are
                ' converted with CStr and trimmed.
                Nat.SQLToVB(RS.rdoColumns("Nationality").Value)
                ListArray.Value(W, CCODE) = Trim(CStr(RS.rdoColumns("Code").Value))
                ListArray.Value(W, CB2BTYPE) = Trim(CStr(RS.rdoColumns("CustomerType").Value))
                ListArray.Value(W, CLABEL) = Trim(CStr(RS.rdoColumns("Name").Value))
                ListArray.Value(W, CNAT) = Nat.Value
                RS.MoveNext()
            Next
            ' RowCount is set after binding because List_RowColChange compares the selection count
            ' against it.
            ListArray.BindToGrid(List)
            MyList.RowCount = NbLine
        End If
    End Sub
    '
    '-----------------------------------------------------------------------------------------------------
    ' Création de la requête de lecture des suivis
    '-----------------------------------------------------------------------------------------------------
    '
    Private Function MakeQuery() As String
        ' Builds the SELECT on ContractCustomer for the current company. No '=' is written after
        ' CompanyCode or Code because VBtoSQLEgal supplies the comparison. MakeSQLLimitEgal
        ' appends the restriction to the configured customer types, and the combo's selected code,
        ' when not empty, adds a single-customer filter. Results are sorted by Code, which is the
        ' order LoadList fills the rows in.
        Dim QueryString As String = ""
        '
        QueryString = "SELECT Code, Name, Nationality, CustomerType " & _
                        "FROM ContractCustomer " & _
                        "WHERE CompanyCode " & GGlobal.GICSI.Company.Code.VBtoSQLEgal() & _
                        GGlobal.LORVOTROConfig.CCTypeList.MakeSQLLimitEgal("CustomerType", "CustomerType_CompanyCode", False)
        '
        If cmbFilterB2B.GetSelectedCode <> "" Then _
            QueryString = QueryString & _
                            " AND Code" & New GBasic.GBString(cmbFilterB2B.GetSelectedCode).VBtoSQLEgal()
        '
        QueryString = QueryString & " ORDER BY Code"
        '
        Return QueryString
        '
    End Function
    '
    '-----------------------------------------------------------------------------------------------------
    ' Réactualise l'état d'activation des boutons ou des menus
    '-----------------------------------------------------------------------------------------------------
    '
    Private Sub UpdateContext()
        ' Print and Update only need visible rows, and Adjust needs the recap file to be
        ' accessible. Display needs exactly one selected row and an existing follow-up for the
        ' current row's code, which is read from the current cell and not from the selection.
        cmdPrint.Enabled = List.VisibleRows > 0
        cmdAdjust.Enabled = UpgradeSupport.GBasicGBGlobal_definst.GB.FileIsAccessible(PathToolkit.Instance.RecapPath, False)
        cmdUpdate.Enabled = List.VisibleRows > 0
        cmdDisplay.Enabled = MyList.SelBookmarks.Count = 1 AndAlso _
                                GContractFollowup.ExistFollowUp(Trim(List.Columns(CCODE).Text))
    End Sub
    '
    '-----------------------------------------------------------------------------------------------------
    ' Vérifie la validité de la configuration.
    ' N'affiche pas de message, l'appelant s'en charge.
    '-----------------------------------------------------------------------------------------------------
    '
    Private Function IsConfigValid() As Boolean
        '
        Dim suffix As String = "." & vbCrLf & "Vérifiez la configuration"
        '
        With GGlobal.LORVOTROConfig
            ' The calendar is checked first and then the three sectors. Only the first failure is
            ' recorded in the global error object, which the caller displays.
            If .Calendar.Code.Value = "" Then
                UpgradeSupport.GBasicGBGlobal_definst.GB.Error.InitWithString("Calendrier introuvable" & suffix)
                Return False
            ElseIf (.Sector1.Code.Value = "" Or .Sector2.Code.Value = "" Or .Sector3.Code.Value = "") Then
                UpgradeSupport.GBasicGBGlobal_definst.GB.Error.InitWithString("Secteurs introuvables" & suffix)
                Return False
            End If
        End With
        '
        Return True
        '
    End Function
    '''
    '''-----------------------------------------------------------------------------------------------------
    ''' COMMENT :   Actualisation du suivi courant.
    '''-----------------------------------------------------------------------------------------------------
    '''
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
      ' Asks whether to refresh the selected follow-ups ("1", the default) or the recap ("2"),
      ' then runs the chosen refresh with a wait cursor. An empty dialog result leaves AllOK true
      ' and does nothing. The status text, progress bar and button states are reset whatever the
      ' outcome.
      Dim Results As Array
      Dim Elements As New List(Of GBasic.GItem)
      Dim DefaultValue As New List(Of GBasic.GItem)
      Dim AllOK As Boolean = True
      '
      ' Vérifier si Excel est accessible
      '
      AllOK = ExcelApplication.Instance.IsExcelInstalled()
      '
      If AllOK Then
        ' For example, 3 selected rows give "Suivis sélectionnés (3 suivis)", while 1 row gives
        ' "Suivi sélectionné (1 suivi)".
        Elements.Add(New GBasic.GItem("1", "", "Suivi" & getS() & " sélectionné" & getS() & _
                      " (" & MyList.SelBookmarks.Count & " suivi" & getS() & ")"))
        Elements.Add(New GBasic.GItem("2", "", "Suivi récapitulatif"))
        DefaultValue.Add(Elements.Item(0))
        ' Demande confirmation à l'utilisateur
        Results = UpgradeSupport.GUIGUIGlobal_definst.GU.AskItems(Elements, DefaultValue, "Actualiser", "", System.Windows.Forms.SelectionMode.One, False, False, _
                              Me.Icon)
        ' Repaints the form once the dialog closes, before the long refresh starts.
        Refresh()
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        If Results.Length > 0 Then
          Select Case CType(Results.GetValue(0), GBasic.GItem).Code
            Case "1"
              ' Mettre à jour le suivi courant
              AllOK = UpdateFollowUp()
            Case "2"
              AllOK = CR.FillRecap(True, False)
          End Select
        End If
          Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
      End If
      ' Also shows the error recorded by the Excel check when Excel is not installed.
      If Not AllOK Then GUI.GErrorMessage.Display(UpgradeSupport.GBasicGBGlobal_definst.GB.Error)
      PrintStatus("")
      progress.Visible = False
      UpdateContext()

    End Sub
    ''' <summary>
    ''' Returns the plural suffix unless exactly one row is selected, so no selection also gives
    ''' "s".
    ''' </summary>
    Private Function getS() As String
      Return IIf(MyList.SelBookmarks.Count = 1, "", "s")
     End Function
    ''''
    '''-----------------------------------------------------------------------------------------------------
    ''' COMMENT : Actualisation du suivi courant.
    '''-----------------------------------------------------------------------------------------------------
    '''
    Private Function UpdateFollowUp() As Boolean
      '
      Dim bOK As Boolean = True
      '
      If Not IsConfigValid() Then
        ' Echoue si la configuration n'est pas valide
        ' The caller shows the error.
        Return False
      Else
        ' Validates the configuration, opens Excel, and fills one follow-up sheet per selected
        ' row, logging the time of each sheet and the total. The first failed sheet ends the loop
        ' and makes the function return False.
        Dim I As Integer
        Dim customerCode As GBasic.GBString
        Dim start As Date = Date.Now()
        '
        '
        ' Fill all follow-up sheets
        '
        GGlobal.LogInfo(New String("="c, 30))
        GGlobal.LogInfo("Start Fill TO Sheets")
        GGlobal.LogInfo(New String("="c, 30))
        ExcelApplication.Instance.OpenApplication()
        ' The progress range is the number of periods times the number of selected rows. For
        ' example, 12 periods and 3 customers give 36 steps, which are advanced by CF's
        ' ProgressEvent.
        InitProgress(Proxy.Instance.Periods.Collection.Count * MyList.SelBookmarks.Count)
        '
        ' Sélection des suivis
        '
        For Each I In MyList.SelBookmarks
            Dim timeStart As Date = Date.Now()
            customerCode = New GBasic.GBString(List.Columns(CCODE).CellText(I))
            GGlobal.LogInfo(New String("-"c, 30))
            GGlobal.LogInfo(String.Format("Start Fill TO Sheet {0}", customerCode.Value))
            GGlobal.LogInfo(New String("-"c, 30))
            '
            ' Fill TO sheets
            '
            CF = New GContractFollowup(customerCode)
            '
            PrintStatus(List.Columns(CLABEL).CellText(I))
            ' CF is built just before this call so the handlers receive this customer's status and
            ' progress, and the status bar first shows the customer's label.
            bOK = CF.FillSheet()
            '
            ' Log execution time
            '
            GGlobal.LogInfo(String.Format("-- End Fill Sheet {0} ({1})", customerCode.Value, Date.Now() - timeStart))
            If bOK = False Then Exit For
        Next
        ' Excel is quit even after a failure, because Exit For only leaves the loop.
        ExcelApplication.Instance.QuitApplication()
        '
        GGlobal.LogInfo(String.Format("== End Fill TO Sheets - {0} items ({1})", MyList.SelBookmarks.Count, Date.Now() - start))
        Return bOK
        '
      End If
      '
    End Function
    '
    '''
    '''-----------------------------------------------------------------------------------------------------
    ''' COMMENT : Affiche le suivi sélectionné
    '''-----------------------------------------------------------------------------------------------------
    '''
    Private Sub cmdDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisplay.Click
        '
        Dim AllOK As Boolean = True
        ' This local CF shadows the WithEvents field, so its events do not reach this form's
        ' handlers. The code comes from the current row.
        Dim CF As New GContractFollowup(New GBasic.GBString(Trim(List.Columns(CCODE).Text)))
        '
        ' Check if Excel file is accessible
        '
        AllOK = ExcelApplication.Instance.IsExcelInstalled()
        '
        ' Open Excel and Display sheet
        '
        If AllOK Then
            ' Excel is opened and left running after ShowSheet, and FormClosing quits it.
            ExcelApplication.Instance.OpenApplication()
            AllOK = CF.ShowSheet()
        End If
        '
        If AllOK = False Then GUI.GErrorMessage.Display(UpgradeSupport.GBasicGBGlobal_definst.GB.Error)
        '
    End Sub
    '
    '''
    '''-----------------------------------------------------------------------------------------------------
    ''' COMMENT :   Clic du double-click
    '''-----------------------------------------------------------------------------------------------------
    '''
    Private Sub List_DoubleClick(ByVal sender As Object, _
      ByVal e As System.EventArgs) _
      Handles List.DoubleClick
        '
        If Me.cmdDisplay.Enabled() Then cmdDisplay.PerformClick()
        '
    End Sub
    '
    '''
    '''-----------------------------------------------------------------------------------------------------
    ''' COMMENT :   Changement de cellule ouligne
    '''-----------------------------------------------------------------------------------------------------
    '''

    Private Sub List_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles List.RowColChange
        ' Moving the current row also adds it to the selection while fewer rows are selected than
        ' exist, so navigating grows the selection.
        If MyList.SelBookmarks.Count < MyList.RowCount Then MyList.SelBookmarks.Add(List.Bookmark)
        CurRow = CStr(List.Bookmark)
        UpdateContext()
    End Sub
    '
    '''
    '''-----------------------------------------------------------------------------------------------------
    ''' COMMENT :   Changement d'état de sélection
    '''-----------------------------------------------------------------------------------------------------
    '''
    Private Sub List_SelChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles List.SelChange
        ' Selection changes only refresh the button states.
        UpdateContext()
    End Sub
    '''
    '''-----------------------------------------------------------------------------------------------------
    ''' COMMENT :   Calcul des avoirs
    '''-----------------------------------------------------------------------------------------------------
    '''
    Private Sub cmdAdjust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdjust.Click
        ' Asks for an accounting date within the configured start and end dates, then gathers the
        ' selected customers' trimmed codes, keyed by code, for MakeAdjustements. MakeAdjustements
        ' returns the number of adjustments through nbAdj. A fresh local recap is used, not CR, so
        ' its events are not handled by this form.
        Dim Item As Object
        Dim codeClient As GBasic.GBString
        Dim recap As GContractRecap
        Dim customerList As New GBasic.GCollectionGBString
        Dim nbAdj As Short
        Dim s As String
        Dim bOK As Boolean = True
        Dim Cancel As New GBasic.GBBoolean
        Dim accountingDate As New GBasic.GBDate
        '
        ' Check if Excel is installed
        '
        bOK = ExcelApplication.Instance.IsExcelInstalled()
        '
        If bOK Then
            UpgradeSupport.GUIGUIGlobal_definst.GU.AskDate(accountingDate, UpgradeSupport.GDataGDGlobal_definst.GD.GDConfig.StartDate, UpgradeSupport.GDataGDGlobal_definst.GD.GDConfig.EndDate, Cancel, "Date comptable :", Text)
            ' Cancelling leaves before the wait cursor is set, so there is nothing to restore.
            If Cancel.Value Then Exit Sub
            '
            Cursor() = System.Windows.Forms.Cursors.WaitCursor
            recap = New GContractRecap
            For Each Item In MyList.SelBookmarks
                codeClient = New GBasic.GBString()
                codeClient.Value = Trim(List.Columns.Item(CCODE).CellText(Item))
                '
                customerList.Add(codeClient, codeClient.Value)
            Next
            '
            bOK = recap.MakeAdjustements(customerList, accountingDate, nbAdj)
            Cursor() = System.Windows.Forms.Cursors.Default
            '
            If bOK Then
                ' For example, 2 adjustments for 5 customers give "Régularisations ajoutées :
                ' 2/5"; no count is added when nbAdj is 0.
                s = IIf(nbAdj = 0, "Aucune régularisation n'a été ajoutée", "Régularisations ajoutées")
                If nbAdj > 0 Then s = s & " : " & nbAdj & "/" & customerList.Count
                MsgBox("Le calcul des avoirs est terminé." & vbCrLf & s, MsgBoxStyle.Information, "Calcul des avoirs")
            End If
        End If
        '
        If Not bOK Then GUI.GErrorMessage.Display(UpgradeSupport.GBasicGBGlobal_definst.GB.Error)
        '
    End Sub

    '
    '''
    '''-----------------------------------------------------------------------------------------------------
    ''' COMMENT :   Clic sur une touche
    '''-----------------------------------------------------------------------------------------------------
    '''
    Private Sub List_KeyDown(ByVal sender As System.Object, _
      ByVal e As System.Windows.Forms.KeyEventArgs) _
      Handles List.KeyDown
        '
        If e.KeyCode = System.Windows.Forms.Keys.A And e.Modifiers = System.Windows.Forms.Keys.Control Then
            ' Ctrl+A moves to the first row and then selects every row. The modifier must be
            ' Control alone, so Ctrl+Shift+A is ignored.
            List.MoveFirst()
            MyList.SelectAllRows()
            UpdateContext()
        End If
        '
    End Sub

    ''' <summary>
    ''' After confirmation, prints the sheet of each selected row in turn, stops at the first
    ''' failure, and quits Excel once the loop ends.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
   
        ' Choosing OK continues, while Cancel leaves without touching Excel.
        Dim bOK As Boolean = True
        '
        If MsgBox("Imprimer les suivis sélectionnés ?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, Me.Text) = MsgBoxResult.Cancel Then Exit Sub
        '
        ' Check if Excel is installed
        '
        bOK = ExcelApplication.Instance.IsExcelInstalled()
        '
        If bOK Then
            Dim I As Integer
            '
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ExcelApplication.Instance.OpenApplication()
            For Each I In MyList.SelBookmarks
                ' A new follow-up object is created for each row, and its events are not routed to
                ' this form.
                Dim follow As New GContractFollowup(New GBasic.GBString(List.Columns.Item(CCODE).CellText(I)))
                bOK = follow.PrintSheet()
                If bOK = False Then Exit For
            Next I
            '
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ExcelApplication.Instance.QuitApplication()
            '
        End If
        '
        If bOK = False Then GUI.GErrorMessage.Display(UpgradeSupport.GBasicGBGlobal_definst.GB.Error)
   
    End Sub

    ''' 
    '''
    '''-----------------------------------------------------------------------------------------------------
    ''' COMMENT :   Event de relève du status
    '''-----------------------------------------------------------------------------------------------------
    '''
    Private Sub ChangeStatusEvent(ByVal status As String) Handles CF.ChangeStatusEvent, CR.ChangeStatusEvent
        ' Status text raised by either the current follow-up or the recap object goes to the
        ' status label.
        PrintStatus(status)
    End Sub
    '
    '''
    Private Sub InitProgress(ByVal max As Single) Handles CF.InitProgress, CR.InitProgress
        ' Raised by CF or CR and also called directly by UpdateFollowUp. The Single maximum is
        ' converted implicitly under Option Strict Off.
        progress.Visible = True
        progress.Minimum = 0
        progress.Maximum = max
        progress.Value = 0
    End Sub
    Private Sub ProgressEvent() Handles CF.ProgressEvent, CR.ProgressEvent
        ' The bar wraps to 0 instead of reaching Maximum. For example, with Maximum 36 and Value
        ' 35, 36 >= 36 gives 0.
        progress.Value = IIf(progress.Value + 1 >= progress.Maximum, 0, progress.Value + 1)
    End Sub
    '
    '''-----------------------------------------------------------------------------------------------------
    ''' COMMENT :   Clic sur le bouton listage
    '''-----------------------------------------------------------------------------------------------------
    '''
    Private Sub cmdList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdList.Click
        ' Reloads the grid using the current filter selection.
        LoadList()
    End Sub

    '''

    Private Sub cmdReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        ' Clears the filter text and reloads the grid.
        cmbFilterB2B.Text = ""
        LoadList()
    End Sub
End Class
