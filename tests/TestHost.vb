Imports GBasic
Imports Mono.Data.Sqlite
Imports WelmeTec

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Prepares, once per test run, a run folder like the start command's (GPATH and G7PATH with the
''' ini files, the message file, the models and both databases made from the .sql files), then
''' starts the component on it as the suite does.
''' </summary>
Friend Module TestHost
    Private _gpath As String

    Friend ReadOnly Property Root As String
        Get
            Dim folder = AppDomain.CurrentDomain.BaseDirectory
            While Not File.Exists(Path.Combine(folder, "src", "WelmeTec.vbproj"))
                folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
            End While
            Return folder
        End Get
    End Property

    Friend Function GPath() As String
        If _gpath Is Nothing Then
            Dim run = Path.Combine(Path.GetTempPath(), "welmetec-tests-" & Guid.NewGuid().ToString("N"))
            Dim g7path = Path.Combine(run, "g7path")
            _gpath = Path.Combine(run, "gpath")
            Directory.CreateDirectory(Path.Combine(_gpath, "INI"))
            Directory.CreateDirectory(Path.Combine(g7path, "DesignReport"))
            File.Copy(Path.Combine(Root, "src", "WelmeTec.ini"), Path.Combine(_gpath, "INI", "WelmeTec.ini"))
            File.Copy(Path.Combine(Root, "stubs", "Suite.ini"), Path.Combine(_gpath, "INI", "Suite.ini"))
            File.Copy(Path.Combine(Root, "src", "WelmeTec.msg"), Path.Combine(g7path, "WelmeTec.msg"))
            For Each model In Directory.GetFiles(Path.Combine(Root, "src"), "*.xls", SearchOption.AllDirectories)
                File.Copy(model, Path.Combine(g7path, "DesignReport", Path.GetFileName(model)))
            Next
            Execute("Suite.db", File.ReadAllText(Path.Combine(Root, "stubs", "host.sql")))
            Execute("WelmeTec.db", File.ReadAllText(Path.Combine(Root, "src", "WelmeTec.sql")) & File.ReadAllText(Path.Combine(Root, "stubs", "welmetec-sample.sql")))
            ' The Excel stand-in's registration, as the start command makes it (needs write access).
            Try
                Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\Excel.Application\CurVer").SetValue("", "Excel.Application.16")
            Catch ex As Exception When TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is IOException
            End Try
            Environment.SetEnvironmentVariable("GPATH", _gpath)
            Environment.SetEnvironmentVariable("G7PATH", g7path)
        End If
        Return _gpath
    End Function

    ''' <summary>Runs SQL on one of the run folder's databases.</summary>
    Friend Sub Execute(database As String, sql As String)
        Using connection As New SqliteConnection("Data Source=" & Path.Combine(GPath(), database))
            connection.Open()
            Using command = connection.CreateCommand()
                command.CommandText = sql
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>A new GWelmeTec and Init(company), as the suite starts the component.</summary>
    Friend Function Start(company As String, ByRef component As GWelmeTec) As Boolean
        GPath()
        If GGlobal.MDB IsNot Nothing Then GGlobal.MDB.Dispose()
        GGlobal.InitOK = False
        component = New GWelmeTec()
        Return component.Init(New GBString(company))
    End Function
End Module

''' <summary>Runs an action inside the next modal window's message loop, once it is shown.</summary>
Friend Module UiDriver
    Friend Sub WhenShown(action As Action)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub(s, e)
                                   timer.Stop()
                                   action()
                                   timer.Dispose()
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Until the returned timer is stopped, accepts each dialog that opens over
    ''' <paramref name="owner"/> (its OK button, or OK for a message box).
    ''' </summary>
    Friend Function AcceptDialogs(owner As System.Windows.Forms.Form) As System.Windows.Forms.Timer
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub(s, e)
                                   For Each open As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                                       If open IsNot owner AndAlso open.Visible AndAlso open.Modal Then
                                           If open.AcceptButton IsNot Nothing Then open.AcceptButton.PerformClick() Else open.DialogResult = System.Windows.Forms.DialogResult.OK
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function
End Module
