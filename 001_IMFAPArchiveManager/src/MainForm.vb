' Lists the mail files (*.EML) held in one of four archive subfolders under an install folder read
' from the registry, shows parsed header details for the selected mail, and lets the user delete
' mails, move them to a pickup folder for resubmission, move them to the ToAdd archive, or run a
' batch file over that archive. Load checks every folder, picks the starting archive and fills the
' grid through LoadTable, which calls ProcessEmail per file. ProcessEmail fills one row, and for
' the first file only it also calls ProcessEmail2 to fill the detail pane. A five-minute timer and
' a FileSystemWatcher add files that arrive later, and GridUpdatesOff/GridUpdatesOn pause both
' around bulk work. RefreshGridFlag and DeleteDetectFlag put off reloads and row removals until a
' later key or mouse event, and window and menu states are kept in My.Settings.
Imports System.Text.RegularExpressions
Imports System.IO
Imports ImfapLib

Public Class MainForm

#Region "Main Form Variables and Constants"

    ''' <summary>
    ''' Also gives the help file name: spaces become underscores, so HelpFile is
    ''' "IMFAP_Archive_Manager.chm".
    ''' </summary>
    Const MainFormText As String = "IMFAP Archive Manager"
    Const AtChar As String = "@"
    Const SpaceChar As String = " "
    Const BackSlashChar As String = "\"
    Const CommaChar As String = ","
    Const DoubleQuote As String = """"
    Const Limbo As String = "Limbo"
    Const Moved As String = "Moved"
    Const ToAdd As String = "ToAdd"
    Const Deleted As String = "Deleted"
    ''' <summary>
    ''' curArchive holds only the short name (Limbo, Moved, ToAdd, Deleted). The folder name is that
    ''' name with this prefix, e.g. "Archive-Limbo", which is why EmailCount(ArchivePrefix &amp;
    ''' curArchive) and curFolder name the same folder.
    ''' </summary>
    Const ArchivePrefix As String = "Archive-"
    Const LimboFolder As String = ArchivePrefix & Limbo
    Const MovedFolder As String = ArchivePrefix & Moved
    Const ToAddFolder As String = ArchivePrefix & ToAdd
    Const DeletedFolder As String = ArchivePrefix & Deleted
    ''' <summary>
    ''' Used only when the registry holds no PickupDir. If this folder exists, Load accepts it
    ''' without prompting and does not write it to the registry.
    ''' </summary>
    Const PickupFolderDefault As String = "C:\Program Files\exchsrvr\mailroot\vsi 1\pickup"
    Const IMFAP_key As String = "HKEY_LOCAL_MACHINE\SOFTWARE\PelvoDor Software\IMF Archive Processor"
    ''' <summary>
    ''' This marker is 23 characters long, matching the Strings.Left(strMore, 23) test in
    ''' ReadEmailHeader. Header text is cut at its first occurrence.
    ''' </summary>
    Const OrigArrivTime As String = "X-OriginalArrivalTime: "
    Const cTopMost As Integer = &H40000
    Const AddNowBatch As String = "AddToFilteredList.bat"
    ''' <summary>
    ''' After Load this always ends with a backslash, so folder names are appended directly.
    ''' </summary>
    Dim ImfapHome As String
    ''' <summary>
    ''' Full path of the shown archive folder without a trailing backslash. It is set only by
    ''' UpdateFolderForArchive, and file names from the grid are joined to it with BackSlashChar.
    ''' </summary>
    Dim curFolder As String
    Dim curArchive As String = Limbo
    Dim PickupFolder As String = PickupFolderDefault
    Dim HelpFile As String = Replace(MainFormText, SpaceChar, "_") & ".chm"
    ''' <summary>
    ''' Slot 0 holds the CC address list and slot 1 the BCC list of the mail in the detail pane. The
    ''' checkbox click handlers show them.
    ''' </summary>
    Dim strCC(2) As Object
    ''' <summary>
    ''' LoadTable sets this to True so that only the first ProcessEmail call after a reload also
    ''' fills the detail pane.
    ''' </summary>
    Dim FirstFlag As Boolean = True
    ''' <summary>
    ''' Stays False until Load has finished, so the SelectedItemChanged event raised while Load sets
    ''' DUDArchive does not trigger a second reload.
    ''' </summary>
    Dim StartedFlag As Boolean = False
    ''' <summary>
    ''' Set when LoadTable cannot clear the grid. The form's KeyDown and MouseMove handlers then
    ''' retry the reload.
    ''' </summary>
    Dim RefreshGridFlag As Boolean = False
    ''' <summary>
    ''' Set by CellEnter when the entered row's file is gone. KeyUp and CellMouseEnter then call
    ''' FixGridDeletion to remove the row.
    ''' </summary>
    Dim DeleteDetectFlag As Boolean = False
    ''' <summary>
    ''' True when the batch file exists in the install folder. It switches the ToAdd button between
    ''' moving mails and running the batch.
    ''' </summary>
    Dim AddNowFlag As Boolean
    ''' <summary>
    ''' SynchronizingObject is set to the form in Load, so Elapsed runs on the UI thread and may
    ''' touch the grid.
    ''' </summary>
    Dim aTimer As New System.Timers.Timer
    Private ImfapLib As New Utils

#End Region

#Region "Start up and Tear Down"

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load the settings
        My.Settings.Reload()
        With My.Settings
            ' Check if there's a splash delay.
            If .ShowSplash = CheckState.Checked Then System.Threading.Thread.Sleep(1000)
            ' Determine the window's dimensions. A hogarthian workaround.
            If .WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.Visible = False
                Me.WindowState = FormWindowState.Normal
                Me.Size = .WindowSize
                Me.Location = .WindowLocation
                Me.Visible = True
            End If
            ' Set the save/prompt states.
            ShowSplashToolStripMenuItem.CheckState = .ShowSplash
            ConfirmAllDeletionsToolStripMenuItem.CheckState = .ConfirmDelete
            ConfirmAllResubmitsToolStripMenuItem.CheckState = .ConfirmResubmit
            HideWhenViewingToolStripMenuItem.CheckState = .ViewingHide
            ' Set the sort column.
            Dim sDir As System.ComponentModel.ListSortDirection
            If .SortDirection = System.Windows.Forms.SortOrder.Ascending Then
                sDir = System.ComponentModel.ListSortDirection.Ascending
            Else
                sDir = System.ComponentModel.ListSortDirection.Descending
            End If
            ' The column is looked up by the name that FormClosing stored from SortedColumn.Name.
            ' This makes the grid sorted before any rows exist, and LoadTable later depends on
            ' that.
            DataGridView1.Sort(DataGridView1.Columns.Item(.SortColumn), sDir)
        End With
        ' Load the basic settings.
        ImfapHome = My.Computer.Registry.GetValue _
         (IMFAP_key, "InstallDir", Nothing)
        ' Get IMFAP's home.
        If ImfapHome = Nothing Then
            MsgBox("Can't read install folder for IMFAP!", _
             MsgBoxStyle.OkOnly Or _
             MsgBoxStyle.Critical)
            ' Application.Exit returns to this method, so Load stops here before the form closes.
            Application.Exit()
            Exit Sub
        End If
        ' Check that it exists.
        If Not Directory.Exists(ImfapHome) Then
            MsgBox("IMFAP install folder does not exist!", _
             MsgBoxStyle.OkOnly Or _
             MsgBoxStyle.Critical)
            Application.Exit()
            Exit Sub
        End If
        ' If needed, terminate IMFAP Home with a backslash.
        If Strings.Right(ImfapHome, 1) <> BackSlashChar Then _
         ImfapHome = ImfapHome & BackSlashChar
        ' Check that all the Archive sub-folder exists.
        If Not Directory.Exists(ImfapHome & LimboFolder) Then
            MsgBox("IMFAP subfolder " & DoubleQuote & LimboFolder & DoubleQuote & _
             " does not exist!", _
             MsgBoxStyle.OkOnly Or _
             MsgBoxStyle.Critical)
            Application.Exit()
            Exit Sub
        End If
        If Not Directory.Exists(ImfapHome & MovedFolder) Then
            MsgBox("IMFAP subfolder " & DoubleQuote & MovedFolder & DoubleQuote & _
             " does not exist!", _
             MsgBoxStyle.OkOnly Or _
             MsgBoxStyle.Critical)
            Application.Exit()
            Exit Sub
        End If
        If Not Directory.Exists(ImfapHome & ToAddFolder) Then
            MsgBox("IMFAP subfolder " & DoubleQuote & ToAddFolder & DoubleQuote & _
             " does not exist!", _
             MsgBoxStyle.OkOnly Or _
             MsgBoxStyle.Critical)
            Application.Exit()
            Exit Sub
        End If
        If Not Directory.Exists(ImfapHome & DeletedFolder) Then
            MsgBox("IMFAP subfolder " & DoubleQuote & DeletedFolder & DoubleQuote & _
             " does not exist!", _
             MsgBoxStyle.OkOnly Or _
             MsgBoxStyle.Critical)
            Application.Exit()
            Exit Sub
        End If
        ' Get the pickup folder and see if it exists.
        Dim regPickup As String = My.Computer.Registry.GetValue _
         (IMFAP_key, "PickupDir", Nothing)
        ' With no PickupDir value, the loop prompts only while PickupFolder does not exist.
        ' BrowseForPickupFolder returns True even after rejecting a folder, so the loop asks
        ' again. Only Cancel leaves the loop by exiting.
        If regPickup = Nothing Then
            ' Prompt user for it.
            ' Pickup Directory.
            Do Until Directory.Exists(PickupFolder)
                MsgBox("A valid Pickup (resubmit) folder needs to be selected!", _
                 MsgBoxStyle.OkOnly Or _
                 MsgBoxStyle.Exclamation)
                If BrowseForPickupFolder() = False Then
                    Application.Exit()
                    Exit Sub
                End If
            Loop
        Else
            PickupFolder = regPickup
        End If
        ' Also catches a registry value that names a folder which no longer exists.
        If Not Directory.Exists(PickupFolder) Then
            MsgBox("Pickup (resubmit) folder does not exist!", _
             MsgBoxStyle.OkOnly Or _
             MsgBoxStyle.Critical)
            Application.Exit()
            Exit Sub
        End If
        ' determine which Archive to display.
        If EmailCount(LimboFolder) = 0 Then
            If EmailCount(MovedFolder) <> 0 Then
                curArchive = Moved
            End If
        End If
        ' Determine which Add Now option.
        AddNowFlag = File.Exists(ImfapHome & AddNowBatch)
        ' setup all variables for this folder.
        DUDArchive.Text = curArchive
        DUDArchive.SelectedItem = curArchive
        UpdateFolderForArchive(curArchive)
        ' Setup the periodic read of the folder.
        AddHandler aTimer.Elapsed, AddressOf OnTimedEventFolder
        ' 300000 ms is five minutes between CheckForNewEmails scans. These scans catch files the
        ' watcher missed.
        aTimer.Interval = 300000
        aTimer.SynchronizingObject = Me
        GC.KeepAlive(aTimer)
        ' Turn off events until load is finished.
        GridUpdatesOff()
        LoadTable(False)
        ' Turn the events back on.
        GridUpdatesOn()
        StartedFlag = True
        ' Set Help source.
        Me.HelpProvider1.HelpNamespace = HelpFile
        ' Activate application.
        Activate()
    End Sub

    ''' <summary>
    ''' Runs the reload that LoadTable put off after a failed Rows.Clear.
    ''' </summary>
    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Capture any earlier events.
        If RefreshGridFlag = True Then LoadTable(False)
    End Sub

    Private Sub MainForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Capture any earlier events.
        If RefreshGridFlag = True Then LoadTable(False)
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' While minimized, the saved state, size and location stay as SizeChanged and
        ' LocationChanged last recorded them, so the next start restores the last normal or
        ' maximized window.
        If Me.WindowState <> FormWindowState.Minimized Then
            ' Save off the windows state, size and location.
            If Me.WindowState = FormWindowState.Maximized Then
                My.Settings.WindowState = Me.WindowState
            Else
                My.Settings.WindowState = FormWindowState.Normal
            End If
            ' A size below MinimumSize in either dimension is saved as MinimumSize. For example,
            ' 300x200 with a minimum of 400x300 is saved as 400x300.
            If Me.Size.Height < Me.MinimumSize.Height Or _
             Me.Size.Width < Me.MinimumSize.Width Then
                My.Settings.WindowSize = Me.MinimumSize
            Else
                My.Settings.WindowSize = Me.Size
            End If
            My.Settings.WindowLocation = Me.Location
        End If
        ' Save off settings and exit.
        My.Settings.ShowSplash = ShowSplashToolStripMenuItem.CheckState
        My.Settings.ConfirmDelete = ConfirmAllDeletionsToolStripMenuItem.CheckState
        My.Settings.ConfirmResubmit = ConfirmAllResubmitsToolStripMenuItem.CheckState
        My.Settings.ViewingHide = HideWhenViewingToolStripMenuItem.CheckState
        ' Load uses this column name and direction to sort the grid on the next start.
        My.Settings.SortColumn = DataGridView1.SortedColumn.Name
        My.Settings.SortDirection = DataGridView1.SortOrder
        My.Settings.Save()
    End Sub

    Private Sub MainForm_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Keeps the saved window values current during the session, using the same rules as
        ' FormClosing, so a form closed while minimized still restores correctly.
        If Me.WindowState <> FormWindowState.Minimized Then
            ' Don't mess with window if minimized.
            If Me.WindowState = FormWindowState.Maximized Then
                My.Settings.WindowState = Me.WindowState
            Else
                My.Settings.WindowState = FormWindowState.Normal
            End If
            If Me.Size.Height < Me.MinimumSize.Height Or _
             Me.Size.Width < Me.MinimumSize.Width Then
                My.Settings.WindowSize = Me.MinimumSize
            Else
                My.Settings.WindowSize = Me.Size
            End If
        End If
    End Sub

    Private Sub MainForm_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        ' Ignore changes in location if the form is minimized.
        If Me.WindowState <> FormWindowState.Minimized Then
            My.Settings.WindowLocation = Me.Location
        End If
    End Sub

    ''' <summary>
    ''' Runs on the form's thread because of the timer's SynchronizingObject.
    ''' </summary>
    Private Sub OnTimedEventFolder(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        ' Hook into file checking.
        CheckForNewEmails()
    End Sub

    ''' <summary>
    ''' strFolder is a folder name such as "Archive-Moved", not a full path. Dir keeps a single
    ''' shared enumeration that Dir() continues, so this must never be called from inside another
    ''' Dir loop, or that loop's position is lost.
    ''' </summary>
    Private Function EmailCount(ByVal strFolder) As Integer
        ' Determine # of files in Archive folder.
        Dim emlCount As Integer = 0
        Dim File As String = Dir(ImfapHome & strFolder & BackSlashChar & "*.EML")
        Do While File <> ""
            emlCount += 1
            File = Dir()
        Loop
        Return emlCount
    End Function

    ''' <summary>
    ''' NoToggleGridUpdates True means the timer and watcher keep their current state throughout.
    ''' Otherwise they are paused only if at least one is running, and resumed afterwards. Example:
    ''' called while both are already off, ToggleFlag is False and the caller stays responsible for
    ''' turning them on.
    ''' </summary>
    Private Sub LoadTable(ByVal NoToggleGridUpdates As Boolean)
        ' Flag to temporarily stop and re-enable the file synch events.
        Dim ToggleFlag As Boolean
        If (aTimer.Enabled Or FileSystemWatcher1.EnableRaisingEvents) And Not NoToggleGridUpdates Then
            ToggleFlag = True
        Else
            ToggleFlag = False
        End If

        ' Loop through all of the e-mail files in this folder
        ' and populate the DataGridView appropriately.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Rows are rebuilt from disk, so any pending deleted-row check is dropped. FirstFlag makes
        ' the first file's details load into the pane.
        DeleteDetectFlag = False
        FirstFlag = True
        ' Turn off events until load is finished.
        If ToggleFlag Then GridUpdatesOff()
        Try
            DataGridView1.Rows.Clear()
        Catch x As System.InvalidOperationException
            If RefreshGridFlag Then
                MsgBox("An unforeseen error has occurred, the application must exit!", _
                MsgBoxStyle.OkOnly Or _
                MsgBoxStyle.Critical)
                Application.Exit()
            End If
            ' Here it is likely that the LoadTable function was called twice due to 
            ' grid updates having been backed-up. The resulting deleted emails on the 
            ' grid are scheduled for a reload after the current reload is finished.
            RefreshGridFlag = True
            ' A second failure while a reload is already pending ends the application. Otherwise
            ' the pending reload runs on the form's next KeyDown or MouseMove, and the timer and
            ' watcher paused above run again meanwhile.
            If ToggleFlag Then GridUpdatesOn()
            Exit Sub
        End Try
        ' Reached only after a successful clear, so a deferred reload is no longer pending.
        RefreshGridFlag = False
        ' Attempt a workaround to stop a erroneous visual display glitch. 
        DataGridView1.Refresh()
        ClearEmail(True)
        TS1Total.Text = ""
        ' The bar runs from 1 to the number of .EML files and steps once per file. With zero files
        ' it stays hidden.
        pBar1.Maximum = EmailCount(ArchivePrefix & curArchive)
        If pBar1.Maximum > 0 Then
            pBar1.Visible = True
            pBar1.Minimum = 1
            pBar1.Value = 1
            pBar1.Step = 1
        End If
        If pBar1.Maximum > 1 Then
            ' "#,###,##0" groups thousands, so 1234 files shows "Processing 1,234 files ...". The
            ' status strip and archive selector are repainted now because the loop below holds the
            ' UI thread.
            TS1Name.Text = "Processing " & Format(pBar1.Maximum, "#,###,##0") & " files ..."
            StatusStrip1.Refresh()
            DUDArchive.Refresh()
        End If
        ' EmailCount is called before this loop and never inside it, so the shared Dir enumeration
        ' stays intact while ProcessEmail runs.
        Dim File As String = Dir(curFolder & BackSlashChar & "*.EML")
        Do While File <> ""
            ProcessEmail(File)
            File = Dir()
            If pBar1.Maximum > 0 Then pBar1.PerformStep()
        Loop
        DisplayTotal()
        Dim SortDirec As ComponentModel.ListSortDirection
        ' Rows.Add appends without sorting, so the grid is re-sorted by its existing column and
        ' direction. Selecting cell (1,0) raises CellEnter, which loads the top row's details.
        If DataGridView1.Rows.Count > 0 Then
            If DataGridView1.SortOrder = System.Windows.Forms.SortOrder.Ascending Then
                SortDirec = System.ComponentModel.ListSortDirection.Ascending
            Else
                SortDirec = System.ComponentModel.ListSortDirection.Descending
            End If
            DataGridView1.Sort(DataGridView1.SortedColumn, SortDirec)
            DataGridView1.CurrentCell = DataGridView1.Item(1, 0)
        End If
        If ToggleFlag Then
            ' Turn the events back on.
            GridUpdatesOn()
        End If
        pBar1.Visible = False
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Called after any change to the row count: it updates the status total, button states and
    ''' tray balloon text together.
    ''' </summary>
    Private Sub DisplayTotal()
        TS1Total.Text = "Total Messages: " & _
         Format(DataGridView1.Rows.Count, "#,###,##0")
        UpdateButtonsForArchive(curArchive)
        NotifyIcon1.BalloonTipText = "Current Archive Folder: " & curArchive & _
         RepeatString(vbCrLf, 2) & TS1Total.Text
    End Sub

    ''' <summary>
    ''' RefreshFlag True repaints the fields at once. LoadTable passes True so the cleared pane
    ''' shows before the long file loop starts.
    ''' </summary>
    Private Sub ClearEmail(ByVal RefreshFlag As Boolean)
        TextTo.Text = "": ToolTip1.SetToolTip(TextTo, "")
        TextReceiver.Text = "": ToolTip1.SetToolTip(TextReceiver, "")
        TextSubject.Text = "": ToolTip1.SetToolTip(TextSubject, "")
        TextSCL.Text = ""
        CheckBoxCC.CheckState = CheckState.Unchecked
        CheckBoxBCC.CheckState = CheckState.Unchecked
        RawEmail.Text = ""
        strCC(0) = "": strCC(1) = ""
        CodePage.Text = "": ToolTip1.SetToolTip(CodePage, "")
        TS1Name.Text = ""
        TS1Size.Text = ""
        If RefreshFlag Then
            TextTo.Refresh()
            TextReceiver.Refresh()
            TextSubject.Refresh()
            TextSCL.Refresh()
            CheckBoxCC.Refresh()
            CheckBoxBCC.Refresh()
            RawEmail.Refresh()
            CodePage.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The name must be one of the four archive names. The watcher is pointed at the new folder,
    ''' and the form and tray titles show, for example, "IMFAP Archive Manager (Moved)".
    ''' </summary>
    Private Sub UpdateFolderForArchive(ByVal Archive As String)
        curArchive = Archive
        Select Case Archive
            Case Limbo
                curFolder = LimboFolder
            Case Moved
                curFolder = MovedFolder
            Case ToAdd
                curFolder = ToAddFolder
            Case Deleted
                curFolder = DeletedFolder
        End Select
        curFolder = ImfapHome & curFolder
        FileSystemWatcher1.Path = curFolder
        Me.Text = MainFormText & " (" & curArchive & ")"
        NotifyIcon1.Text = Me.Text
    End Sub

    Private Sub UpdateButtonsForArchive(ByVal Archive As String)
        ' Without AddNowFlag the ToAdd button and menu labels keep whatever text they already had.
        Dim IsNotEmpty As Boolean = (DataGridView1.Rows.Count > 0)
        If AddNowFlag Then
            Dim strToolName As String
            If Archive = ToAdd Then
                strToolName = "&Add Now"
                ToolTip1.SetToolTip(ButtonToAdd, "Process emails in the ToAdd Archive " & _
                 "folder and add to the filtered files.")
            Else
                strToolName = "&Move ToAdd"
                ToolTip1.SetToolTip(ButtonToAdd, "Move the selected emails to the ToAdd " & _
                 "Archive folder for later processing.")
            End If
            ' Mid(..., 2) drops the leading "&" mnemonic for the button. For example, "&Add Now"
            ' becomes "Add Now", while the menu items keep the mnemonic.
            ButtonToAdd.Text = Mid(strToolName, 2)
            ToAddToolStripMenuItem1.Text = strToolName
            ToAddToolStripMenuItem.Text = strToolName
        End If
        ButtonView.Enabled = IsNotEmpty
        ButtonDelete.Enabled = IsNotEmpty
        ButtonResubmit.Enabled = IsNotEmpty
        ' Moving to ToAdd is offered only from Limbo. In ToAdd the button is offered only as Add Now,
        ' because moving a mail onto itself would delete it.
        ButtonToAdd.Enabled = ((Archive = Limbo) Or (Archive = ToAdd And AddNowFlag)) And (IsNotEmpty)
        DeleteToolStripMenuItem1.Enabled = ButtonDelete.Enabled
        ResubmitToolStripMenuItem1.Enabled = ButtonResubmit.Enabled
        ToAddToolStripMenuItem1.Enabled = ButtonToAdd.Enabled
        ViewWithOutlookExpressToolStripMenuItem1.Visible = IsNotEmpty
        ToolStripSeparator4.Visible = IsNotEmpty
        DeleteToolStripMenuItem.Enabled = ButtonDelete.Enabled
        ResubmitToolStripMenuItem.Enabled = ButtonResubmit.Enabled
        ToAddToolStripMenuItem.Enabled = ButtonToAdd.Enabled
        ViewWithOutlookExpressToolStripMenuItem.Visible = IsNotEmpty
        ToolStripSeparator2.Visible = IsNotEmpty
    End Sub

    ''' <summary>
    ''' Returns True when at least one file was added. It only adds files: rows whose files have
    ''' vanished stay until something else removes them.
    ''' </summary>
    Private Function CheckForNewEmails() As Boolean
        ' Check for any newly added emails.
        Dim NewEmailAdded As Boolean = False
        ' An empty grid with files on disk gets a full reload instead, which also fills the detail
        ' pane through FirstFlag.
        If DataGridView1.Rows.Count = 0 AndAlso EmailCount(ArchivePrefix & curArchive) > 0 Then
            ' If grid is empty and folder is not, 
            ' then reload the darned grid all over again.
            NewEmailAdded = True
            LoadTable(False)
        Else
            Dim File As String = Dir(curFolder & BackSlashChar & "*.EML")
            Do While File <> ""
                ' OnGrid scans every row for each file, so a scan costs about files times rows
                ' comparisons.
                If Not OnGrid(File) Then
                    NewEmailAdded = True
                    ProcessEmail(File)
                End If
                File = Dir()
            Loop
        End If
        ' Check if there is anything new to be displayed.
        If NewEmailAdded Then DisplayTotal()
        Return NewEmailAdded
    End Function

    ''' <summary>
    ''' Compares against column 0, which holds the bare file name set by ProcessEmail. An empty grid
    ''' returns False.
    ''' </summary>
    Private Function OnGrid(ByVal Email) As Boolean
        ' Determine if this email is already in the datagrid.
        OnGrid = False
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If Email = DataGridView1.Item(0, i).Value Then
                OnGrid = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Fills five cells: file name, last write time, x-sender address, From address and X-SCL
    ''' value. Only the first match of each header is used.
    ''' </summary>
    Private Sub ProcessEmail(ByVal EmlFileName As String)
        ' Load the pertinent data from the Email into the DataGridView.
        Dim EmlFullName As String = curFolder & BackSlashChar & EmlFileName
        Dim fi As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(EmlFullName)
        Dim EmailHead As String = ReadEmailHeader(EmlFullName, fi.Length)
        Dim gridRowItems(5) As Object
        gridRowItems(0) = fi.Name : gridRowItems(1) = fi.LastWriteTime
        Dim tmpStr As String, iStart As Integer, iEnd As Integer
        ' "x-sender: " is 10 characters, so iStart + 10 is the first character of its value, read
        ' up to the next CRLF. CompareMethod.Text makes the search case-insensitive and lets it
        ' match anywhere in the header text.
        iStart = InStr(EmailHead, "x-sender: ", CompareMethod.Text)
        If iStart > 0 Then
            iStart = iStart + 10
            iEnd = InStr(iStart, EmailHead, vbCrLf)
            tmpStr = GetAddress(Strings.Mid(EmailHead, iStart, iEnd - iStart))
        Else
            tmpStr = ""
        End If
        gridRowItems(2) = tmpStr
        ' Check for Sender and Receiver header pickup.
        iStart = InStr(EmailHead, vbLf & "From:", CompareMethod.Text)
        If iStart > 0 Then
            iStart = iStart + 6
            iEnd = InStr(iStart, EmailHead, vbCrLf)
            tmpStr = GetAddress(Strings.Mid(EmailHead, iStart, iEnd - iStart))
        Else
            tmpStr = ""
        End If
        gridRowItems(3) = tmpStr
        ' Check for X-SCL.
        iStart = InStr(EmailHead, "X-SCL: ", CompareMethod.Text)
        If iStart > 0 Then
            ' Only the two characters after "X-SCL: " are taken and trimmed. For example, "X-SCL:
            ' 5" followed by CRLF gives "5". The detail pane instead reads the value to the end of
            ' the line.
            tmpStr = Trim(Strings.Mid(EmailHead, iStart + 7, 2))
        Else
            tmpStr = ""
        End If
        gridRowItems(4) = tmpStr
        DataGridView1.Rows.Add(gridRowItems)
        ' Detail loading reads the whole file again, so it is done only for the first row of a
        ' load.
        If FirstFlag Then
            FirstFlag = False
            ProcessEmail2(EmlFileName)
        End If
    End Sub

    ''' <summary>
    ''' Files under 100000 bytes are read whole and cut at the arrival-time marker. Larger files are
    ''' read line by line and stop at a line starting with that marker, so only the part before it
    ''' is kept. Read errors are swallowed and leave an empty or partial string, which gives empty
    ''' cells rather than a failure.
    ''' </summary>
    Private Function ReadEmailHeader(ByVal strFile As String, ByVal FileLength As Integer) As String
        Dim strWord As String = ""
        If FileLength < 100000 Then
            Try
                strWord = My.Computer.FileSystem.ReadAllText(strFile)
            Catch ex As Exception
            End Try
            ' Remove Postfix for exactly all characters after the original arrival time,
            ' since spam senders sometimes place characters after the last signature 
            ' which are not consistent with header info.
            Dim i As Integer = InStr(strWord, OrigArrivTime, CompareMethod.Text)
            If i > 0 Then strWord = Strings.Left(strWord, i - 1)
        Else
            Try
                'Create a New Instance of a TextReader
                Using MyReader As TextReader = New StreamReader(strFile)
                    Do
                        Dim strMore As String = MyReader.ReadLine
                        'Check If EOF
                        If strMore Is Nothing OrElse _
                         StrComp(Strings.Left(strMore, 23), _
                         OrigArrivTime, CompareMethod.Text) = 0 Then Exit Do
                        ' ReadLine strips line endings, so each line is rebuilt with CRLF, the
                        ' terminator the callers search for.
                        strWord = strWord & strMore & vbCrLf
                    Loop While True
                    MyReader.Close()
                End Using
            Catch ex As Exception
            End Try
        End If
        Call FixLineTerminators(strWord)
        ' Tabs become spaces so that "header:<tab>value" matches the "header: " searches in
        ' ProcessEmail.
        Return Replace(strWord, vbTab, SpaceChar)
    End Function

    ''' <summary>
    ''' The argument is changed in place. The regex finds an LF not preceded by CR; if one exists,
    ''' all CRLF and lone CR become LF, and then every LF becomes CRLF. Example: "a" LF "b" CRLF
    ''' gives "a" CRLF "b" CRLF. Text without any bare LF after its first character is left
    ''' untouched, including lone CRs.
    ''' </summary>
    Private Sub FixLineTerminators(ByRef strIn)
        Dim myRegex As New Regex("[^\r]\n")
        Dim MyMatch = myRegex.Match(strIn)
        ' Fix dangling Linefeeds.
        If MyMatch.Success Then
            strIn = Replace(Replace(Replace _
             (strIn, vbCrLf, vbLf), vbCr, vbLf), vbLf, vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Reads the bytes once and decodes them with the system default code page. If the first
    ''' Content-Type header names a charset with a different Windows code page, the same bytes are
    ''' decoded again with that charset. RawEmail shows the whole decoded file, while the fields use
    ''' the part before the arrival-time marker.
    ''' </summary>
    Private Sub ProcessEmail2(ByVal EmlFileName As String)
        ' Load the detailed data from the Email into the form.
        Dim EmlFullName As String = curFolder & BackSlashChar & EmlFileName
        Dim EmailHead As String, EmailBytes() As Byte, CodePage As Integer
        EmailBytes = My.Computer.FileSystem.ReadAllBytes(EmlFullName)
        ' Null characters become spaces so the text is not cut short when shown in controls.
        EmailHead = Replace(System.Text.Encoding.Default.GetString(EmailBytes), vbNullChar, SpaceChar)
        Call FixLineTerminators(EmailHead)
        RawEmail.Text = EmailHead
        ' Remove Postfix for exactly all characters after the original arrival time,
        ' since spam senders sometimes place characters after the last signature 
        ' which are not consistent with header info.
        Dim i As Integer = InStr(EmailHead, OrigArrivTime, CompareMethod.Text)
        If i > 0 Then EmailHead = Strings.Left(EmailHead, i - 1)

        ' Fix some goofy embedded spaces.
        EmailHead = Replace(EmailHead, vbTab, SpaceChar)

        ' Check for proper character mapping and remap as needed.
        CodePage = 0
        ' LF & "Content-Type:" is 14 characters, so i + 14 lands just after the colon. Only the
        ' first such header is read.
        i = InStr(EmailHead, vbLf & "Content-Type:", CompareMethod.Text)
        If i > 0 Then
            i = i + 14
            Dim j As Integer = InStr(i, EmailHead, vbCrLf)
            Dim tmpstr As String = Mid(EmailHead, i, j - i)
            ' Handle the line carry-overs
            Do While Strings.Mid(EmailHead, j + 2, 1) = SpaceChar
                i = j + 3
                j = InStr(i, EmailHead, vbCrLf)
                tmpstr = tmpstr + Mid(EmailHead, i, j - i)
            Loop
            ' With spaces gone, text/plain; charset="utf-8" becomes text/plain;charset="utf-8",
            ' which splits into two parts. The second yields utf-8 once its quotes are removed.
            tmpstr = Replace(tmpstr, SpaceChar, "")
            Dim strArray
            strArray = Split(tmpstr, ";")
            For i = 0 To UBound(strArray)
                If Strings.Left(strArray(i), 8) = "charset=" Then
                    tmpstr = Replace(Mid(strArray(i), 9), DoubleQuote, "")
                    Try
                        ' An unknown charset name raises ArgumentException, which leaves CodePage
                        ' 0 so the default decoding stands. When no part starts with "charset=",
                        ' CodePage also stays 0.
                        CodePage = System.Text.Encoding.GetEncoding(tmpstr).CodePage
                    Catch ex As ArgumentException
                        CodePage = 0
                    End Try
                    Exit For
                End If
            Next
            If CodePage <> 0 Then
                If System.Text.Encoding.GetEncoding(tmpstr).WindowsCodePage _
                 <> System.Text.Encoding.Default.WindowsCodePage Then
                    ' The re-decoded text goes through the same null, terminator, marker and tab
                    ' cleanup as the first decoding, so the field searches below see the same
                    ' layout.
                    EmailHead = Replace(System.Text.Encoding.GetEncoding _
                     (CodePage).GetString(EmailBytes), vbNullChar, SpaceChar)
                    Call FixLineTerminators(EmailHead)
                    RawEmail.Text = EmailHead
                    i = InStr(EmailHead, OrigArrivTime, CompareMethod.Text)
                    If i > 0 Then EmailHead = Strings.Left(EmailHead, i - 1)
                    EmailHead = Replace(EmailHead, vbTab, SpaceChar)
                End If
            End If
        End If
        ' From here CodePage is never 0. The status field shows the encoding's BodyName and the
        ' tooltip shows its full name and number.
        If CodePage = 0 Then CodePage = System.Text.Encoding.Default.WindowsCodePage
        Me.CodePage.Text = System.Text.Encoding.GetEncoding(CodePage).BodyName
        ToolTip1.SetToolTip(Me.CodePage, "CodePage: " & _
         System.Text.Encoding.GetEncoding(CodePage).EncodingName & _
         " [" & CodePage & "]")

        ' Check for an email header.
        TextTo.Text = GetRecipient(EmailHead, "To:")
        ToolTip1.SetToolTip(TextTo, MaxToolTip(TextTo.Text))

        ' Check for any X-Receiver headers.
        Dim tmpRec As String = ""
        i = InStr(EmailHead, "x-receiver: ", CompareMethod.Text)
        Do Until i = 0
            i = i + 12
            Dim j As Integer = InStr(i, EmailHead, vbCrLf)
            tmpRec = tmpRec & CommaChar & GetAddress(Strings.Mid(EmailHead, i, j - i))
            i = InStr(j, EmailHead, "x-receiver: ", CompareMethod.Text)
        Loop
        If tmpRec <> "" Then
            tmpRec = Strings.Mid(tmpRec, 2)
        End If
        TextReceiver.Text = tmpRec
        ToolTip1.SetToolTip(TextReceiver, MaxToolTip(TextReceiver.Text))

        ' Check for Subject.
        i = InStr(EmailHead, vbLf & "Subject:", CompareMethod.Text)
        If i > 0 Then
            i = i + 9
            Dim j As Integer = InStr(i, EmailHead, vbCrLf)
            tmpRec = Strings.Mid(EmailHead, i, j - i)
            ' Handle the line carry-overs
            Do While Strings.Mid(EmailHead, j + 2, 1) = SpaceChar
                i = j + 3
                j = InStr(i, EmailHead, vbCrLf)
                tmpRec = tmpRec & Strings.Mid(EmailHead, i, j - i)
            Loop
            tmpRec = Trim(tmpRec)
        Else
            tmpRec = ""
        End If
        TextSubject.Text = ImfapLib.DecodeString(tmpRec, MailPart.Subject)
        ToolTip1.SetToolTip(TextSubject, MaxToolTip(tmpRec))

        ' Check for X-SCL.
        i = InStr(EmailHead, "X-SCL: ", CompareMethod.Text)
        ' Unlike the grid cell, this takes the whole rest of the line, trimmed.
        If i > 0 Then
            i = i + 7
            Dim j As Integer = InStr(i, EmailHead, vbCrLf)
            tmpRec = Trim(Strings.Mid(EmailHead, i, j - i))
        Else
            tmpRec = ""
        End If
        TextSCL.Text = tmpRec

        ' Check for CCs.
        strCC(0) = GetRecipient(EmailHead, "CC:")
        ToolTip1.SetToolTip(CheckBoxCC, MaxToolTip(strCC(0)))
        If strCC(0) = "" Then
            CheckBoxCC.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            CheckBoxCC.CheckState = System.Windows.Forms.CheckState.Checked
        End If

        ' Check for BCCs.
        strCC(1) = GetRecipient(EmailHead, "BCC:")
        ToolTip1.SetToolTip(CheckBoxBCC, MaxToolTip(strCC(1)))
        If strCC(1) = "" Then
            CheckBoxBCC.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            CheckBoxBCC.CheckState = System.Windows.Forms.CheckState.Checked
        End If

        ' Pickup File Size.
        TS1Name.Text = EmlFileName
        Dim fi As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(EmlFullName)
        ' Sizes below 1024 are shown in bytes. Otherwise kilobytes are rounded to one place and
        ' then formatted without decimals. Example: 3000 bytes gives 2.9, shown as "3 KB".
        If fi.Length < 1024 Then
            TS1Size.Text = fi.Length & " Bytes"
        Else
            TS1Size.Text = Format(Math.Round(fi.Length / 1024, 1), "#,##0") & " KB"
        End If
    End Sub

    Private Function GetAddress(ByVal AddressIn) As String
        ' Check the address.
        Dim strPart As String, strOut As String = Trim(AddressIn), i As Integer, j As Integer
        Dim Reject As Boolean, strParts As Object, b As Integer
        If strOut = "" Then Return strOut
        ' Get Rid of Normal trash.
        For i = 1 To Len("""<>(){}")
            strOut = Replace(strOut, Mid("""<>(){}", i, 1), SpaceChar)
        Next
        Do While InStr(strOut, SpaceChar & SpaceChar) <> 0
            strOut = Replace(strOut, SpaceChar & SpaceChar, SpaceChar)
        Loop
        ' Spaces and any commas already present both act as separators after this. Empty parts
        ' never pass the "@" test.
        AddressIn = Replace(Trim(strOut), SpaceChar, CommaChar)
        AddressIn = LCase(AddressIn)
        strParts = Split(AddressIn, CommaChar)
        strOut = ""
        For i = 0 To UBound(strParts)
            strPart = strParts(i)
            Reject = False
            ' The duplicate check compares against every earlier part, including parts that were
            ' rejected.
            For j = 0 To i - 1
                If strParts(j) = strPart Then
                    Reject = True
                    Exit For
                End If
            Next
            If Not Reject Then
                If InStr(2, strPart, AtChar) <> 0 Then
                    If Not Strings.Right(strPart, 1) = AtChar Then
                        For j = 1 To Len(strPart)
                            b = AscW(Mid(strPart, j, 1))
                            If b < 33 Or b > 126 Then
                                Reject = True
                                Exit For
                            End If
                        Next
                        If Not Reject Then
                            strOut = strOut & CommaChar & strPart
                        End If
                    End If
                End If
            End If
        Next i
        If Strings.Left(strOut, 1) = CommaChar Then strOut = Strings.Mid(strOut, 2)
        Return strOut
    End Function

    ''' <summary>
    ''' Finds the first line starting with strWho after an LF, case-insensitively. It collects the
    ''' addresses of that line and of each following continuation line that starts with a space.
    ''' Commas left by lines without addresses are collapsed, and a trailing comma is removed.
    ''' </summary>
    Private Function GetRecipient(ByVal strEmail As String, ByVal strWho As String) As String
        Dim strOut As String, i As Integer, j As Integer
        strOut = ""
        i = InStr(strEmail, vbLf & strWho, CompareMethod.Text)
        While i > 0
            ' Len(strWho) + 1 skips the LF and the header name. For "To:" the value starts 4
            ' characters after the match.
            i = i + Len(strWho) + 1
            j = InStr(i, strEmail, vbCrLf)
            strOut = strOut & GetAddress(Strings.Mid(strEmail, i, j - i))
            While Strings.Mid(strEmail, j + 2, 1) = SpaceChar
                i = j + 3
                j = InStr(i, strEmail, vbCrLf)
                strOut = strOut & _
                 CommaChar & GetAddress(Strings.Mid(strEmail, i, j - i))
            End While
            ' Only the first occurrence of the header is read. The outer While never loops.
            Exit While
        End While
        Do While InStr(strOut, CommaChar & CommaChar) <> 0
            strOut = Replace(strOut, CommaChar & CommaChar, CommaChar)
        Loop
        If Strings.Right(strOut, 1) = CommaChar Then
            Return Strings.Left(strOut, Len(strOut) - 1)
        Else
            Return strOut
        End If
    End Function

    ''' <summary>
    ''' Keeps 150 characters and adds "..." when the text is longer. A 200-character list becomes
    ''' 153 characters.
    ''' </summary>
    Private Function MaxToolTip(ByVal strTip) As Object
        ' Shorten a tooltip if it's too long.
        MaxToolTip = Strings.Left(strTip, 150)
        If Len(strTip) > 150 Then MaxToolTip = MaxToolTip & "..."
    End Function

#End Region

#Region "Outlook Express Stuff"

    ''' <summary>
    ''' Exactly one selected row opens that row's file. Zero or several selected rows go to the
    ''' multi-row path, which does nothing when none are selected.
    ''' </summary>
    Private Sub LaunchOutlookExpress()
        If DataGridView1.SelectedRows.Count = 1 Then
            LaunchOutlookExpressSingle()
        Else
            LaunchOutlookExpressMulti()
        End If
    End Sub

    Private Sub LaunchOutlookExpressSingle()
        ' Uses the current cell's row, which may differ from the selection. The file is opened
        ' through its associated program, with maximized window style.
        Dim EmlFile As String = curFolder & BackSlashChar & _
         DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value
        Dim Op_Info As New ProcessStartInfo(EmlFile)
        If HideWhenViewingToolStripMenuItem.CheckState = CheckState.Checked Then Me.Visible = False
        ' Turn off events until finished.
        aTimer.Enabled = False
        FileSystemWatcher1.EnableRaisingEvents = False
        Op_Info.WindowStyle = ProcessWindowStyle.Maximized
        Dim Op_Proc As Process = Process.Start(Op_Info)
        ' The UI thread blocks here until the viewer closes, with the timer and watcher off so no
        ' rows change meanwhile.
        Op_Proc.WaitForExit()
        ' Howcome IMFAP didn't this for me? Oh yes, it goofed.
        If Not File.Exists(EmlFile) Then FixGridDeletion()
        If HideWhenViewingToolStripMenuItem.CheckState = CheckState.Checked Then Me.Visible = True
        Activate()
        ' Turn the events back on.
        GridUpdatesOn()
        ' Here it is likely that some of the weirdness of this function has had 
        ' a wave of mockery and erroneous events... it doesn't make sense to try 
        ' and sort through it finer, but there just has to be a breath of fresh air, 
        ' and this can't hurt really - I hope.
        aTimer.Enabled = True
        FileSystemWatcher1.EnableRaisingEvents = True
        ' A scan after resuming picks up files that arrived while the watcher was off.
        CheckForNewEmails()
    End Sub

    Private Sub LaunchOutlookExpressMulti()
        Dim Op_Info As New ProcessStartInfo, i As Integer
        Dim Op_Proc As Process, EmlFile As String, NumDeleted As Integer = 0
        Dim ReLoadTable As Boolean = True
        If HideWhenViewingToolStripMenuItem.CheckState = CheckState.Checked Then Me.Visible = False
        Op_Info.WindowStyle = ProcessWindowStyle.Maximized
        ' Turn off events until finished.
        GridUpdatesOff()
        Dim ProcessCount As Integer = 0
        ' Selected rows are visited from the last position to the first. Files that are already
        ' missing are skipped, and a file that disappears while open counts as deleted. The
        ' continue prompt is shown between files, not after the last, and "No" stops the rest.
        For i = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
            ProcessCount += 1
            ' Pickup row name and launch emails one-by-one.
            EmlFile = curFolder & BackSlashChar & _
             DataGridView1.Item(0, DataGridView1.SelectedRows(i).Index).Value
            If File.Exists(EmlFile) Then
                Op_Info.FileName = EmlFile
                Op_Proc = Process.Start(Op_Info)
                Op_Proc.WaitForExit()
                If Not File.Exists(EmlFile) Then NumDeleted += 1
                If i > 0 Then ' Ask to continue processing.
                    If MsgBox("Next Selection (" & _
                     ProcessCount + 1 & " of " & _
                     DataGridView1.SelectedRows.Count & _
                     ")" & RepeatString(vbCrLf, 2) & _
                     "Continue processing...", _
                     MsgBoxStyle.YesNo, "View with Outlook Express") = MsgBoxResult.No Then Exit For
                End If
            End If
        Next
        If HideWhenViewingToolStripMenuItem.CheckState = CheckState.Checked Then
            Me.Visible = True
        End If
        Activate()
        ' If (1) it's an option to not reload the grid after completion, then here it is ... 
        '    Stop the reload option if necessary. If I dare.
        '      Test if a reload is really necessary.
        ' (2) then count the number of deletes and check against total (if zero reload) and 
        '    (3) do the delete sweep in the grid. No reload needed.
        If (DataGridView1.Rows.Count) < 2 OrElse _
         NumDeleted >= DataGridView1.Rows.Count OrElse _
         (DataGridView1.Rows.Count - NumDeleted) < 2 Then
            LoadTable(False)
        Else
            ' (3) check for deletions.
            If NumDeleted > 0 Then
                Try
                    ' Removing a row only shifts the selection positions after it, and those have
                    ' already been visited because the loop runs backwards.
                    For i = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
                        If Not File.Exists(curFolder & BackSlashChar & _
                         DataGridView1.Item(0, DataGridView1.SelectedRows(i).Index).Value) Then
                            DataGridView1.Rows.RemoveAt(DataGridView1.SelectedRows(i).Index)
                        End If
                    Next
                Catch outOfRange As ArgumentOutOfRangeException
                    ' Seems the file has been removed after being seen by the file IsExists 
                    ' above, is anyone there? A file being removed while being viewed is 
                    ' what I'm talking about.
                    LoadTable(False)
                    ' The reload already rebuilt rows and totals, so the final check below is
                    ' skipped.
                    ReLoadTable = False
                End Try
            End If
            ' CheckForNewEmails updates the totals itself when it adds rows; otherwise
            ' DisplayTotal shows the reduced count.
            If ReLoadTable AndAlso Not CheckForNewEmails() Then DisplayTotal()
        End If
        GridUpdatesOn()
    End Sub

#End Region

#Region "Grid Events"

    ''' <summary>
    ''' A missing file is not removed here. The flag lets KeyUp or CellMouseEnter remove the row
    ''' through FixGridDeletion once this event has finished, and the pane is cleared without
    ''' repainting.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        Dim EmlFile As String = DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value
        If File.Exists(curFolder & BackSlashChar & EmlFile) Then
            ProcessEmail2(EmlFile)
        Else
            DeleteDetectFlag = True
            ClearEmail(False)
        End If
    End Sub

    Private Sub RefreshGrid()
        LoadTable(False)
        DataGridView1.Focus()
    End Sub

    Private Sub DeleteGrid()
        ' Ending turns "th" into "this" for one row or "these" for several.
        Dim Answer As MsgBoxResult, Ending As String = "is"
        If ConfirmAllDeletionsToolStripMenuItem.CheckState = CheckState.Checked Then
            If DataGridView1.SelectedRows.Count > 1 Then Ending = "ese"
            Dim strSuggestion As String
            Select Case curArchive
                Case Limbo
                    strSuggestion = "move th" & Ending & " to the ToAdd Archive"
                Case ToAdd
                    strSuggestion = "add th" & Ending & " to the Filtered Lists"
                Case Else
                    strSuggestion = ""
            End Select
            If strSuggestion <> "" Then strSuggestion = "Usually you would " & _
             strSuggestion & "!" & RepeatString(vbCrLf, 2)
            Answer = MsgBox(strSuggestion & "Are you sure you want to delete th" & _
             Ending & "?", _
             MsgBoxStyle.Question Or _
             MsgBoxStyle.YesNo Or _
             MsgBoxStyle.Critical Or _
             MsgBoxStyle.DefaultButton2, _
             "Confirm " & curArchive & " Email Deletion")
            If Answer <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        ProcessSelected(1)
    End Sub

    Private Sub ResubmitGrid()
        Dim Answer As MsgBoxResult, Ending As String = "is"
        If ConfirmAllResubmitsToolStripMenuItem.CheckState = CheckState.Checked Then
            If DataGridView1.SelectedRows.Count > 1 Then Ending = "ese"
            Answer = MsgBox("Are you sure you want to resubmit th" & _
             Ending & "?", _
             MsgBoxStyle.Question Or _
             MsgBoxStyle.YesNo Or _
             MsgBoxStyle.Critical Or _
             MsgBoxStyle.DefaultButton2, _
             "Confirm " & curArchive & " Email Resubmission")
            If Answer <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        ProcessSelected(2)
    End Sub

    ''' <summary>
    ''' Choice 1 deletes, 2 moves to the pickup folder and 3 moves to the ToAdd archive. Rows are
    ''' handled from the last selection position to the first, so removing a row does not shift the
    ''' positions still to be visited.
    ''' </summary>
    Private Sub ProcessSelected(ByVal Choice As Integer)
        If DataGridView1.SelectedRows.Count > 0 Then
            For i As Integer = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
                Dim EmailFile As String, EmlFileFull As String
                Dim ioError As Boolean = False
                EmailFile = DataGridView1.Item(0, DataGridView1.SelectedRows(i).Index).Value
                EmlFileFull = curFolder & BackSlashChar & EmailFile
                If File.Exists(EmlFileFull) Then
                    Try
                        Select Case Choice
                            Case 1 ' Delete Selected
                                File.Delete(EmlFileFull)
                            Case 2 ' Resubmit Selected
                                ' If a file of the same name already exists in the pickup folder,
                                ' File.Move raises IOException. That is reported below and the row
                                ' stays.
                                File.Move(EmlFileFull, PickupFolder & BackSlashChar & _
                                 EmailFile)
                            Case 3 ' Add Selected to ToAdd
                                ' An existing file of the same name there is replaced.
                                Dim strFile As String = ImfapHome & _
                                 ToAddFolder & BackSlashChar & EmailFile
                                If File.Exists(strFile) Then File.Delete(strFile)
                                File.Move(EmlFileFull, strFile)
                        End Select
                    Catch ioex As IOException
                        ioError = True
                    End Try
                End If
                ' A row whose file was already missing has no error, so it is simply removed.
                If ioError Then
                    MsgBox("An IO Error has occurred, " & EmailFile & _
                     " not deleted/moved!", _
                     MsgBoxStyle.Exclamation Or _
                     MsgBoxStyle.OkOnly)
                Else
                    DataGridView1.Rows.RemoveAt(DataGridView1.SelectedRows(i).Index)
                End If
            Next
            DataGridView1.Focus()
            ' An empty grid gets a full reload, which also clears the pane and picks up new files.
            ' Otherwise only the totals and buttons are updated.
            If DataGridView1.Rows.Count = 0 Then
                LoadTable(False)
            Else
                DisplayTotal()
            End If
        End If
    End Sub

    Private Sub ProcessToAdd()
        ' The batch is started from the install folder, where Load found it.
        Dim BatchInfo As New ProcessStartInfo(ImfapHome & AddNowBatch)
        ' The batch runs only in the ToAdd archive when it exists. The wait blocks until it ends,
        ' and the reload passes True so the timer and watcher keep running. In every other case
        ' the selected mails are moved to ToAdd instead.
        If AddNowFlag AndAlso curArchive = ToAdd Then
            BatchInfo.UseShellExecute = True
            Dim p As Process = Process.Start(BatchInfo)
            p.WaitForExit()
            LoadTable(True)
        Else
            ProcessSelected(3)
        End If
    End Sub

    Private Sub DUDArchive_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DUDArchive.SelectedItemChanged
        ' Ignored during Load. Afterwards each change of archive repoints the folder and watcher
        ' and rebuilds the grid.
        If StartedFlag Then
            UpdateFolderForArchive(DUDArchive.Text)
            LoadTable(False)
        End If
    End Sub

    ''' <summary>
    ''' Returns True whenever OK is pressed, even if the folder is rejected, and False on Cancel. An
    ''' accepted folder must end, case-insensitively, with "pickup", e.g. "...\Pickup". It is stored
    ''' as PickupDir so later starts skip the prompt. A rejected folder leaves PickupFolder
    ''' unchanged.
    ''' </summary>
    Private Function BrowseForPickupFolder() As Boolean
        ' Select the Pickup folder (for resubmitting files).
        Dim FolderDialog As New FolderBrowserDialog
        With FolderDialog
            .Description = "Select the pickup folder to resubmit email files."
            .RootFolder = Environment.SpecialFolder.ProgramFiles
            .ShowNewFolderButton = False
            If Directory.Exists(PickupFolder) Then
                .SelectedPath = PickupFolder
            End If
        End With
        Select Case FolderDialog.ShowDialog
            Case Windows.Forms.DialogResult.OK
                If LCase(Strings.Right(FolderDialog.SelectedPath, 6)) = "pickup" Then
                    PickupFolder = FolderDialog.SelectedPath
                    My.Computer.Registry.SetValue _
                     (IMFAP_key, "PickupDir", PickupFolder)
                Else
                    MsgBox("Invalid pickup (resubmit) folder!", _
                    MsgBoxStyle.Exclamation Or _
                    MsgBoxStyle.OkOnly)
                End If
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' The sender and From cells get their full value as a tooltip, so long address lists can be
    ''' read on hover.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If Not e.Value Is Nothing Then
            If e.ColumnIndex = DataGridView1.Columns("colSender").Index OrElse _
             e.ColumnIndex = DataGridView1.Columns("colFrom").Index Then
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = e.Value
            End If
        End If
    End Sub

    ' Handle the datagrid's column sort color.
    Private Sub DataGridView1_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.ColumnHeaderMouseClick
        Dim sortColor As Color = Color.White
        Dim DefColor As Integer = System.Drawing.SystemColors.Window.ToArgb
        Dim CtrlColor As Integer = System.Drawing.SystemColors.Control.ToArgb
        Dim CtrlLiteShade As Integer = System.Drawing.SystemColors.ControlLight.ToArgb
        Dim CtrlLiteLiteShade As Integer = System.Drawing.SystemColors.ControlLightLight.ToArgb
        Dim MyWhiteShade As Integer = Color.White.ToArgb
        ' The sorted column gets a shade that differs from the window background. When Window
        ' equals ControlLight it uses ControlLightLight, and when Window equals ControlLightLight
        ' it uses ControlLight. Failing both, a white window gets LightGray; otherwise the shade
        ' stays White. Every other column gets the plain window color.
        If DefColor = CtrlLiteShade AndAlso DefColor <> CtrlLiteLiteShade AndAlso _
         CtrlColor <> CtrlLiteLiteShade Then
            sortColor = System.Drawing.SystemColors.ControlLightLight
        ElseIf DefColor = CtrlLiteLiteShade AndAlso DefColor <> CtrlLiteShade AndAlso _
         CtrlColor <> CtrlLiteShade Then
            sortColor = System.Drawing.SystemColors.ControlLight
        ElseIf DefColor = MyWhiteShade Then
            sortColor = Color.LightGray
        End If
        For Each Cl As DataGridViewColumn In DataGridView1.Columns
            If DataGridView1.SortedColumn.Equals(Cl) Then
                Cl.DefaultCellStyle.BackColor = sortColor
            Else
                Cl.DefaultCellStyle.BackColor = System.Drawing.SystemColors.Window
            End If
        Next Cl
    End Sub

    Private Sub DataGridView1_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
        LaunchOutlookExpress()
    End Sub

    ' Capture momentary cell values.
    Private Sub DataGridView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyUp
        ' F5 reloads and Delete runs the confirmed delete. A missing-file row found by CellEnter
        ' is then removed.
        Select Case e.KeyCode
            Case Keys.F5
                RefreshGrid()
            Case Keys.Delete
                DeleteGrid()
        End Select
        If DeleteDetectFlag = True Then FixGridDeletion()
    End Sub

    ' Capture momentary cell values.
    Private Sub DataGridView1_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellMouseEnter
        If DeleteDetectFlag = True Then FixGridDeletion()
    End Sub

    ''' <summary>
    ''' The flag is cleared first so the check runs once per detection. If the current row's file is
    ''' gone, the row is removed and the totals updated. An emptied grid is reloaded if files still
    ''' exist, or the pane is cleared otherwise. Any exception, such as having no current cell,
    ''' falls back to a full reload.
    ''' </summary>
    Private Sub FixGridDeletion()
        ' Check to see if the current selected row has been deleted.
        DeleteDetectFlag = False
        Try
            If Not File.Exists(curFolder & BackSlashChar & DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value) Then
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentCell.RowIndex)
                DisplayTotal()
                If DataGridView1.Rows.Count = 0 Then
                    If EmailCount(ArchivePrefix & curArchive) > 0 Then
                        LoadTable(False)
                    Else
                        ClearEmail(False)
                    End If
                End If
            End If
        Catch ex As Exception
            LoadTable(False)
        End Try
    End Sub

#End Region

#Region "Menu Events"

    Private Sub PickupFolderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PickupFolderToolStripMenuItem.Click
        BrowseForPickupFolder()
    End Sub

    Private Sub ButtonRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRefresh.Click
        RefreshGrid()
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click
        RefreshGrid()
    End Sub

    Private Sub RefreshToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem1.Click
        RefreshGrid()
    End Sub

    Private Sub ButtonView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonView.Click
        LaunchOutlookExpress()
    End Sub

    Private Sub ViewWithOutlookExpressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewWithOutlookExpressToolStripMenuItem.Click
        LaunchOutlookExpress()
    End Sub

    Private Sub ViewWithOutlookExpressToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewWithOutlookExpressToolStripMenuItem1.Click
        LaunchOutlookExpress()
    End Sub

    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        DeleteGrid()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        DeleteGrid()
    End Sub

    Private Sub DeleteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem1.Click
        DeleteGrid()
    End Sub

    Private Sub ButtonResubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonResubmit.Click
        ResubmitGrid()
    End Sub

    Private Sub ResubmitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResubmitToolStripMenuItem.Click
        ResubmitGrid()
    End Sub

    Private Sub ResubmitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResubmitToolStripMenuItem1.Click
        ResubmitGrid()
    End Sub

    Private Sub ButtonToAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonToAdd.Click
        ProcessToAdd()
    End Sub

    Private Sub ToAddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToAddToolStripMenuItem.Click
        ProcessToAdd()
    End Sub

    Private Sub ToAddToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToAddToolStripMenuItem1.Click
        ProcessToAdd()
    End Sub

    ''' <summary>
    ''' HelpFile is a bare file name, so it is looked up relative to the current directory and
    ''' opened by its associated program. If missing, the menu item stays disabled for the rest of
    ''' the session.
    ''' </summary>
    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        ' Open the Help file.
        If File.Exists(HelpFile) Then
            System.Diagnostics.Process.Start(HelpFile)
        Else
            MsgBox("Help file is missing!" & RepeatString(vbCrLf, 2) & _
            "Help will be disabled.", _
            MsgBoxStyle.Exclamation Or _
            MsgBoxStyle.OkOnly, _
            "Help File Missing!")
            HelpToolStripMenuItem1.Enabled = False
        End If
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemExit.Click
        Application.Exit()
    End Sub

#End Region

#Region "Text Double Click Events"

    Private Sub TextTo_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextTo.MouseDoubleClick
        If TextTo.Text <> "" Then
            ' Stored lists are comma-joined without spaces, so ", " is inserted for display.
            MsgBox(Replace(TextTo.Text, CommaChar, CommaChar & SpaceChar), _
             MsgBoxStyle.Information, "To: Email Address(es)")
        End If
    End Sub

    Private Sub TextReceiver_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextReceiver.MouseDoubleClick
        If TextReceiver.Text <> "" Then
            MsgBox(Replace(TextReceiver.Text, CommaChar, CommaChar & SpaceChar), _
             MsgBoxStyle.Information, "X-Receiver: Email Address(es)")
        End If
    End Sub

    Private Sub TextSubject_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextSubject.MouseDoubleClick
        If TextSubject.Text <> "" Then
            MsgBox(TextSubject.Text, MsgBoxStyle.Information, "Subject:")
        End If
    End Sub

    Private Sub CheckBoxCC_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBoxCC.MouseClick
        If strCC(0) <> "" Then
            MsgBox(Replace(strCC(0), CommaChar, CommaChar & SpaceChar), _
             MsgBoxStyle.Information, "CC: Email Address(es)")
        End If
    End Sub

    Private Sub CheckBoxBCC_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBoxBCC.MouseClick
        If strCC(1) <> "" Then
            MsgBox(Replace(strCC(1), CommaChar, CommaChar & SpaceChar), _
             MsgBoxStyle.Information, "BCC: Email Address(es)")
        End If
    End Sub

#End Region

#Region "Tray Stuff"

    Private Sub NotifyIcon1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.Click
        ' The balloon text is the archive and total set by DisplayTotal.
        NotifyIcon1.ShowBalloonTip(5)
    End Sub

    ''' <summary>
    ''' Files already on the grid, such as those added by a scan, are ignored. The same counter i
    ''' limits both waits: first for the file to appear, then for it to open without IOException
    ''' while it is still being written. After at most 15 sleeps of 200 ms in total, about 3
    ''' seconds, the file is dropped and left for the timer scan.
    ''' </summary>
    Private Sub FileSystemWatcher1_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher1.Created
        ' We are watching the directory that is Archived via the IMF antispam fixer.
        Dim strFile As String = curFolder & BackSlashChar & e.Name, i As Integer = 0
        ' Check if the file has already been added manually.
        If OnGrid(e.Name) Then Exit Sub
        Do Until File.Exists(strFile)
            i = i + 1
            If i > 15 Then Exit Sub
            System.Threading.Thread.Sleep(200)
        Loop
        Do
            Try
                My.Computer.FileSystem.OpenTextFileReader(strFile).Close()
            Catch ex As IOException
                i = i + 1
                If i > 15 Then Exit Sub
                System.Threading.Thread.Sleep(200)
                Continue Do
            End Try
            Exit Do
        Loop
        ' An empty grid gets a full reload so the detail pane is filled too. Otherwise one row is
        ' added and the totals updated.
        If DataGridView1.Rows.Count = 0 Then
            ' Here a reload is necessary since the grid loading issue. 
            ' If the grid is empty and the file is not, then reload it all over again.
            LoadTable(False)
        Else
            ProcessEmail(e.Name)
            DisplayTotal()
        End If
    End Sub

#End Region

#Region "Other Functions"

    ''' <summary>
    ''' Also the only place that starts the timer, which Load reaches after its first LoadTable.
    ''' </summary>
    Private Sub GridUpdatesOn()
        aTimer.Enabled = True
        FileSystemWatcher1.EnableRaisingEvents = True
    End Sub

    ''' <summary>
    ''' Callers pair this with GridUpdatesOn so that rows are not added by the timer or watcher
    ''' during bulk changes.
    ''' </summary>
    Private Sub GridUpdatesOff()
        aTimer.Enabled = False
        FileSystemWatcher1.EnableRaisingEvents = False
    End Sub

    ''' <summary>
    ''' Returns strIn repeated the given number of times, e.g. (vbCrLf, 2) gives a blank line in
    ''' message boxes. Nothing is returned unchanged, and an empty string or a count below 1 returns
    ''' the input as it is.
    ''' </summary>
    Public Shared Function RepeatString(ByVal strIn As String, _
     ByVal Repetitions As Integer) As String
        Dim i As Integer, strOut As String = ""
        ' Taking a moment to check for nil values.
        If IsDBNull(strIn) OrElse IsNothing(strIn) Then Return strIn
        If IsNothing(Repetitions) Then Return Nothing
        If Len(strIn) < 1 OrElse Repetitions < 1 Then Return strIn
        For i = 1 To Repetitions
            strOut = strOut & strIn
        Next i
        Return strOut
    End Function

#End Region

End Class
