' Stand-in for the suite's GBasic library: value types with their SQL conversions, the component
' database over SQLite (Mono.Data.Sqlite), ini and message files, errors, registry, paths and the
' active season. Written from the component's calls; not the suite's code.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace GBasic

    Public Module GBModule
        Public ReadOnly Property GB As GGBasic
            Get
                Return GBGlobal.Shared
            End Get
        End Property
    End Module

    Public Class GBGlobal
        Friend Shared ReadOnly [Shared] As New GGBasic()
        Public ReadOnly Property GB As GGBasic
            Get
                Return [Shared]
            End Get
        End Property
    End Class

    Public Class GDeclaration
        Public Enum EErrorLevel
            EERRL_Error = 0
            [Error] = 0
            gsbl_Error = 0
            ErrorSimple = 1
            exclamation = 2
        End Enum

        Public Enum HKEY_REGISTRY
            HKEY_CLASSES_ROOT
            HKEY_CURRENT_USER
            HKEY_LOCAL_MACHINE
        End Enum
    End Class

    Public Class GBApplication
        Inherits GDeclaration
    End Class

    ''' <summary>The suite's global services: paths, errors, files and the active season.</summary>
    Public Class GGBasic
        Public Enum EInitMessages
            egbmMisingorIncorrect
            egbmIncorrectFileFormat
        End Enum

        Private _error As New GError()
        Private _suiteIni As GConfig
        Private _suiteDB As GMDB

        Public Shared Function FormatId(companyCode As GBString, code As GBString) As String
            Return companyCode.Value & "-" & code.Value
        End Function

        Public Shared Function MessageForInit(message As EInitMessages) As String
            Select Case message
                Case EInitMessages.egbmIncorrectFileFormat
                    Return "Format de fichier incorrect :"
                Case Else
                    Return "Entrée manquante ou incorrecte :"
            End Select
        End Function

        Public Function Init(withDatabase As Boolean) As Boolean
            If String.IsNullOrEmpty(GPath) OrElse Not Directory.Exists(GPath) Then
                ErrorInitMessage(MessageForInit(EInitMessages.egbmMisingorIncorrect) & " GPATH", "GGBasic", "Init", "")
                Return False
            End If
            _suiteIni = New GConfig()
            _suiteIni.Init(Path.Combine(Path.Combine(GPath, "INI"), "Suite.ini"))
            Return True
        End Function

        Public ReadOnly Property [Error] As GError
            Get
                Return _error
            End Get
        End Property

        Public Sub ErrorInitMessage(msg As String, className As String, method As String, info As String)
            _error.InitWithString(msg, GDeclaration.EErrorLevel.EERRL_Error, className, method, info, "", 0, "")
        End Sub

        Public ReadOnly Property GPath As String
            Get
                Return Environment.GetEnvironmentVariable("GPATH")
            End Get
        End Property

        Public ReadOnly Property G7Path As String
            Get
                Return Environment.GetEnvironmentVariable("G7PATH")
            End Get
        End Property

        ''' <summary>The suite's database, whose connection string Suite.ini gives ([Database] Suite).</summary>
        Public Function SuiteDB() As GMDB
            If _suiteDB Is Nothing Then
                Dim dsn As String = ""
                If _suiteIni Is Nothing Then Init(True)
                If Not _suiteIni.ReadString("Database", "Suite", "", dsn, False) Then
                    ErrorInitMessage(MessageForInit(EInitMessages.egbmMisingorIncorrect) & " Suite.ini", "GGBasic", "SuiteDB", "")
                    Return Nothing
                End If
                Dim db As New GMDB()
                If Not db.Init(dsn) Then Return Nothing
                _suiteDB = db
            End If
            Return _suiteDB
        End Function

        ''' <summary>Start date, end date and label of the season that Suite.ini names ([Season] Active).</summary>
        Friend Function ActiveSeason(ByRef startDate As Date, ByRef endDate As Date, ByRef label As String) As Boolean
            Dim code As String = ""
            If _suiteIni Is Nothing OrElse Not _suiteIni.ReadString("Season", "Active", "", code, False) Then Return False
            Dim db = SuiteDB()
            If db Is Nothing Then Return False
            Dim rs As GMDBResultSet = Nothing
            If Not db.ExecuteQueryWithResultNoNbr("SELECT Label, StartDate, EndDate FROM Season WHERE Code=@p0", rs, code) OrElse rs.EOF Then Return False
            label = CStr(rs.rdoColumns("Label").Value)
            startDate = GBDate.ConvertDateFromSQL(rs.rdoColumns("StartDate").Value)
            endDate = GBDate.ConvertDateFromSQL(rs.rdoColumns("EndDate").Value)
            Return True
        End Function

        Public ReadOnly Property IsSeasonCurrent As Boolean
            Get
                Dim startDate, endDate As Date, label As String = ""
                Return ActiveSeason(startDate, endDate, label) AndAlso Date.Today >= startDate.Date AndAlso Date.Today <= endDate.Date
            End Get
        End Property

        Public ReadOnly Property ActiveSeasonLabel As String
            Get
                Dim startDate, endDate As Date, label As String = ""
                ActiveSeason(startDate, endDate, label)
                Return label
            End Get
        End Property

        Public Function FileIsAccessible(filePath As String, showMessage As Boolean) As Boolean
            Return File.Exists(filePath)
        End Function

        Public Function MakeDirectory(dirPath As String) As Boolean
            Try
                Directory.CreateDirectory(dirPath)
                Return True
            Catch ex As Exception
                _error.InitWithString(ex.Message, GDeclaration.EErrorLevel.EERRL_Error, "GGBasic", "MakeDirectory", dirPath, ex.ToString(), 0, "")
                Return False
            End Try
        End Function

        Public Function CopyFile(source As String, destination As String, overwrite As Boolean) As Boolean
            Try
                File.Copy(source, destination, overwrite)
                Return True
            Catch ex As Exception
                _error.InitWithString(ex.Message, GDeclaration.EErrorLevel.EERRL_Error, "GGBasic", "CopyFile", source, ex.ToString(), 0, "")
                Return False
            End Try
        End Function
    End Class

    Public Class GError
        Public Message As String = ""
        Public Level As GDeclaration.EErrorLevel
        Public ClassName As String = ""
        Public Method As String = ""
        Public Info As String = ""
        Public Description As String = ""
        Public Number As Integer

        Public Sub InitWithString(msg As String, Optional level As GDeclaration.EErrorLevel = GDeclaration.EErrorLevel.EERRL_Error, Optional className As String = "", Optional method As String = "", Optional info As String = "", Optional description As String = "", Optional number As Integer = 0, Optional helpFile As String = "")
            Me.Message = msg
            Me.Level = level
            Me.ClassName = className
            Me.Method = method
            Me.Info = info
            Me.Description = description
            Me.Number = number
        End Sub

        ''' <summary>Takes the text of message <paramref name="msgId"/> of domain <paramref name="domain"/>.</summary>
        Public Sub Init(messages As GMMessage, domain As Integer, msgId As Integer, level As GDeclaration.EErrorLevel, className As String, method As String, info As String, description As String, number As Integer, helpFile As String)
            InitWithString(messages.FindMessage(domain, msgId), level, className, method, info, description, number, helpFile)
        End Sub

        Public Overrides Function ToString() As String
            Dim text As String = Message
            If Info <> "" Then text &= " (" & Info & ")"
            If ClassName <> "" OrElse Method <> "" Then text &= " [" & ClassName & "." & Method & "]"
            Return text
        End Function
    End Class

    Public Class GBString
        Private _value As String = ""

        Public Sub New()
        End Sub

        Public Sub New(value As String)
            Me.Value = value
        End Sub

        Public Property Value As String
            Get
                Return _value
            End Get
            Set(v As String)
                _value = If(v, "")
            End Set
        End Property

        Public Function VBtoSQL() As String
            Return "'" & _value.Replace("'", "''") & "'"
        End Function

        Public Function VBtoSQLEgal() As String
            Return "=" & VBtoSQL()
        End Function

        Public Sub SQLToVB(value As Object)
            Me.Value = ConvertFromSQL(value)
        End Sub

        Public Shared Function ConvertFromSQL(value As Object) As String
            value = GMDBColumn.Unwrap(value)
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return CStr(value)
        End Function

        Public Overrides Function ToString() As String
            Return _value
        End Function
    End Class

    Public Class GBDate
        Public Property Value As Date = Now

        Public Sub New()
        End Sub

        Public Sub New(value As Date)
            Me.Value = value
        End Sub

        Public Sub SQLToVB(value As Object)
            Me.Value = ConvertDateFromSQL(value)
        End Sub

        Public Function DateTimeVBtoSQL(baseType As Integer) As String
            Return "'" & Value.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'"
        End Function

        Public ReadOnly Property DateFormatString As String
            Get
                Return Value.ToString("dd/MM/yyyy")
            End Get
        End Property

        Public Shared Function ConvertDateFromSQL(value As Object) As Date
            value = GMDBColumn.Unwrap(value)
            If value Is Nothing OrElse IsDBNull(value) Then Return Date.MinValue
            If TypeOf value Is Date Then Return CDate(value)
            Return Date.Parse(CStr(value), Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class GBDouble
        Private _value As Double
        Private _isNull As Boolean = True

        Public Property Value As Double
            Get
                Return _value
            End Get
            Set(v As Double)
                _value = v
                _isNull = False
            End Set
        End Property

        Public Function DoubleIsNull() As Boolean
            Return _isNull
        End Function

        Public Sub SQLToVB(value As Object)
            value = GMDBColumn.Unwrap(value)
            If value Is Nothing OrElse IsDBNull(value) Then
                _value = 0
                _isNull = True
            Else
                Me.Value = CDbl(value)
            End If
        End Sub
    End Class

    Public Class GBBoolean
        Public Property Value As Boolean

        Public Sub SQLToVB(value As Object)
            value = GMDBColumn.Unwrap(value)
            If value Is Nothing OrElse IsDBNull(value) Then
                Me.Value = False
            ElseIf TypeOf value Is String Then
                Dim text = CStr(value).Trim()
                Me.Value = (text = "1" OrElse String.Equals(text, "True", StringComparison.OrdinalIgnoreCase))
            Else
                Me.Value = CBool(value)
            End If
        End Sub

        Public Function VBtoSQL(baseType As Integer) As String
            Return If(Value, "1", "0")
        End Function
    End Class

    Public Class GCodeAndCompany
        Public Code As String = ""
        Public CompanyCode As String = ""

        Public Sub New()
        End Sub

        Public Sub New(code As String, companyCode As String)
            Me.Code = code
            Me.CompanyCode = companyCode
        End Sub

        Public Overrides Function ToString() As String
            Return CompanyCode & "-" & Code
        End Function
    End Class

    Public Class GTicketCodeUsage
        Public CompanyCode As String
        Public Code As String
        Public MinUnit As Short

        Public Sub New(companyCode As String, code As String, minUnit As Short)
            Me.CompanyCode = companyCode
            Me.Code = code
            Me.MinUnit = minUnit
        End Sub

        Public Overrides Function ToString() As String
            Return CompanyCode & "-" & Code & "-" & MinUnit
        End Function
    End Class

    ''' <summary>A keyed list of strings; the first item added under a key is kept.</summary>
    Public Class GCollectionGBString
        Private ReadOnly _items As New Dictionary(Of String, GBString)

        Public Sub Add(item As GBString, key As String)
            If Not _items.ContainsKey(key) Then _items.Add(key, item)
        End Sub

        Public Function FindItem(key As String) As GBString
            Dim item As GBString = Nothing
            _items.TryGetValue(key, item)
            Return item
        End Function

        Public Function ExistItem(key As String) As Boolean
            Return _items.ContainsKey(key)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
    End Class

    Public Class GCollectionGCodeAndCompany
        Implements IEnumerable

        Private ReadOnly _items As New List(Of GCodeAndCompany)
        Private ReadOnly _keys As New List(Of String)

        Public Sub Add(item As GCodeAndCompany, key As String, before As Object, after As Object)
            If key IsNot Nothing AndAlso _keys.Contains(key) Then Throw New ArgumentException("Duplicate key: " & key)
            _items.Add(item)
            _keys.Add(key)
        End Sub

        Public Function ExistItem(key As String) As Boolean
            Return _keys.Contains(key)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        ''' <summary>" AND ((code='A' AND company='C') OR ...)"; no limit when the list is empty.</summary>
        Public Function MakeSQLLimitEgal(codeColumn As String, companyColumn As String, withTrim As Boolean) As String
            If _items.Count = 0 Then Return ""
            Return " AND " & Condition(codeColumn, companyColumn)
        End Function

        Public Function MakeSQLLimitDiff(codeColumn As String, companyColumn As String, withTrim As Boolean) As String
            If _items.Count = 0 Then Return ""
            Return " AND NOT " & Condition(codeColumn, companyColumn)
        End Function

        Private Function Condition(codeColumn As String, companyColumn As String) As String
            Dim parts As New List(Of String)
            For Each item In _items
                parts.Add("(" & codeColumn & New GBString(item.Code).VBtoSQLEgal() & " AND " & companyColumn & New GBString(item.CompanyCode).VBtoSQLEgal() & ")")
            Next
            Return "(" & String.Join(" OR ", parts) & ")"
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class GItem
        Public Property Code As String
        Public Property Suffix As String
        Public Property Label As String

        Public Sub New(code As String, suffix As String, label As String)
            Me.Code = code
            Me.Suffix = suffix
            Me.Label = label
        End Sub

        Public Overrides Function ToString() As String
            Return Code & " - " & Label
        End Function
    End Class

    Public Class GItemList
        Inherits List(Of GItem)
    End Class

    ''' <summary>A database connection over SQLite; the connection string is the DSN.</summary>
    Public Class GMDB
        Implements IDisposable

        Private _connection As SqliteConnection
        Private _transaction As SqliteTransaction

        Public ReadOnly Property BaseType As Integer
            Get
                Return 0
            End Get
        End Property

        Public Function Init(dsn As String) As Boolean
            Try
                If String.IsNullOrEmpty(dsn) Then Return False
                Dim builder As New SqliteConnectionStringBuilder(dsn)
                If Not File.Exists(builder.DataSource) Then Return False
                _connection = New SqliteConnection(dsn)
                _connection.Open()
                Return True
            Catch ex As Exception
                GB.Error.InitWithString(ex.Message, GDeclaration.EErrorLevel.EERRL_Error, "GMDB", "Init", dsn, ex.ToString(), 0, "")
                Return False
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If _connection IsNot Nothing Then _connection.Dispose()
            _connection = Nothing
        End Sub

        Private Function Command(sql As String, parameters As Object()) As SqliteCommand
            Dim cmd = _connection.CreateCommand()
            cmd.CommandText = sql
            cmd.Transaction = _transaction
            For i = 0 To parameters.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, parameters(i))
            Next
            Return cmd
        End Function

        Private Function Fail(ex As Exception, sql As String) As Boolean
            GB.Error.InitWithString(ex.Message, GDeclaration.EErrorLevel.EERRL_Error, "GMDB", "Execute", sql, ex.ToString(), 0, "")
            Return False
        End Function

        Public Function ExecuteQuery(sql As String, ParamArray parameters As Object()) As Boolean
            Try
                Using cmd = Command(sql, parameters)
                    cmd.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As Exception
                Return Fail(ex, sql)
            End Try
        End Function

        Public Function ExecuteQueryWithResultNoNbr(sql As String, ByRef rs As GMDBResultSet, ParamArray parameters As Object()) As Boolean
            Try
                Using cmd = Command(sql, parameters)
                    Using reader = cmd.ExecuteReader()
                        rs = New GMDBResultSet(reader)
                    End Using
                End Using
                Return True
            Catch ex As Exception
                Return Fail(ex, sql)
            End Try
        End Function

        Public Function ExecuteQueryWithResult(sql As String, ByRef rs As GMDBResultSet, ByRef count As Integer) As Boolean
            If Not ExecuteQueryWithResultNoNbr(sql, rs) Then Return False
            count = rs.RowCount
            Return True
        End Function

        Public Function BeginTransaction() As Boolean
            Try
                _transaction = _connection.BeginTransaction()
                Return True
            Catch ex As Exception
                Return Fail(ex, "BEGIN")
            End Try
        End Function

        Public Sub EndTransaction(commit As Boolean)
            If _transaction Is Nothing Then Return
            If commit Then _transaction.Commit() Else _transaction.Rollback()
            _transaction.Dispose()
            _transaction = Nothing
        End Sub
    End Class

    Public Class GMDBColumn
        Public ReadOnly Value As Object

        Friend Sub New(value As Object)
            Me.Value = value
        End Sub

        ''' <summary>The value of a column object, or the value itself.</summary>
        Friend Shared Function Unwrap(value As Object) As Object
            Return If(TypeOf value Is GMDBColumn, DirectCast(value, GMDBColumn).Value, value)
        End Function
    End Class

    ''' <summary>A read result held in memory; columns are found by name, case aside.</summary>
    Public Class GMDBResultSet
        Private ReadOnly _names As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _rows As New List(Of Object())
        Private _position As Integer

        Friend Sub New(reader As IDataReader)
            For i = 0 To reader.FieldCount - 1
                If Not _names.ContainsKey(reader.GetName(i)) Then _names.Add(reader.GetName(i), i)
            Next
            While reader.Read()
                Dim values(reader.FieldCount - 1) As Object
                reader.GetValues(values)
                _rows.Add(values)
            End While
        End Sub

        Public ReadOnly Property EOF As Boolean
            Get
                Return _position >= _rows.Count
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return _rows.Count
            End Get
        End Property

        Public Sub MoveNext()
            _position += 1
        End Sub

        Public Sub Close()
        End Sub

        Public ReadOnly Property rdoColumns(name As String) As GMDBColumn
            Get
                Return New GMDBColumn(_rows(_position)(_names(name)))
            End Get
        End Property
    End Class

    ''' <summary>An ini file: [Section] then Key=Value lines; ';' starts a comment; %VAR% is expanded.</summary>
    Public Class GConfig
        Private ReadOnly _values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub Init(filePath As String)
            _values.Clear()
            If Not File.Exists(filePath) Then Return
            Dim section As String = ""
            For Each raw In File.ReadAllLines(filePath, Text.Encoding.UTF8)
                Dim line = raw.Trim()
                If line = "" OrElse line.StartsWith(";") Then Continue For
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    section = line.Substring(1, line.Length - 2).Trim()
                ElseIf line.Contains("=") Then
                    Dim at = line.IndexOf("="c)
                    _values(section & "|" & line.Substring(0, at).Trim()) = line.Substring(at + 1).Trim()
                End If
            Next
        End Sub

        Public Function ReadString(section As String, key As String, defaultValue As String, ByRef value As String, showError As Boolean) As Boolean
            If _values.TryGetValue(section & "|" & key, value) AndAlso value <> "" Then
                value = Environment.ExpandEnvironmentVariables(value)
                Return True
            End If
            value = defaultValue
            Return False
        End Function

        Public Function ReadBoolean(section As String, key As String, defaultValue As Boolean, ByRef value As Boolean) As Boolean
            Dim text As String = ""
            value = defaultValue
            If Not ReadString(section, key, "", text, False) Then Return False
            value = (text = "1" OrElse String.Equals(text, "True", StringComparison.OrdinalIgnoreCase))
            Return True
        End Function
    End Class

    ''' <summary>The message file: an ini file whose sections are domains and whose keys are message ids.</summary>
    Public Class GMMessage
        Private ReadOnly _file As New GConfig()

        Public Function Init(filePath As String) As Boolean
            If Not File.Exists(filePath) Then Return False
            _file.Init(filePath)
            Return True
        End Function

        Public Function FindMessage(domain As Integer, id As Integer) As String
            Dim text As String = ""
            _file.ReadString(CStr(domain), CStr(id), "", text, False)
            Return text
        End Function
    End Class

    ''' <summary>Reads a registry value through Microsoft.Win32.Registry (Mono keeps its own registry).</summary>
    Public Class GRegistry
        Public Property Hkey As GDeclaration.HKEY_REGISTRY
        Public Property Path As String

        Public Function ReadString(ByRef valueName As String, ByRef value As String) As Boolean
            Dim root As Microsoft.Win32.RegistryKey
            Select Case Hkey
                Case GDeclaration.HKEY_REGISTRY.HKEY_CLASSES_ROOT : root = Microsoft.Win32.Registry.ClassesRoot
                Case GDeclaration.HKEY_REGISTRY.HKEY_CURRENT_USER : root = Microsoft.Win32.Registry.CurrentUser
                Case Else : root = Microsoft.Win32.Registry.LocalMachine
            End Select
            Using key = root.OpenSubKey(Path)
                If key Is Nothing Then Return False
                value = CStr(key.GetValue(valueName, ""))
                Return True
            End Using
        End Function
    End Class

End Namespace
