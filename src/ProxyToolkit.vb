Imports GBasic
Imports GData

#Region "Price group"

Friend Class UnitProxy
    Inherits CodeAndCompanyProxy(Of GUnit)

    ''' <summary>
    ''' Returns Nothing when the unit is not found, so callers get no GUnit rather than an empty
    ''' one.
    ''' </summary>
    Protected Overrides Function Retrieve(companyCode As GBString, code As GBString) As GUnit
        Dim result As New GUnit()
        Return If(GD.FindUnit(companyCode, code, result), result, Nothing)
    End Function

End Class

Friend Class PriceGroupProxy
    Inherits CodeAndCompanyProxy(Of GPriceGroup)

    Protected Overrides Function Retrieve(companyCode As GBString, code As GBString) As GPriceGroup
        Dim result As New GPriceGroup()
        Return If(GD.FindPriceGroup(companyCode, code, result), result, Nothing)
    End Function

End Class

''' <summary>
''' Fournit une implémentation simplifiée de la rub:GPBR par la possibilité de récupérer une rub:GPriceGroup à partir d'un code compagnie.
''' La rub:GPriceGroup recherchée est celle associée à la rub:GPriceGroupRule par défaut de la compagnie.
''' </summary>
Friend Class DefaultPriceGroupProxy
    Inherits CodeProxy(Of GPriceGroup)

    ''' <summary>
    ''' The lookup uses the company code alone and returns Nothing when that company has no
    ''' default price group.
    ''' </summary>
    Protected Overrides Function Retrieve(companyCode As GBString) As GPriceGroup
        Dim result As New GPriceGroup()
        Return If(GD.FindDefaultPriceGroup(companyCode, result), result, Nothing)
    End Function
End Class

#End Region

''' <summary>
''' Fournit un registre de rub:GCalendar
''' </summary>
Public Class CalendarProxy

    ''' <summary>
    ''' Rub:GCalendar indexés par un id construit à partir du CompanyCode et du Code du rub:GCalendar
    ''' </summary>
    Private ReadOnly _index As New Dictionary(Of String, GCalendar)

    ''' <summary>
    ''' Results are cached per company, code and calendar type, and a Nothing result is cached
    ''' too. A calendar missing on its first request is not looked up again while this proxy
    ''' lives.
    ''' </summary>
    Public Function GetObject(companyCode As GBString, code As GBString, calendarType As GData.GDeclaration.ECalendarType) As GCalendar

        Dim id As String = FormatId(companyCode, code, calendarType)

        If _index.ContainsKey(id) = False Then
            Dim calendar = Retrieve(companyCode, code, calendarType)
            _index(id) = calendar
        End If

        Return _index(id)
    End Function

    Public Function Retrieve(companyCode As GBString, code As GBString, calendarType As GData.GDeclaration.ECalendarType) As GCalendar
        Dim result As New GCalendar()
        Return If(GD.FindCalendar(companyCode, code, calendarType, result), result, Nothing)

    End Function

    ''' <summary>
    ''' For company "C1" and code "CAL", the key is "C1-CAL-" followed by the calendar type
    ''' name.
    ''' </summary>
    Private Function FormatId(companyCode As GBString, code As GBString, calendarType As GData.GDeclaration.ECalendarType) As String
        Return New CalendarIdentifier(companyCode.Value, code.Value, calendarType).ToString
    End Function
End Class

''' <summary>
''' Both constructors produce the same text for the same calendar, so a key built from codes
''' matches a key built from a GCalendar.
''' </summary>
Friend Class CalendarIdentifier

    Public Code As String
    Public CompanyCode As String
    Public CalendarType As GData.GDeclaration.ECalendarType

    Public Sub New(companyCode As String, code As String, calendarType As GData.GDeclaration.ECalendarType)
        Me.CompanyCode = companyCode
        Me.Code = code
        Me.CalendarType = calendarType
    End Sub

    Public Sub New(calendar As GCalendar)
        Me.CompanyCode = calendar.CompanyCode.Value
        Me.Code = calendar.Code.Value
        Me.CalendarType = calendar.CType
    End Sub

    Public Overrides Function ToString() As String
        Return String.Format("{0}-{1}-{2}", CompanyCode, Code, CalendarType)
    End Function

End Class

''' <summary>
''' The key includes the calendar code and type, so the same period type code used in two
''' calendars gives two entries.
''' </summary>
Friend Class PeriodTypeIdentifier
    Public CompanyCode As String
    Public Code As String
    Public CalendarCode As String
    Public CalendarType As GData.GDeclaration.ECalendarType

    Public Sub New(companyCode As String, code As String, calendarCode As String, calendarType As GData.GDeclaration.ECalendarType)
        Me.Code = code
        Me.CompanyCode = companyCode
        Me.CalendarType = calendarType
        Me.CalendarCode = calendarCode
    End Sub

    Public Sub New(periodType As GPeriodType)
        Me.Code = periodType.Code.Value
        Me.CompanyCode = periodType.CompanyCode.Value
        Me.CalendarType = periodType.Calendar_Type
        Me.CalendarCode = periodType.Calendar_Code.Value
    End Sub

    Public Overrides Function ToString() As String
        Return String.Format("{0}-{1}-{2}-{3}", CompanyCode, Code, CalendarCode, CalendarType)
    End Function

End Class

''' <summary>
''' Rub:PeriodType price of calendar from start to end and also default price
''' </summary>
Friend Class PeriodTypeProxy
    ''' <summary>
    ''' One cache entry per calendar: its periods sorted by start and then end date, and its
    ''' default period type.
    ''' </summary>
    Private Class ExtendedCalendar

        Public Calendar As GCalendar
        Public DefaultPeriodType As GPeriodType
        Public Periods As New List(Of ExtendedPeriod)

        Public Overrides Function ToString() As String
            Return New GCodeAndCompany(Calendar.Code.Value, Calendar.CompanyCode.Value).ToString
        End Function
    End Class

    ''' <summary>
    ''' Rub:Period price projected with his set of price
    ''' </summary>
    Private Class ExtendedPeriod
        Public PeriodType As GPeriodType
        Public StartDate As Date
        Public EndDate As Date

        Public Overrides Function ToString() As String
            Return String.Format("{0}-{1}-{2}", PeriodType.Code.Value, StartDate, EndDate)
        End Function

    End Class

    ''' <summary>
    ''' Sorted list of price by periods per calendar
    ''' </summary>
    Private ReadOnly _index As New Dictionary(Of String, ExtendedCalendar)

    ''' <summary>
    ''' A Nothing calendar is ignored here. GetDefaultPeriodType and GetPeriodType fail earlier,
    ''' since building the identifier reads its codes.
    ''' </summary>
    Public Sub Initialize(calendar As GCalendar)

        If calendar Is Nothing Then
        Else
            Dim id = New CalendarIdentifier(calendar).ToString
            Dim periodTypes = New Dictionary(Of String, GPeriodType)
            Dim extendedCalendar As New ExtendedCalendar
            extendedCalendar.Calendar = calendar
            ' The entry is stored before the query runs. If the query fails or throws, the
            ' calendar stays cached with whatever periods were read, and it is never reloaded.
            ' The getters then find the key instead of throwing.
            _index(id) = extendedCalendar

            Dim sql As String
            Dim req As GBasic.GMDBResultSet = Nothing
            Try
                sql = "SELECT PT.CompanyCode, PT.Calendar_Code, PT.Calendar_Type, PT.Code, PT.Label, PT.ExternalRef, P.StartDate, P.EndDate"
                sql &= " FROM PeriodType PT, Period P"
                sql &= " WHERE PT.CompanyCode" & calendar.CompanyCode.VBtoSQLEgal
                sql &= " AND PT.Calendar_Type=" & calendar.CType
                sql &= " AND PT.Calendar_Code" & calendar.Code.VBtoSQLEgal
                sql &= " AND P.CompanyCode=PT.CompanyCode"
                sql &= " AND P.Calendar_Type=PT.Calendar_Type"
                sql &= " AND P.Calendar_Code=PT.Calendar_Code"
                sql &= " AND P.PeriodType_Code=PT.Code"
                ' GetPeriodType relies on this order to stop at the first period starting
                ' after the requested date.
                sql &= " ORDER BY P.StartDate, P.EndDate"

                If GD.ExecuteQueryWithResultNoNbr(sql, req) Then
                    Do Until req.EOF = True

                        Dim periodType = New GPeriodType()

                        periodType.Calendar_Code.SQLToVB(req.rdoColumns("Calendar_Code").Value)
                        periodType.Calendar_Type = CType(req.rdoColumns("Calendar_Type").Value, GData.GDeclaration.ECalendarType)
                        periodType.Code.SQLToVB(req.rdoColumns("Code").Value)
                        periodType.CompanyCode.SQLToVB(req.rdoColumns("CompanyCode").Value)
                        periodType.Label.SQLToVB(req.rdoColumns("Label").Value)
                        periodType.ExternalRef.SQLToVB(req.rdoColumns("ExternalRef").Value)

                        Dim periodTypeId = New PeriodTypeIdentifier(periodType)

                        ' Every period of the same type refers to one shared GPeriodType
                        ' instance.
                        If periodTypes.ContainsKey(periodTypeId.ToString) = False Then
                            periodTypes(periodTypeId.ToString) = periodType
                        End If

                        Dim extendedPeriod = New ExtendedPeriod()
                        extendedPeriod.PeriodType = periodTypes(periodTypeId.ToString)
                        extendedPeriod.StartDate = GBasic.GBDate.ConvertDateFromSQL(req.rdoColumns("StartDate").Value)
                        extendedPeriod.EndDate = GBasic.GBDate.ConvertDateFromSQL(req.rdoColumns("EndDate").Value)

                        extendedCalendar.Periods.Add(extendedPeriod)
                        ' The default is taken from the first row, in date order, whose code
                        ' equals the calendar's default period type code.
                        If extendedCalendar.DefaultPeriodType Is Nothing AndAlso calendar.PeriodType_Code.Value = periodType.Code.Value Then
                            extendedCalendar.DefaultPeriodType = periodType
                        End If

                        req.MoveNext()
                    Loop
                Else
                    Exit Sub
                End If

                ' A default period type that has no period in this calendar is read directly.
                If extendedCalendar.DefaultPeriodType Is Nothing AndAlso Not String.IsNullOrEmpty(calendar.PeriodType_Code.Value) Then
                    Dim periodType As New GPeriodType
                    If GD.FindPeriodType(calendar.CompanyCode, calendar.Code, calendar.CType, calendar.PeriodType_Code, periodType) Then
                        extendedCalendar.DefaultPeriodType = periodType
                    End If
                End If
            Catch ex As Exception
                ' Periods already read stay in the cache.
                Exit Sub
            Finally
                ' The result set is closed on every path, including both Exit Sub statements.
                If req IsNot Nothing Then
                    req.Close()
                End If
            End Try
        End If
    End Sub

    Public Function GetDefaultPeriodType(calendar As GCalendar) As GPeriodType
        Dim id = New CalendarIdentifier(calendar).ToString
        If _index.ContainsKey(id) = False Then
            Initialize(calendar)
        End If

        Return _index(id).DefaultPeriodType
    End Function

    ''' <summary>
    ''' Both bounds are inclusive. A period from 1 to 31 March matches 31 March. If the next
    ''' period starts on 2 April, 1 April returns Nothing. When periods overlap, the one with
    ''' the earliest start wins.
    ''' </summary>
    Public Function GetPeriodType(calendar As GCalendar, dateValidity As GBDate) As GPeriodType
        Dim id = New CalendarIdentifier(calendar).ToString
        If _index.ContainsKey(id) = False Then
            Initialize(calendar)
        End If

        Dim extendedCalendar = _index(id)
        For Each period In extendedCalendar.Periods
            ' The list is sorted by start date, so no later period can contain the date.
            If period.StartDate > dateValidity.Value Then
                Return Nothing
            End If
            If period.StartDate <= dateValidity.Value AndAlso period.EndDate >= dateValidity.Value Then
                Return period.PeriodType
            End If
        Next

        Return Nothing

    End Function

End Class


''' <summary>
''' Classe de chemin propre aux fichiers du secteur
''' </summary>
Public Class PathToolkit

    ''' <summary>
    ''' Singleton object
    ''' </summary>
    Private Shared _instance As PathToolkit = Nothing

    Private _companyDirectory As String

    Private ReadOnly _globalModelIndivPath As String
    Private ReadOnly _globalModelRecapPath As String
    Private ReadOnly _companyModelIndivPath As String
    Private ReadOnly _companyModelRecapPath As String
    Private ReadOnly _recapPath As String
    Private ReadOnly _recapBackupPath As String
    Private _companyModelDirectory As String

    ''' <summary>
    ''' Every path is computed once, from the company code current at the first Instance() call.
    ''' A later change of company does not update them.
    ''' </summary>
    Private Sub New()
        _globalModelIndivPath = System.IO.Path.Combine(System.IO.Path.Combine(GBasic.GB.G7Path, "DesignReport"), "ModelIndiv.xls")
        _globalModelRecapPath = System.IO.Path.Combine(System.IO.Path.Combine(GBasic.GB.G7Path, "DesignReport"), "ModelRecap.xls")
        ' For company "C1", this gives GPath\Secteurs\C1, with the sector models under
        ' GPath\Secteurs\C1\ModelXls. The global models sit under G7Path\DesignReport.
        _companyDirectory = System.IO.Path.Combine(System.IO.Path.Combine(GBasic.GB.GPath, "Secteurs"), GGlobal.GICSI.Company.Code.Value)
        _companyModelDirectory = System.IO.Path.Combine(_companyDirectory, "ModelXls")
        _companyModelIndivPath = System.IO.Path.Combine(_companyModelDirectory, "ModelIndiv.xls")
        _companyModelRecapPath = System.IO.Path.Combine(_companyModelDirectory, "ModelRecap.xls")
        _recapPath = System.IO.Path.Combine(_companyDirectory, "Recap.xls")
        _recapBackupPath = System.IO.Path.Combine(_companyDirectory, "Recap.bak")
    End Sub


    ''' <summary>
    ''' Retourne l'instance de la classe de chemin propre aux fichiers du secteur
    ''' </summary>
    Public Shared Function Instance() As PathToolkit
        ' The instance is created on the first call, and the same one is returned after that.
        If _instance Is Nothing Then
            _instance = New PathToolkit()
        End If
        Return _instance
    End Function

    ''' <summary>
    ''' Retourne le chemin de base des dossiers du secteur
    ''' </summary>
    ''' <value>Le chemin de base des dossiers du secteur</value>
    ''' <returns>Le chemin de base des dossiers du secteur</returns>
    Public ReadOnly Property CompanyDirectory As String
        Get
            Return _companyDirectory
        End Get
    End Property

    ''' <summary>
    ''' Retourne le chemin du dossier de modèles
    ''' </summary>
    ''' <value>Le chemin du dossier de modèle</value>
    ''' <returns>Le chemin du dossier de modèle</returns>
    Public ReadOnly Property CompanyModelDirectory As String
        Get
            Return _companyModelDirectory
        End Get
    End Property


#Region "Model"

    ''' <summary>
    ''' Retourne le chemin du ficher "ModelIndiv.xls".
    ''' </summary>
    ''' <remarks>Le ficher "ModelIndiv.xls" est le modèle global,
    ''' celui de base pour tous les secteurs.</remarks>
    ''' <value>Le chemin du ficher "ModelIndiv.xls".</value>
    ''' <returns>Le chemin du ficher "ModelIndiv.xls".</returns>
    Public ReadOnly Property GlobalModelIndivPath As String
        Get
            Return _globalModelIndivPath
        End Get
    End Property

    ''' <summary>
    ''' Retourne le chemin du ficher "ModelRecap.xls".
    ''' </summary>
    ''' <remarks>Le ficher "ModelRecap.xls" est le modèle global,
    ''' celui de base pour tous les secteurs.</remarks>
    ''' <value>Le chemin du ficher "ModelRecap.xls".</value>
    ''' <returns>Le chemin du ficher "ModelRecap.xls".</returns>
    Public ReadOnly Property GlobalModelRecapPath As String
        Get
            Return _globalModelRecapPath
        End Get
    End Property

    ''' <summary>
    ''' Retourne le chemin du ficher "ModelIndiv.xls" du secteur (propre à chaque secteur)
    ''' </summary>
    ''' <value>Le chemin du ficher "ModelIndiv.xls" du secteur.</value>
    ''' <returns>Le chemin du ficher "ModelIndiv.xls" du secteur.</returns>
    Public ReadOnly Property CompanyModelIndivPath As String
        Get
            Return _companyModelIndivPath
        End Get
    End Property

    ''' <summary>
    ''' Retourne le chemin du ficher "ModelRecap.xls" du secteur (propre à chaque secteur)
    ''' </summary>
    ''' <value>Le chemin du ficher "ModelRecap.xls" du secteur.</value>
    ''' <returns>Le chemin du ficher "ModelRecap.xls" du secteur.</returns>
    Public ReadOnly Property CompanyModelRecapPath As String
        Get
            Return _companyModelRecapPath
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Retourne le chemin du fichier Recap
    ''' </summary>
    ''' <value>Le chemin du fichier Recap</value>
    ''' <returns>Le chemin du fichier Recap</returns>
    Public ReadOnly Property RecapPath As String
        Get
            Return _recapPath
        End Get
    End Property

    ''' <summary>
    ''' Retourne le chemin du fichier de sauvegarde du fichier Recap
    ''' </summary>
    ''' <value>Le chemin du fichier de sauvegarde du fichier Recap</value>
    ''' <returns>Le chemin du fichier de sauvegarde du fichier Recap</returns>
    Public ReadOnly Property RecapBackupPath As String
        Get
            Return _recapBackupPath
        End Get
    End Property

    ''' <summary>
    ''' Retourne le chemin du fichier représentant le client spécifié
    ''' </summary>
    ''' <param name="customerCode">Code client.</param>
    ''' <returns>Le chemin du fichier représentant le client spécifié</returns>
    Public Function GetIndivPath(customerCode As String) As String
        ' The customer code is used as the file name unchanged: "C42" gives the sector
        ' folder\C42.xls.
        Return System.IO.Path.Combine(_companyDirectory, customerCode & ".xls")
    End Function

    ''' <summary>
    ''' Indique si le dossier du secteur contient des fichiers "*.xls"
    ''' </summary>
    Public Function CompanyDirectoryHasXls() As Boolean
        ' Returns True only when the sector folder exists and holds at least one .xls file. A
        ' missing folder or one with no .xls file gives False.
        Return System.IO.Directory.Exists(Me.CompanyDirectory) AndAlso System.IO.Directory.GetFiles(Me.CompanyDirectory, "*.xls").Length > 0
    End Function

    ''' <summary>
    ''' Indique si le dossier de modèles du secteur contient des fichiers "*.xls"
    ''' </summary>
    Public Function CompanyModelDirectoryHasXls() As Boolean
        ' Same rule as CompanyDirectoryHasXls, applied to the sector model folder.
        Return System.IO.Directory.Exists(PathToolkit.Instance().CompanyModelDirectory) AndAlso
            System.IO.Directory.GetFiles(PathToolkit.Instance().CompanyModelDirectory, "*.xls").Length > 0
    End Function

End Class
