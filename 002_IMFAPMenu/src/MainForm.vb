' Acts as a small control panel that passes numbered commands to another program by writing
' command files into a UceArchive folder. On load, GetINI reads IMF_Archive_Processor.ini for an
' optional uceadir entry, which replaces the default folder after FormatDir strips its quotes and
' trailing backslash and checks that it exists. The saved window position is then restored. Each
' button calls WriteCommandFile with its code, and closing with the checkbox ticked sends code 99.
' ErrorExit shows a message and ends the application, clearing that checkbox first.
Option Explicit On
Imports System.IO

Public Class MainForm

    Const IMFAPname As String = "IMFAP Menu"
    Const UceaFolderDefault As String = "C:\Program Files\exchsrvr\mailroot\vsi 1\UceArchive"
    Const DoubleQuote As Char = """"

    ''' <summary>
    ''' Changed only by a uceadir line in the ini file. Holds no trailing backslash, because
    ''' WriteCommandFile adds one.
    ''' </summary>
    Private UceaFolder As String = UceaFolderDefault
    ''' <summary>
    ''' Gives each command file a distinct name within one run: the first is ImfapCommand0.XMD, the
    ''' next ImfapCommand1.XMD. It restarts at 0 each run, so WriteAllText overwrites any file left
    ''' over with the same name.
    ''' </summary>
    Private CommandCounter As Integer = 0

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Runs before the window position is restored. If it calls ErrorExit, the exit is only
        ' requested and the rest of Load still runs.
        GetINI()

        My.Settings.Reload()
        With My.Settings
            Location = .WindowLocation
        End With

    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Skipping the minimized state keeps the position of a minimized window from being stored.
        If Not WindowState = FormWindowState.Minimized Then
            My.Settings.WindowLocation = Location
        End If

        ' Sends the exit command only when the user asked for it. ErrorExit unticks this box so
        ' that an error exit sends nothing.
        If CloseImfapCheckBox.CheckState = CheckState.Checked Then
            WriteCommandFile(99)            'Exit
        End If

        My.Settings.Save()

    End Sub

    Private Sub MainForm_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged

        If Not WindowState = FormWindowState.Minimized Then
            My.Settings.WindowLocation = Location
        End If

    End Sub

    Private Sub ButtonShowHot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonShowHot.Click

        WriteCommandFile(1)                 'Show Hot Lists

    End Sub

    Private Sub ButtonSaveHot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveHot.Click

        WriteCommandFile(2)                 'Save Hot List Wave File

    End Sub

    Private Sub ButtonClearHot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClearHot.Click

        If (MsgBox("Are you sure?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear Hot Lists") = MsgBoxResult.Yes) Then
            WriteCommandFile(3)             'Clear Hot Lists
        End If

    End Sub

    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExit.Click

        Application.Exit()

    End Sub

    Private Sub WriteCommandFile(ByVal Command As Integer)

        ' Reads the counter before incrementing it, so names start at 0.
        Dim FileName As String = "ImfapCommand" & CommandCounter & ".XMD"
        CommandCounter = CommandCounter + 1

        System.IO.File.WriteAllText(UceaFolder & "\" & FileName, "Command=" & Command)

    End Sub

    Public Sub GetINI()

        Dim Value As String
        Dim Entry As String
        Dim EntryValue As String

        ' The relative name resolves against the current working directory, not against the
        ' executable's folder.
        If Not File.Exists("IMF_Archive_Processor.ini") Then
            ErrorExit("Unable to open file IMF_Archive_Processor.ini", MsgBoxStyle.Critical, 1)
            Return
        End If

        Using DataFile As System.IO.StreamReader = File.OpenText("IMF_Archive_Processor.ini")

            While DataFile.Peek >= 0            'Peek does a preread which if there is no data returns -1 
                Value = Trim(DataFile.ReadLine)
                If Value <> "" Then
                    'Find and remove any comment from the line
                    Dim Comment As Integer = InStr(1, Value, "'", CompareMethod.Text)
                    If Comment = 1 Then
                        Value = ""                  'Line is comment only
                    ElseIf Comment > 1 Then
                        Value = Strings.Left(Value, Comment - 1)
                    End If
                End If

                If Value <> "" Then
                    'Parse for entry and value parts
                    Dim EqualLocation As Integer = InStr(1, Value, "=", CompareMethod.Text)
                    ' Requires a key before the "=", so lines with no "=" or starting with "=" are
                    ' ignored. Keys are lowercased, so "UceaDir" also matches, and a later uceadir
                    ' line overrides an earlier one.
                    If EqualLocation > 1 Then
                        Entry = LCase(Trim(Strings.Left(Value, EqualLocation - 1)))
                        EntryValue = Trim(Mid(Value, EqualLocation + 1))

                        If Entry = "uceadir" Then
                            ' For example, a value of "D:\Mail\" in quotes becomes D:\Mail once
                            ' the quotes and trailing backslash are stripped.
                            UceaFolder = FormatDir(EntryValue, "UceArchive", False)
                            ' FormatDir has already shown the error for a missing folder.
                            If Not Directory.Exists(UceaFolder) Then Return
                        End If
                    End If
                End If

            End While

            DataFile.Close()

        End Using

        ' Also checks the default folder when the ini file has no uceadir entry.
        CheckDirExists("UceArchive", UceaFolder)


    End Sub

    Public Sub CheckDirExists(ByVal strDesc As String, ByVal strDir As String)

        'Check For Given Directory
        If Not Directory.Exists(strDir) Then
            ErrorExit(strDesc & " folder """ & FormatDir2(strDir) & """ does not exist!", MsgBoxStyle.Critical, 1)

        End If

    End Sub

    Public Function FormatDir(ByVal DirIn As Object, ByVal strDesc As Object, ByVal BackSlash As Object) As Object

        Dim DirectoryIn As Object = DirIn

        ' Each end is checked on its own, so a quote on only one side is still removed.
        If Strings.Left(DirectoryIn, 1) = DoubleQuote Then
            'Remove Double Quotes and the end of the ENV string.
            DirectoryIn = Mid(DirectoryIn, 2)
        End If
        If Strings.Right(DirectoryIn, 1) = DoubleQuote Then
            'Remove Double Quotes and the end of the ENV string.
            DirectoryIn = Mid(DirectoryIn, 1, Len(DirectoryIn) - 1)
        End If

        Dim TestChar As Object = Strings.Right(DirectoryIn, 1)
        ' Removes at most one trailing backslash. With BackSlash True, one is appended only when
        ' none is there.
        If Not BackSlash And TestChar = "\" Then
            DirectoryIn = Strings.Left(DirectoryIn, Len(DirectoryIn) - 1)
        ElseIf BackSlash And TestChar <> "\" Then
            DirectoryIn = DirectoryIn & "\"
        End If

        Call CheckDirExists(strDesc, DirectoryIn)

        FormatDir = DirectoryIn

    End Function

    Public Function FormatDir2(ByVal DirIn As Object) As Object

        ' Drops a trailing backslash so the error message shows the folder without it.
        If Strings.Right(DirIn, 1) = "\" Then
            FormatDir2 = Strings.Left(DirIn, Len(DirIn) - 1)
        Else
            FormatDir2 = DirIn
        End If


    End Function

    Public Sub ErrorExit(ByVal ErrorMessage As String, ByVal Buttons As MsgBoxStyle, ByVal ExitCode As Integer)

        MsgBox(ErrorMessage, Buttons, IMFAPname)
        ' A negative ExitCode shows the message without ending the application.
        If ExitCode >= 0 Then
            ' Closing after an error sends IMFAP no command.
            CloseImfapCheckBox.CheckState = CheckState.Unchecked
            Environment.ExitCode = ExitCode
            Application.Exit()
        End If

    End Sub

End Class
