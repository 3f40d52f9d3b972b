Imports GBasic
Imports WelmeTec
Imports Row = WelmeTec.GContractFollowup.RowEnum
Imports Col = WelmeTec.GContractFollowup.ColumnEnum

''' <summary>
''' xUnit builds a new instance for each test, so the constructor and Dispose run around every test
''' method.
''' </summary>
Public Class SectorListTests
    Implements IDisposable

    ''' <summary>
    ''' Filled by TestHost.Start through its ByRef argument. Dispose uses it to close the database
    ''' connection.
    ''' </summary>
    Private ReadOnly _component As GWelmeTec

    Public Sub New()
        ' Start disposes any earlier connection and initialises a fresh component on the shared
        ' run folder. A failed Init stops the test here.
        Assert.True(TestHost.Start("C1", _component))
        ' Deleting the individual files first means the File.Exists checks below see only files
        ' written during this test.
        For Each code In {"CE001", "TO001", "TO002"}
            File.Delete(PathToolkit.Instance.GetIndivPath(code))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _component.DisconnectDB()
    End Sub

    Private Shared Function Codes(frm As frmSectorList) As String
        ' Reads column 0 of each visible row into one comma-joined string, for example
        ' "CE001,TO001,TO002" for three rows.
        Return String.Join(",", Enumerable.Range(0, frm.List.VisibleRows).Select(Function(i) frm.List.Columns(0).CellText(i)))
    End Function

    <Fact>
    Public Sub ListFilterAndUpdateOfTheSelectedFollowUps()
        Dim frm As New frmSectorList()
        Dim seen As New List(Of String)
        ' ShowDialog blocks until the form closes, so the script runs from a timer inside the
        ' dialog's message loop. Results are kept in seen and checked after ShowDialog returns.
        UiDriver.WhenShown(Sub()
                               seen.Add(Codes(frm))
                               frm.cmbFilterB2B.Text = "TO001"
                               frm.cmdList.PerformClick()
                               seen.Add(Codes(frm))
                               frm.cmdReset.PerformClick()
                               seen.Add(Codes(frm))
                               ' Rows 0 and 2 are CE001 and TO002 in the unfiltered order, so only
                               ' their files should be written.
                               frm.List.Rows(0).Selected = True
                               frm.List.Rows(2).Selected = True
                               ' Started before the click, because Update may open modal dialogs
                               ' that would otherwise block the script.
                               Dim dialogs = UiDriver.AcceptDialogs(frm)
                               frm.cmdUpdate.PerformClick()
                               dialogs.Stop()
                               frm.Close()
                           End Sub)
        frm.ShowDialog()

        Assert.Equal({"CE001,TO001,TO002", "TO001", "CE001,TO001,TO002"}, seen)
        Assert.True(File.Exists(PathToolkit.Instance.GetIndivPath("CE001")))
        Assert.True(File.Exists(PathToolkit.Instance.GetIndivPath("TO002")))
        Assert.False(File.Exists(PathToolkit.Instance.GetIndivPath("TO001")))
        Using reader As New GContractFollowupReader()
            reader.Open(PathToolkit.Instance.GetIndivPath("TO002"))
            ' Reading a cell back shows the update wrote content, not only an empty file.
            Assert.Equal(486.0, CDbl(reader.Read(Row.A50, Col.MontantStationRemisableIndiv)))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateStopsWhenASectorOrTheCalendarIsMissing()
        Dim frm As New frmSectorList()
        Dim errors As New List(Of String)
        UiDriver.WhenShown(Sub()
                               frm.List.Rows(0).Selected = True
                               Dim dialogs = UiDriver.AcceptDialogs(frm)
                               ' Blanks one code at a time and restores it after the click. Each
                               ' click therefore misses exactly one item, and the shared
                               ' configuration is left intact.
                               For Each missing In {GGlobal.LORVOTROConfig.Sector2.Code, GGlobal.LORVOTROConfig.Calendar.Code}
                                   Dim code = missing.Value
                                   missing.Value = ""
                                   frm.cmdUpdate.PerformClick()
                                   ' The error is captured right after each click, before the next
                                   ' iteration overwrites it.
                                   errors.Add(GB.Error.Message)
                                   missing.Value = code
                               Next
                               dialogs.Stop()
                               frm.Close()
                           End Sub)
        frm.ShowDialog()

        Assert.StartsWith("Secteurs introuvables", errors(0))
        Assert.StartsWith("Calendrier introuvable", errors(1))
        ' No file shows that Update stopped before writing anything.
        Assert.False(File.Exists(PathToolkit.Instance.GetIndivPath("CE001")))
    End Sub

End Class
