' Tests of the program's jobs, driving the Correction form under X against the database
' stand-in of stubs/ (DSN erpdb). The form looks for lib\ beside the running executable, so the
' tests are a program of their own with the sample lib folder copied beside it.
Module Tests
    ''' <summary>
    ''' Run counts each outcome here, and Main turns a nonzero failed count into exit code 1.
    ''' </summary>
    Private passed, failed As Integer
    ''' <summary>
    ''' Query and Execute use this ODBC connection string to read and reset the table directly,
    ''' without going through the form.
    ''' </summary>
    Private Const StandIn As String = "DSN=erpdb;UID=erp;PWD=erp-pass;"

    ''' <summary>
    ''' WinForms forms and message boxes need a single-threaded apartment on the main thread.
    ''' </summary>
    <STAThread>
    Sub Main(args As String())
        ' StartIn passes "start", so any argument makes this process the child. Answer prints each
        ' message box text to standard output, and the parent reads that output.
        If args.Length > 0 Then
            ' Started by StartRefusals in a folder of its own: the form's refusal ends the process.
            Answer(Sub() Call New Correction().Show())
            ' The child must stop here so that it never runs the test list itself.
            Return
        End If
        ' Run catches every exception, so the tests run in this order even when one fails. Each
        ' test that writes to the table calls ResetTable first.
        Run("start lists only the files with SatelliteAppln=1028", AddressOf StartListsSatelliteFiles)
        Run("start refuses a missing or empty lib folder", AddressOf StartRefusals)
        Run("double-click loads the connection settings", AddressOf DoubleClickLoadsSettings)
        Run("check lists the repeated keys", AddressOf CheckListsRepeatedKeys)
        Run("correction keeps the first row of each key", AddressOf CorrectionKeepsFirstRow)
        Run("correction reports a refused block", AddressOf CorrectionReportsRefusedBlock)
        Console.WriteLine(passed & " passed, " & failed & " failed")
        ' The exit code lets a script see a failure without reading the printed summary.
        Environment.Exit(If(failed = 0, 0, 1))
    End Sub

    ''' <summary>
    ''' A test passes by returning. Any exception, including one thrown by Check, is counted as a
    ''' failure, and its message is printed.
    ''' </summary>
    Private Sub Run(name As String, test As Action)
        Try
            test()
            passed += 1
            Console.WriteLine("ok   " & name)
        Catch ex As Exception
            failed += 1
            Console.WriteLine("FAIL " & name & ": " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The description becomes the exception message, so Run prints it after FAIL.
    ''' </summary>
    Private Sub Check(condition As Boolean, what As String)
        If Not condition Then Throw New Exception(what)
    End Sub

    ' Runs the action, closing each message box that it shows; returns their texts.
    Private Function Answer(action As Action) As String
        ' Each text is added in the order its box was shown. The result is joined with "|", and is
        ' empty when no box appeared.
        Dim texts As New List(Of String)
        ' The timer runs on the UI thread. It can only tick while a message loop is pumping, and
        ' that happens while a modal message box opened by the action is waiting.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms
                    If box.GetType().Name = "MessageBoxForm" Then
                        ' The box text is read from a private field of the message box form that
                        ' Mono uses, by reflection.
                        texts.Add(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                        Console.WriteLine("     shown: " & texts.Last())
                        box.Close()
                        ' Each tick closes at most one box, because closing a form changes
                        ' Application.OpenForms while it is being enumerated.
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        action()
        ' Disposing stops the timer, so later actions keep their boxes open until a new Answer
        ' call starts.
        timer.Dispose()
        Return String.Join("|", texts)
    End Function

    Private Function Find(Of T As Control)(form As Form, name As String) As T
        ' The search includes nested controls. When no control has the name, indexing the empty
        ' result throws, and the test fails.
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Function Shown() As Correction
        Dim form As New Correction()
        ' Show returns at once, unlike ShowDialog, so the test can drive the controls right after
        ' the form's Load handlers have run.
        form.Show()
        Return form
    End Function

    Private Sub DoubleClick(list As ListBox)
        ' Invoking the protected OnDoubleClick raises the DoubleClick event as a user's
        ' double-click would.
        GetType(ListBox).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {EventArgs.Empty})
    End Sub

    ' The form with the sample file loaded and the password typed.
    Private Function Loaded(password As String) As Correction
        Dim form = Shown()
        Dim list = Find(Of ListBox)(form, "lstSSS")
        ' StartListsSatelliteFiles shows that index 0 is the only listed file.
        list.SelectedIndex = 0
        DoubleClick(list)
        ' The password is typed after the load, because loading empties txtPwd.
        Find(Of TextBox)(form, "txtPwd").Text = password
        Return form
    End Function

    Private Function Click(form As Form, button As String) As String
        Return Answer(Sub() Find(Of Button)(form, button).PerformClick())
    End Function

    Private Function Query(sql As String) As DataTable
        ' Fill opens and closes the connection itself. Execute has to open its connection
        ' explicitly.
        Using connection As New OdbcConnection(StandIn)
            Dim table As New DataTable
            Call New OdbcDataAdapter(sql, connection).Fill(table)
            Return table
        End Using
    End Function

    Private Sub Execute(sql As String)
        Using connection As New OdbcConnection(StandIn)
            connection.Open()
            Call New OdbcCommand(sql, connection).ExecuteNonQuery()
        End Using
    End Sub

    Private Sub ResetTable()
        ' The SQL script beside the executable puts the table back to known rows, so each test
        ' sees the same duplicates whatever earlier tests changed.
        Execute(File.ReadAllText(Path.Combine(Application.StartupPath, "tssoc206.sql")))
    End Sub

    Private Sub StartListsSatelliteFiles()
        Using form = Shown()
            Dim items = Find(Of ListBox)(form, "lstSSS").Items
            Check(items.Count = 1 AndAlso items(0).ToString() = "erp.sss", "listed: " & String.Join(", ", items.Cast(Of Object)))
        End Using
    End Sub

    Private Sub StartRefusals()
        ' The old folder is deleted first, so a lib folder left by an earlier run cannot make the
        ' first start succeed.
        Dim folder = Path.Combine(Path.GetTempPath(), "correctionprog-start")
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        ' Only the two executables are copied, so the child's startup folder has no lib folder.
        For Each name In {"CorrectionProg.exe", "CorrectionProg.Tests.exe"}
            File.Copy(Path.Combine(Application.StartupPath, name), Path.Combine(folder, name))
        Next
        Check(StartIn(folder).Contains("shown: Lib folder is not not found."), "no lib folder")
        Directory.CreateDirectory(Path.Combine(folder, "lib"))
        ' The lib folder holds one .txt file with the marker but no .sss file, so it counts as
        ' empty.
        File.WriteAllText(Path.Combine(folder, "lib", "erp.txt"), "SatelliteAppln=1028")
        Check(StartIn(folder).Contains("shown: The lib folder is empty."), "no .sss file")
    End Sub

    Private Function StartIn(folder As String) As String
        ' The executable path is quoted in case the temporary folder contains spaces.
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(folder, "CorrectionProg.Tests.exe") & """ start")
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        Using child = Process.Start(start)
            ' After one minute a hung child is killed. Its output is read only once it has exited.
            If Not child.WaitForExit(60000) Then child.Kill()
            Return child.StandardOutput.ReadToEnd()
        End Using
    End Function

    Private Sub DoubleClickLoadsSettings()
        Using form = Shown()
            Dim list = Find(Of ListBox)(form, "lstSSS")
            Check(Answer(Sub() DoubleClick(list)) = "Select a file from the list", "nothing selected")
            ' A password and a grid are filled in beforehand, so the checks below can show that
            ' loading clears them.
            Find(Of TextBox)(form, "txtPwd").Text = "old"
            Find(Of DataGridView)(form, "gridResult").DataSource = New DataTable
            list.SelectedIndex = 0
            DoubleClick(list)
            Dim boxes = String.Join("|", {"txtDB", "txtServer", "txtDSN", "txtUser", "txtPwd"}.Select(Function(box) Find(Of TextBox)(form, box).Text))
            ' Four boxes come from the file, and the password box is emptied.
            Check(boxes = "erpdb|127.0.0.1|erpdb|erp|", "loaded: " & boxes)
            Check(Find(Of DataGridView)(form, "gridResult").DataSource Is Nothing, "grid not cleared")
        End Using
    End Sub

    Private Sub CheckListsRepeatedKeys()
        ResetTable()
        Using form = Loaded("erp-pass")
            Check(Click(form, "btnCheck") = "", "a message was shown")
            Dim rows = CType(Find(Of DataGridView)(form, "gridResult").DataSource, DataTable).Rows
            ' Each row's values are joined with "/" and the rows are sorted ordinally, so the
            ' result does not depend on query order. For example, "SO'1002" sorts before "SO1001"
            ' because an apostrophe comes before "1".
            Dim keys = String.Join(" ", rows.Cast(Of DataRow).Select(Function(row) String.Join("/", row.ItemArray)).OrderBy(Function(key) key, StringComparer.Ordinal))
            Check(keys = "SO'1002/2/1 SO1001/1/1", "listed: " & keys)
            Check(Find(Of Button)(form, "btnCorrect").Enabled, "Run Correction not enabled")
        End Using
        ' The wrong password must produce the connection-failure message rather than an exception.
        Using form = Loaded("wrong")
            Check(Click(form, "btnCheck").StartsWith("Please check in connect details are correct. Connection failed: "), "wrong password")
        End Using
    End Sub

    Private Sub CorrectionKeepsFirstRow()
        ResetTable()
        Using form = Loaded("erp-pass")
            Click(form, "btnCheck")
            ' The dates written back must not follow the calendar of the user's culture.
            Dim culture = Threading.Thread.CurrentThread.CurrentCulture
            ' The Thai culture uses the Buddhist calendar, where 2026 is 2569. Dates formatted
            ' with the current culture would therefore be written back with the wrong year.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("th-TH")
            Dim said = Click(form, "btnCorrect")
            Threading.Thread.CurrentThread.CurrentCulture = culture
            Check(said = "Correction competed successfully", "no success message")
            Check(Find(Of DataGridView)(form, "gridResult").DataSource Is Nothing, "grid not cleared")
            ' IFNULL shows each NULL as "-", and ordering by orno makes the text comparable.
            Dim rows = Query("SELECT CONCAT_WS(' ', orno, emno, IFNULL(dltm, '-'), IFNULL(actm, '-'), IFNULL(rjtm, '-'), IFNULL(ltct, '-'), upd_flag, atyn + 0) FROM tssoc206 ORDER BY orno").Rows
            Dim table = String.Join(Environment.NewLine, rows.Cast(Of DataRow).Select(Function(row) row(0).ToString()))
            ' Each repeated key keeps one row with upd_flag 0, while SO1003, which had no
            ' duplicate, keeps upd_flag 1.
            Check(table = String.Join(Environment.NewLine,
                "SO'1002 EMP04 2026-03-01 12:30:15 - 2026-03-02 07:00:00 - 0 0",
                "SO1001 EMP01 2026-01-05 08:00:00 2026-01-05 09:00:00 - 2026-01-06 10:00:00 0 1",
                "SO1003 EMP06 2026-05-01 00:00:00 - - - 1 1"), "table after correction:" & Environment.NewLine & table)
            ' Both buttons must report that nothing is left after the first correction.
            Check(Click(form, "btnCorrect") = "No Duplicates found", "second correction")
            Check(Click(form, "btnCheck") = "No Duplicates were found.", "second check")
            Check(Not Find(Of Button)(form, "btnCorrect").Enabled, "Run Correction still enabled")
        End Using
    End Sub

    Private Sub CorrectionReportsRefusedBlock()
        ResetTable()
        ' The constraint makes the database reject any row written with upd_flag 0, so the
        ' correction's writes fail and the form has to report the error.
        Execute("ALTER TABLE tssoc206 ADD CONSTRAINT refuse_zero CHECK (upd_flag <> 0)")
        Using form = Loaded("erp-pass")
            Click(form, "btnCheck")
            Check(Click(form, "btnCorrect").StartsWith("Critical error...correction failed: "), "no error message")
        End Using
    End Sub
End Module
