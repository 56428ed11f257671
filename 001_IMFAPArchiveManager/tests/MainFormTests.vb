Imports System.Reflection
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The Archive Manager's jobs, each through its MainForm as the program shows it, on an IMFAP
''' home that the test makes: the registry values, the folders and mails of its own.
''' </summary>
Public Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' The constructor writes InstallDir and PickupDir under this key, so the form finds the test's
    ''' home through the registry.
    ''' </summary>
    Private Const IMFAP_key As String = "HKEY_LOCAL_MACHINE\SOFTWARE\PelvoDor Software\IMF Archive Processor"
    ''' <summary>
    ''' The GUID in "N" format gives each test instance a folder of its own, so no test sees
    ''' another's mails or folders.
    ''' </summary>
    Private ReadOnly Home As String = Path.Combine(Path.GetTempPath, "imfap-" & Guid.NewGuid.ToString("N"))

    ''' <summary>
    ''' A shared constructor runs before the first instance is made, so the registry path is set
    ''' before any Registry call in New touches it.
    ''' </summary>
    Shared Sub New()
        ' Mono keeps HKEY_LOCAL_MACHINE in files under this folder.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath, "imfap-registry"))
    End Sub

    ''' <summary>
    ''' Order matters: the folders and registry values must exist, and the settings must be reset,
    ''' before any test opens the form and its Load reads them.
    ''' </summary>
    Public Sub New()
        ' These are the five folders the form is shown needing;
        ' StartWithAMissingArchiveFolderShowsTheErrorAndCloses removes one to get the error.
        For Each Folder As String In {"Archive-Limbo", "Archive-Moved", "Archive-ToAdd", "Archive-Deleted", "pickup"}
            Directory.CreateDirectory(Path.Combine(Home, Folder))
        Next
        Registry.SetValue(IMFAP_key, "InstallDir", Home)
        Registry.SetValue(IMFAP_key, "PickupDir", Path.Combine(Home, "pickup"))
        ' AddNowRunsTheBatchInToAdd moves away from this directory to show the batch is found
        ' through InstallDir rather than the current directory.
        Environment.CurrentDirectory = Home
        ' Each test starts from the default settings, less the splash's one second.
        For Each Setting As System.Configuration.SettingsProperty In My.MySettings.Default.Properties
            ' Each setting's default is stored as a string, so it is converted to the property's
            ' type. Without this, the values that SettingsAreSavedAtCloseAndRestoredAtStart saves
            ' at Close, such as an unchecked ConfirmAllDeletions, would carry into later tests.
            My.MySettings.Default(Setting.Name) = ComponentModel.TypeDescriptor.GetConverter(Setting.PropertyType).ConvertFromInvariantString(CStr(Setting.DefaultValue))
        Next
        My.MySettings.Default.ShowSplash = CheckState.Unchecked
        My.MySettings.Default.Save()
    End Sub

    ''' <summary>
    ''' Leaving Home first matters because on Windows a process's current directory inside a folder
    ''' blocks deleting that folder.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = Path.GetTempPath
        Directory.Delete(Home, True)
    End Sub

    ''' <summary>
    ''' Writes a mail file with these header lines into an archive folder of the home.
    ''' </summary>
    Private Function Mail(ByVal Folder As String, ByVal Name As String, ByVal ParamArray Headers() As String) As String
        ' The folder is not created here, so Folder must be one that New made.
        Dim FullName As String = Path.Combine(Home, Folder, Name)
        ' A blank line ends the headers. For example, Mail("Archive-Limbo", "A.EML", "X-SCL: 7")
        ' writes "X-SCL: 7", CRLF, CRLF, "Body", CRLF, and the resubmit test later checks for that
        ' last "Body" line.
        File.WriteAllText(FullName, String.Join(vbCrLf, Headers) & vbCrLf & vbCrLf & "Body" & vbCrLf)
        Return FullName
    End Function

    ''' <summary>
    ''' The grid's rows as "X-Sender|From|SCL", in the grid's order. The grid keeps two characters
    ''' of the SCL, so a one-digit SCL comes with the line's CR, which Trim drops.
    ''' </summary>
    Private Shared Function Rows(ByVal Manager As MainForm) As String()
        With Manager.DataGridView1
            Return Enumerable.Range(0, .Rows.Count).Select(Function(i) CStr(.Item(2, i).Value & "|" & .Item(3, i).Value & "|" & .Item(4, i).Value).Trim).ToArray
        End With
    End Function

    ''' <summary>
    ''' Shows the form as the program does, which runs its Load.
    ''' </summary>
    Private Shared Function Open() As MainForm
        ' Show rather than ShowDialog returns at once, so the test goes on driving the form on the
        ' same STA thread that Ui.Run made.
        Dim Manager As New MainForm
        Manager.Show()
        Return Manager
    End Function

    ''' <summary>
    ''' Raises a control's event as a mouse (or the system) would, through its protected On... method.
    ''' </summary>
    Private Shared Sub Raise(ByVal Target As Object, ByVal Method As String, ByVal e As EventArgs)
        ' GetMethod finds the protected handler by name on the control's runtime type. A
        ' misspelled name gives Nothing, and the Invoke then fails with a NullReferenceException.
        Target.GetType.GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {e})
    End Sub

    ''' <summary>
    ''' A single left click at (5, 5) with no wheel delta, shared by every test that raises a mouse
    ''' event.
    ''' </summary>
    Private Shared ReadOnly LeftClick As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)

    <Fact>
    Public Sub StartListsLimboOrElseMoved()
        Mail("Archive-Limbo", "A.EML", "x-sender: <Spam@Bad.example>", "From: ""Spam"" <spam@bad.example>", "X-SCL: 7")
        Mail("Archive-Limbo", "B.EML", "X-Sender: junk@bad.example", "From: junk@bad.example", "X-SCL: -1")
        Mail("Archive-Moved", "C.EML", "X-Sender: moved@bad.example", "From: moved@bad.example", "X-SCL: 5")
        Ui.Run(Sub()
                   Dim Manager As MainForm = Open()
                   Assert.Equal("IMFAP Archive Manager (Limbo)", Manager.Text)
                   ' The load order of the two Limbo files is not what is tested, so the rows are
                   ' sorted first; "junk" comes before "spam".
                   Assert.Equal({"junk@bad.example|junk@bad.example|-1", "spam@bad.example|spam@bad.example|7"}, Rows(Manager).OrderBy(Function(r) r))
                   Assert.Equal("Total Messages: 2", Manager.TS1Total.Text)
                   Manager.Close()
                   ' Once Limbo is empty, the next Open falls back to Moved, as its title shows.
                   File.Delete(Path.Combine(Home, "Archive-Limbo", "A.EML"))
                   File.Delete(Path.Combine(Home, "Archive-Limbo", "B.EML"))
                   Manager = Open()
                   Assert.Equal("IMFAP Archive Manager (Moved)", Manager.Text)
                   Assert.Equal({"moved@bad.example|moved@bad.example|5"}, Rows(Manager))
                   Manager.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub StartShowsTheSplashOnlyWhenShowSplashIsChecked()
        Ui.Run(Sub()
                   ' This MyApplication is never run. OnCreateSplashScreen is protected, so
                   ' reflection calls it, and with ShowSplash unchecked by the constructor it
                   ' leaves SplashScreen as Nothing.
                   Dim Start As New My.MyApplication
                   Dim CreateSplash As MethodInfo = Start.GetType.GetMethod("OnCreateSplashScreen", BindingFlags.NonPublic Or BindingFlags.Instance)
                   CreateSplash.Invoke(Start, Nothing)
                   Assert.Null(Start.SplashScreen)
                   ' The setting changes only in memory; the next test's constructor resets it.
                   My.MySettings.Default.ShowSplash = CheckState.Checked
                   CreateSplash.Invoke(Start, Nothing)
                   Assert.IsType(Of SplashScreen1)(Start.SplashScreen)
               End Sub)
    End Sub

    <Fact>
    Public Sub StartWithAMissingArchiveFolderShowsTheErrorAndCloses()
        Directory.Delete(Path.Combine(Home, "Archive-Deleted"))
        Ui.Run(Sub()
                   Dim Manager As MainForm = Nothing
                   ' Manager is assigned inside the lambda that Answer runs, so after OK is
                   ' clicked the test can check that the form was disposed.
                   Assert.Equal({"IMFAP subfolder ""Archive-Deleted"" does not exist!"}, Ui.Answer("OK", Sub() Manager = Open()))
                   Assert.True(Manager.IsDisposed)
               End Sub)
        ' Load stops at the error, before the watcher is pointed at the missing Limbo folder.
        Directory.Move(Path.Combine(Home, "Archive-Limbo"), Path.Combine(Home, "Archive-Deleted"))
        Ui.Run(Sub()
                   Dim Manager As MainForm = Nothing, Failures As New List(Of Exception)
                   ' Windows Forms passes exceptions from event handlers to ThreadException
                   ' instead of throwing them, so an empty Failures list shows that the error path
                   ' raised none.
                   AddHandler Application.ThreadException, Sub(o, e) Failures.Add(e.Exception)
                   Assert.Equal({"IMFAP subfolder ""Archive-Limbo"" does not exist!"}, Ui.Answer("OK", Sub() Manager = Open()))
                   Assert.Empty(Failures)
                   Assert.True(Manager.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub GridSortsByTheClickedColumnAndShowsSenderTooltips()
        ' The write times put B before A in the first listing, even though A comes first by name
        ' and by sender.
        File.SetLastWriteTime(Mail("Archive-Limbo", "A.EML", "X-Sender: a@one.example", "From: z@one.example"), #1/2/2024#)
        File.SetLastWriteTime(Mail("Archive-Limbo", "B.EML", "X-Sender: b@two.example", "From: y@two.example"), #1/1/2024#)
        Ui.Run(Sub()
                   Dim Manager As MainForm = Open()
                   With Manager.DataGridView1
                       Assert.Equal({"b@two.example|y@two.example|", "a@one.example|z@one.example|"}, Rows(Manager))
                       ' Row -1 is the header row, so this is a left click on the header of column
                       ' 2 (X-Sender). Sorting by it puts a@ before b@.
                       Raise(Manager.DataGridView1, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(2, -1, 5, 5, LeftClick))
                       Assert.Equal({"a@one.example|z@one.example|", "b@two.example|y@two.example|"}, Rows(Manager))
                       ' The sorted column gets a background colour unlike column 1's.
                       Assert.NotEqual(.Columns(2).DefaultCellStyle.BackColor, .Columns(1).DefaultCellStyle.BackColor)
                       Assert.Equal("a@one.example", .Item(2, 0).FormattedValue)
                       ' Each X-Sender cell carries its own address as its tooltip.
                       Assert.Equal("a@one.example", .Item(2, 0).ToolTipText)
                   End With
                   Manager.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub DetailPaneShowsTheCurrentMail()
        ' A B word and a Q word are separated by one space. That space is dropped between decoded
        ' words, and the Q word's leading "_" gives the space in the expected "Hello Wörld café".
        Dim Raw As String = "=?utf-8?B?SGVsbG8gV8O2cmxk?= =?ISO-8859-1?q?_caf=E9?="
        ' Two x-receiver lines in different forms, a To with a display name, and Cc, Bcc and a
        ' quoted charset each feed a different control of the detail pane.
        Dim FullName As String = Mail("Archive-Limbo", "A.EML", "x-sender: <spam@bad.example>", "x-receiver: alice@corp.example", "x-receiver: <bob@corp.example>",
             "From: spam@bad.example", "To: alice@corp.example, ""Carol"" <carol@corp.example>", "Cc: dave@corp.example", "Bcc: eve@corp.example",
             "Subject: " & Raw, "Content-Type: text/plain; charset=""iso-8859-1""", "X-SCL: 7")
        Ui.Run(Sub()
                   Dim Manager As MainForm = Open()
                   ' The box shows bare addresses joined by "," with no space; the display name
                   ' and brackets are dropped.
                   Assert.Equal("alice@corp.example,carol@corp.example", Manager.TextTo.Text)
                   Assert.Equal("alice@corp.example,bob@corp.example", Manager.TextReceiver.Text)
                   Assert.Equal("Hello Wörld café", Manager.TextSubject.Text)
                   ' The tooltip keeps the raw encoded subject, so both forms can be seen.
                   Assert.Equal(Raw, Manager.ToolTip1.GetToolTip(Manager.TextSubject))
                   Assert.Equal("7", Manager.TextSCL.Text)
                   Assert.True(Manager.CheckBoxCC.Checked AndAlso Manager.CheckBoxBCC.Checked)
                   ' The charset is shown without the quotes it has in Content-Type.
                   Assert.Equal("iso-8859-1", Manager.CodePage.Text)
                   Assert.Contains("To: alice@corp.example", Manager.RawEmail.Text)
                   Assert.Equal("A.EML", Manager.TS1Name.Text)
                   Assert.Equal(New FileInfo(FullName).Length & " Bytes", Manager.TS1Size.Text)
                   ' A double-click on To shows the addresses joined with ", ", unlike the box's
                   ' plain ",".
                   Assert.Equal({"alice@corp.example, carol@corp.example"}, Ui.Answer("OK", Sub() Raise(Manager.TextTo, "OnMouseDoubleClick", LeftClick)))
                   ' Clicking the Bcc check box shows the Bcc address, which has no text box of
                   ' its own.
                   Assert.Equal({"eve@corp.example"}, Ui.Answer("OK", Sub() Raise(Manager.CheckBoxBCC, "OnMouseClick", LeftClick)))
                   Manager.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ArchiveSwitchShowsAnotherFolder()
        Mail("Archive-Limbo", "A.EML", "X-Sender: limbo@bad.example")
        Mail("Archive-ToAdd", "B.EML", "X-Sender: toadd@bad.example")
        Ui.Run(Sub()
                   Dim Manager As MainForm = Open()
                   ' Setting SelectedItem raises the control's change, which reloads the grid from
                   ' Archive-ToAdd and renames the window.
                   Manager.DUDArchive.SelectedItem = "ToAdd"
                   Assert.Equal("IMFAP Archive Manager (ToAdd)", Manager.Text)
                   Assert.Equal({"toadd@bad.example||"}, Rows(Manager))
                   Manager.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub RefreshReadsTheFolderAgain()
        Mail("Archive-Limbo", "A.EML", "X-Sender: a@bad.example")
        Ui.Run(Sub()
                   Dim Manager As MainForm = Open()
                   ' B arrives after the first listing, so only the refresh can make the count 2.
                   Mail("Archive-Limbo", "B.EML", "X-Sender: b@bad.example")
                   Manager.ButtonRefresh.PerformClick()
                   Assert.Equal("Total Messages: 2", Manager.TS1Total.Text)
                   Manager.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteAsksFirstThenDeletesTheSelectedMail()
        Dim A As String = Mail("Archive-Limbo", "A.EML", "X-Sender: a@bad.example")
        Ui.Run(Sub()
                   Dim Manager As MainForm = Open()
                   ' With "No", the mail stays.
                   Assert.Equal({"Usually you would move this to the ToAdd Archive!" & vbCrLf & vbCrLf & "Are you sure you want to delete this?"},
                                Ui.Answer("No", AddressOf Manager.ButtonDelete.PerformClick))
                   Assert.True(File.Exists(A))
                   ' With confirmation off, no dialog opens. A dialog here, with no Answer to
                   ' click it, would block until Ui.Run's 60-second timeout.
                   Manager.ConfirmAllDeletionsToolStripMenuItem.Checked = False
                   Manager.ButtonDelete.PerformClick()
                   Assert.False(File.Exists(A))
                   Assert.Equal("Total Messages: 0", Manager.TS1Total.Text)
                   Manager.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ResubmitMovesTheSelectedMailToPickupUnlessTheNameIsTaken()
        Dim A As String = Mail("Archive-Limbo", "A.EML", "X-Sender: a@bad.example")
        Mail("Archive-Limbo", "B.EML", "X-Sender: b@bad.example")
        ' A file of the same name already in pickup makes B's move fail.
        File.WriteAllText(Path.Combine(Home, "pickup", "B.EML"), "taken")
        Ui.Run(Sub()
                   Dim Manager As MainForm = Open()
                   Dim Select_ = Sub(Name As String)
                                     ' Column 0 holds the file name. Choosing column 1 of that row
                                     ' as CurrentCell makes it the mail the buttons act on.
                                     Dim Row As Integer = Enumerable.Range(0, 2).First(Function(i) CStr(Manager.DataGridView1.Item(0, i).Value) = Name)
                                     Manager.DataGridView1.CurrentCell = Manager.DataGridView1.Item(1, Row)
                                 End Sub
                   Select_("A.EML")
                   Assert.Equal({"Are you sure you want to resubmit this?"}, Ui.Answer("No", AddressOf Manager.ButtonResubmit.PerformClick))
                   Assert.True(File.Exists(A))
                   Manager.ConfirmAllResubmitsToolStripMenuItem.Checked = False
                   Manager.ButtonResubmit.PerformClick()
                   Assert.Equal("Body", File.ReadAllLines(Path.Combine(Home, "pickup", "A.EML")).Last)
                   Select_("B.EML")
                   ' The error leaves B in Limbo. Only B is listed, since A has already gone to
                   ' pickup.
                   Assert.Equal({"An IO Error has occurred, B.EML not deleted/moved!"}, Ui.Answer("OK", AddressOf Manager.ButtonResubmit.PerformClick))
                   Assert.Equal({"b@bad.example||"}, Rows(Manager))
                   Manager.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MoveToAddMovesTheSelectedMail()
        Dim A As String = Mail("Archive-Limbo", "A.EML", "X-Sender: a@bad.example")
        Ui.Run(Sub()
                   Dim Manager As MainForm = Open()
                   Assert.Equal("Move ToAdd", Manager.ButtonToAdd.Text)
                   ' This move asks nothing, so no Answer is needed.
                   Manager.ButtonToAdd.PerformClick()
                   Assert.False(File.Exists(A))
                   Assert.True(File.Exists(Path.Combine(Home, "Archive-ToAdd", "A.EML")))
                   ' Without AddToFilteredList.bat, ToAdd offers no move of a mail onto itself.
                   Manager.DUDArchive.SelectedItem = "ToAdd"
                   Assert.False(Manager.ButtonToAdd.Enabled)
                   Manager.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub AddNowRunsTheBatchInToAdd()
        Dim Batch As String = Path.Combine(Home, "AddToFilteredList.bat")
        ' The batch is a shell script with LF line ends. It moves every ToAdd mail into
        ' Archive-Deleted, which leaves a visible trace that it ran.
        File.WriteAllText(Batch, "#!/bin/sh" & vbLf & "cd """ & Home & """ && mv Archive-ToAdd/*.EML Archive-Deleted/" & vbLf)
        ' The script needs the execute bit to be started as a program; WaitForExit makes sure it
        ' is set before the form starts.
        Process.Start("chmod", "+x """ & Batch & """").WaitForExit()
        Mail("Archive-ToAdd", "A.EML", "X-Sender: a@bad.example")
        ' Started from another folder, the program still finds the batch in the install folder.
        Environment.CurrentDirectory = Path.GetTempPath
        Ui.Run(Sub()
                   Dim Manager As MainForm = Open()
                   Assert.Equal("Move ToAdd", Manager.ButtonToAdd.Text)
                   Manager.DUDArchive.SelectedItem = "ToAdd"
                   ' With the batch in the install folder, the button in ToAdd offers to run it
                   ' instead of moving.
                   Assert.Equal("Add Now", Manager.ButtonToAdd.Text)
                   Manager.ButtonToAdd.PerformClick()
                   Assert.True(File.Exists(Path.Combine(Home, "Archive-Deleted", "A.EML")))
                   ' The grid is re-read after the batch, so the moved mail no longer counts.
                   Assert.Equal("Total Messages: 0", Manager.TS1Total.Text)
                   Manager.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAtCloseAndRestoredAtStart()
        Mail("Archive-Limbo", "A.EML", "X-Sender: a@bad.example")
        Ui.Run(Sub()
                   Dim Manager As MainForm = Open()
                   ' Four things are changed away from their defaults: two menu checks, the sort
                   ' and the bounds. Close then stores them.
                   Manager.ConfirmAllDeletionsToolStripMenuItem.Checked = False
                   Manager.HideWhenViewingToolStripMenuItem.Checked = False
                   Manager.DataGridView1.Sort(Manager.colFrom, ComponentModel.ListSortDirection.Descending)
                   Manager.Bounds = New Rectangle(30, 40, 900, 700)
                   Manager.Close()
                   Manager = Open()
                   Assert.Equal(CheckState.Unchecked, Manager.ConfirmAllDeletionsToolStripMenuItem.CheckState)
                   Assert.Equal(CheckState.Unchecked, Manager.HideWhenViewingToolStripMenuItem.CheckState)
                   ' ConfirmAllResubmits was left alone, so it keeps its default, Checked.
                   Assert.Equal(CheckState.Checked, Manager.ConfirmAllResubmitsToolStripMenuItem.CheckState)
                   Assert.Equal("colFrom", Manager.DataGridView1.SortedColumn.Name)
                   Assert.Equal(SortOrder.Descending, Manager.DataGridView1.SortOrder)
                   Assert.Equal(New Rectangle(30, 40, 900, 700), Manager.Bounds)
                   Manager.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub NewMailAppearsThroughTheWatcherAndTheFolderScan()
        Mail("Archive-Limbo", "A.EML", "X-Sender: a@bad.example")
        Ui.Run(Sub()
                   Dim Manager As MainForm = Open()
                   ' Mono's watcher cannot follow the form's "\" path, so the test raises its event.
                   Mail("Archive-Limbo", "B.EML", "X-Sender: b@bad.example")
                   ' The event carries the Limbo folder and the new file's name, the way the
                   ' watcher reports a created file.
                   Raise(Manager.FileSystemWatcher1, "OnCreated", New FileSystemEventArgs(WatcherChangeTypes.Created, Path.Combine(Home, "Archive-Limbo"), "B.EML"))
                   ' The handler's update may come through queued messages, so the test pumps them
                   ' for up to ten seconds.
                   Ui.WaitFor(Function() Manager.DataGridView1.Rows.Count = 2)
                   Assert.Equal("Total Messages: 2", Manager.TS1Total.Text)
                   ' The scan runs every five minutes; the test does not wait that long.
                   Dim Scan As Timers.Timer = CType(GetType(MainForm).GetField("aTimer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Manager), Timers.Timer)
                   ' Changing a System.Timers.Timer's Interval restarts its countdown, so the next
                   ' scan comes within a tenth of a second.
                   Scan.Interval = 100
                   Mail("Archive-Limbo", "C.EML", "X-Sender: c@bad.example")
                   Ui.WaitFor(Function() Manager.DataGridView1.Rows.Count = 3)
                   ' Stopping the scan before the asserts keeps a later tick from reloading the
                   ' grid while it is read or closed.
                   Scan.Enabled = False
                   Assert.Equal({"a@bad.example||", "b@bad.example||", "c@bad.example||"}, Rows(Manager).OrderBy(Function(r) r))
                   Assert.Equal("Total Messages: 3", Manager.TS1Total.Text)
                   Manager.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub HelpMenuShowsAboutAndReportsAMissingHelpFile()
        Ui.Run(Sub()
                   Dim Manager As MainForm = Open()
                   ' The About box has no msgbox_text field, so Answer records its title, which
                   ' AboutBox1 builds as "About " and the application title.
                   Assert.Equal({"About IMFAP Archive Manager"}, Ui.Answer("OK", AddressOf Manager.AboutToolStripMenuItem.PerformClick))
                   ' With no help file, the message says so and the menu item is disabled, as the
                   ' next assert checks.
                   Assert.Equal({"Help file is missing!" & vbCrLf & vbCrLf & "Help will be disabled."}, Ui.Answer("OK", AddressOf Manager.HelpToolStripMenuItem1.PerformClick))
                   Assert.False(Manager.HelpToolStripMenuItem1.Enabled)
                   ' Exit closes and disposes the form.
                   Manager.ToolStripMenuItemExit.PerformClick()
                   Assert.True(Manager.IsDisposed)
               End Sub)
    End Sub

End Class
