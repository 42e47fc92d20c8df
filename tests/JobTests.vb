' Runs the SQL Server stand-in on this machine for the tests and makes company databases from
' src/accmast.sql, each with one example account whose code has a quote in it.
Public Class StandInFixture
    Implements IDisposable

    Public Const Port As Integer = 14339
    ''' <summary>
    ''' The quote tests that the code handles it; inside SQL literals the tests double it, as
    ''' 'A''01'.
    ''' </summary>
    Public Const Accode As String = "A'01"
    Public Shared ReadOnly Here As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' A GUID gives each fixture its own data folder, and Dispose deletes it.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "pritedex-tests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly standIn As Process

    Public Sub New()
        Directory.CreateDirectory(Folder)
        standIn = Process.Start("mono", String.Format("""{0}"" {1} ""{2}""", Path.Combine(Here, "SqlServerStandIn.exe"), Port, Folder))
        ' Polls for up to about ten seconds (100 tries of 100 ms) and returns at the first
        ' connection that succeeds; if none does, the constructor still returns without an error.
        For tries = 1 To 100
            Try
                Using client As New TcpClient("127.0.0.1", Port)
                    Return
                End Using
            Catch ex As SocketException
                Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Function Connect(company As String) As SqliteConnection
        Dim db As New SqliteConnection("Data Source=" & Path.Combine(Folder, company & ".db"))
        db.Open()
        Return db
    End Function

    Public Function NewCompany() As String
        ' NewCompany runs once per test, from the JobTests constructor, so each test gets a fresh
        ' database named "CO" plus eight hex digits.
        Dim company = "CO" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using db = Connect(company)
            Dim schema As New SqliteCommand(File.ReadAllText(Path.Combine(Here, "accmast.sql")), db)
            schema.ExecuteNonQuery()
            ' The positional insert relies on accmast's columns being in this order: code, five
            ' English fields, then five Tamil ones.
            Dim insert As New SqliteCommand("insert into accmast values (@accode, 'Raman Stores', '12 Main Road', 'Anna Nagar', 'Chennai', '600040', 'ராமன் ஸ்டோர்ஸ்', '12 மெயின் ரோடு', 'அண்ணா நகர்', 'சென்னை', '600040')", db)
            insert.Parameters.AddWithValue("@accode", Accode)
            insert.ExecuteNonQuery()
        End Using
        Return company
    End Function

    Public Function Account(company As String) As DataRow
        Using db = Connect(company)
            Dim adapter As New SqliteDataAdapter("select * from accmast where accode = @accode", db)
            adapter.SelectCommand.Parameters.AddWithValue("@accode", Accode)
            Dim table As New DataTable
            adapter.Fill(table)
            ' Throws when no row has the example code.
            Return table.Rows(0)
        End Using
    End Function

    ' accAccess.nmi beside the program: company id, server, password, user id, account code.
    Public Sub WriteSettings(folder As String, company As String, code As String)
        File.WriteAllLines(Path.Combine(folder, "accAccess.nmi"), {company, "127.0.0.1," & Port, "secret", "sa", code})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        standIn.Kill()
        Directory.Delete(Folder, True)
    End Sub
End Class

' In-process tests show the form in the test host, whose folder is the form's Application.StartupPath;
' those that end in End run PriteDex.exe from the test's own folder.
Public Class JobTests
    Implements IClassFixture(Of StandInFixture), IDisposable

    Private ReadOnly data As StandInFixture
    Private ReadOnly company As String
    Private ReadOnly dialogs As New List(Of String)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own company and a fresh
    ''' settings file in the test host's folder.
    ''' </summary>
    Public Sub New(data As StandInFixture)
        Me.data = data
        company = data.NewCompany()
        data.WriteSettings(Application.StartupPath, company, StandInFixture.Accode)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Path.Combine(Application.StartupPath, "accAccess.nmi"))
    End Sub

    Private Shared Function Field(form As Form, name As String) As Control
        ' Searches nested controls too; throws if no control has the name.
        Return form.Controls.Find(name, True)(0)
    End Function

    Private Shared Function Shown() As frmitemUpdate
        Dim form As New frmitemUpdate
        form.Show()
        ' Handles the queued window messages so the form is fully shown before the test reads its
        ' fields.
        Application.DoEvents()
        Return form
    End Function

    ' Closes each message box that opens over the form while the timer runs, keeping its text.
    Private Function CloseMessageBoxes(form As Form) As IDisposable
        ' A Windows Forms timer ticks only while a message loop runs, such as the one inside a
        ' modal message box, so it can close that box.
        Dim timer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each open In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot form).ToList()
                                       ' Requires every other open form to have a private
                                       ' msgbox_text field; otherwise GetField gives Nothing and
                                       ' the tick throws.
                                       dialogs.Add(open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(open))
                                       open.Close()
                                   Next
                               End Sub
        timer.Start()
        ' Disposing the returned timer stops it, so closing ends with the Using block.
        Return timer
    End Function

    ' A program that ends in End runs as its own process under the display.
    Private Function StartProgram(code As String) As Process
        ' A separate process reads its settings beside PriteDex.exe, not from the test host's
        ' folder.
        data.WriteSettings(StandInFixture.Here, company, code)
        ' Standard output can only be redirected when UseShellExecute is False; the redirect lets
        ' a test read the output after the program exits.
        Return Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(StandInFixture.Here, "PriteDex.exe") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
    End Function

    Private Shared Sub XDoTool(arguments As String)
        Process.Start("xdotool", arguments).WaitForExit()
    End Sub

    <Fact>
    Public Sub StartLoadsTheAccountNamedInTheSettingsEvenWithAQuoteInItsCode()
        Using form = Shown()
            Assert.Equal("A'01", Field(form, "txtAccode").Text)
            Assert.False(Field(form, "txtAccode").Enabled)
            Assert.Equal({"Raman Stores", "12 Main Road", "Anna Nagar", "Chennai", "600040"},
                         {"txtName", "txtaddress1", "txtaddress2", "txtaddress3", "txtaddress4"}.Select(Function(name) Field(form, name).Text))
            Assert.Equal({"ராமன் ஸ்டோர்ஸ்", "12 மெயின் ரோடு", "அண்ணா நகர்", "சென்னை", "600040"},
                         {"txtTam_Name", "txtTam_Address1", "txtTam_Address2", "txtTam_Address3", "txtTam_Address4"}.Select(Function(name) Field(form, name).Text))
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheTamilFieldsKeepsTheEnglishOnesAndCloses()
        Using form = Shown()
            Field(form, "txtTam_Name").Text = "புதிய பெயர்"
            Field(form, "txtTam_Address4").Text = "திருச்சி"
            Using CloseMessageBoxes(form)
                CType(Field(form, "BtnSave"), Button).PerformClick()
            End Using
            ' Clicking Save must both dispose the form and leave its connection closed.
            Assert.True(form.IsDisposed)
            Assert.Equal(ConnectionState.Closed, form.conmaster.State)
        End Using
        ' Exactly one message box may open, and its text must be "Updated".
        Assert.Equal({"Updated"}, dialogs)
        Dim saved = data.Account(company)
        ' The changed Tamil fields take the new text, an untouched Tamil field keeps its value and
        ' the English fields are unchanged.
        Assert.Equal({"புதிய பெயர்", "12 மெயின் ரோடு", "திருச்சி", "Raman Stores", "12 Main Road", "600040"},
                     {"Tam_Name", "Tam_Address1", "Tam_Address4", "Name", "Address1", "Address4"}.Select(Function(column) saved(column)))
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgramAndSavesNothing()
        Using program = StartProgram(StandInFixture.Accode)
            ' --sync blocks until a visible window whose name matches appears, which shows the
            ' program is up.
            XDoTool("search --sync --onlyvisible --name E&xit")
            Thread.Sleep(1500)   ' the window manager's focus
            ' Text typed before exiting must not reach the database, as the final assertion on
            ' Tam_Name checks.
            XDoTool("type xyz")
            ' Alt+X is the access key that the ampersand in "E&xit" marks.
            XDoTool("key alt+x")
            ' WaitForExit returns False if the program is still running after 20 seconds.
            Assert.True(program.WaitForExit(20000))
        End Using
        Assert.Equal("ராமன் ஸ்டோர்ஸ்", data.Account(company)("Tam_Name"))
    End Sub

    <Fact>
    Public Sub EnterMovesFocusToTheNextField()
        ' Tab moves focus only under a message loop, so the form runs as a dialog here.
        Using form As New frmitemUpdate, timer As New Windows.Forms.Timer With {.Interval = 200}
            Dim focused As Control = Nothing, ticks = 0
            AddHandler timer.Tick, Sub()
                                       ticks += 1
                                       ' Waits until the form is active, or gives up waiting after
                                       ' 50 ticks (about 10 s).
                                       If Windows.Forms.Form.ActiveForm IsNot form AndAlso ticks < 50 Then Return
                                       ' The first tick sends Enter; the next one, once focused is
                                       ' set, closes the form, so the asserted control is the one
                                       ' read on that closing tick, after Enter was handled; if
                                       ' ActiveControl was Nothing, Enter is sent again.
                                       If focused Is Nothing Then SendKeys.Send("{ENTER}") Else form.Close()
                                       focused = form.ActiveControl
                                   End Sub
            timer.Start()
            form.ShowDialog()
            Assert.Same(Field(form, "txtTam_Address1"), focused)
        End Using
    End Sub

    <Fact>
    Public Sub ReturnDTReopensTheConnectionAndRunsInTheCallersTransaction()
        Using form = Shown()
            ' Closes the connection so the next call must work with it closed.
            form.conmaster.Close()
            Dim query = "select Name from accmast where accode = 'A''01'"
            Assert.Equal("Raman Stores", form.ReturnDT(query).Rows(0)(0))
            Dim transaction = form.conmaster.BeginTransaction()
            ' An update gives an empty table rather than Nothing.
            Assert.Equal(0, form.ReturnDT("update accmast set Name = 'Changed' where accode = 'A''01'", transaction, True).Rows.Count)
            Assert.Equal("Changed", form.ReturnDT(query, transaction, True).Rows(0)(0))
            transaction.Rollback()
            Assert.Equal("Raman Stores", form.ReturnDT(query).Rows(0)(0))
        End Using
    End Sub

    <Fact>
    Public Sub AFailingQueryShowsItsMessageAndGivesNothing()
        Using form = Shown()
            Using CloseMessageBoxes(form)
                Assert.Null(form.ReturnDT("select * from nosuchtable"))
            End Using
        End Using
        Assert.Contains("no such table: nosuchtable", Assert.Single(dialogs))
    End Sub

    <Fact>
    Public Sub AnAccountThatIsNotLoadedEndsTheProgramBeforeAWindowShows()
        Using program = StartProgram("NOSUCH")
            ' A missing account must end the program within 20 seconds, with exit code 0 and no
            ' input.
            Assert.True(program.WaitForExit(20000))
            Assert.Equal(0, program.ExitCode)
        End Using
        ' A failed lookup shows its message, then ends the program the same way.
        Using db = data.Connect(company)
            ' Without the table, the account lookup fails.
            Call New SqliteCommand("drop table accmast", db).ExecuteNonQuery()
        End Using
        Using program = StartProgram(StandInFixture.Accode)
            XDoTool("search --sync --onlyvisible --name PriteDex")
            Thread.Sleep(1500)   ' the window manager's focus
            ' Return dismisses the window that matched PriteDex.
            XDoTool("key Return")
            Assert.True(program.WaitForExit(20000))
            ' Reads all output after the exit; a NullReferenceException written there would fail
            ' the test.
            Assert.DoesNotContain("NullReferenceException", program.StandardOutput.ReadToEnd())
        End Using
    End Sub
End Class
