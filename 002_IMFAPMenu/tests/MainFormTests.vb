<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The Menu's jobs, each through its MainForm as the program shows it, in an IMFAP home that the
''' test makes and works in.
''' </summary>
Public Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance works in a fresh folder, so command files from one test never reach
    ''' another.
    ''' </summary>
    Private ReadOnly Home As String = Path.Combine(Path.GetTempPath, "imfap-menu-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Uce As String = Path.Combine(Home, "UceArchive")
    ''' <summary>
    ''' The Menu opens this file by its bare name, which is why the constructor makes Home the
    ''' current directory.
    ''' </summary>
    Private ReadOnly Ini As String = Path.Combine(Home, "IMF_Archive_Processor.ini")

    Public Sub New()
        Directory.CreateDirectory(Uce)
        ' A comment line, a key in another case and a quoted value with a comment behind it.
        File.WriteAllText(Ini, "' IMFAP settings" & vbCrLf & "UceaDir = """ & Uce & """ ' archive" & vbCrLf)
        Environment.CurrentDirectory = Home
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = Path.GetTempPath
        Directory.Delete(Home, True)
    End Sub

    ''' <summary>
    ''' The command files in the UceArchive folder, as "name:body".
    ''' </summary>
    Private Function Commands() As String()
        ' Sorting by path lists ImfapCommand0 before ImfapCommand1, so the asserts can compare in
        ' order.
        Return Directory.GetFiles(Uce).OrderBy(Function(f) f).Select(Function(f) Path.GetFileName(f) & ":" & File.ReadAllText(f)).ToArray
    End Function

    <Fact>
    Public Sub StartReadsTheIniAndRestoresTheWindowLocation()
        Ui.Run(Sub()
                   Dim Menu As New MainForm
                   Menu.Show()
                   ' The location is set after Show, so Close stores the moved position and the
                   ' second form can restore it.
                   Menu.Location = New Point(120, 80)
                   Menu.Close()
                   Menu = New MainForm
                   Menu.Show()
                   Assert.Equal(New Point(120, 80), Menu.Location)
                   Menu.ButtonShowHot.PerformClick()
                   ' Unchecking the box before Close keeps Close from writing command 99, which
                   ' would otherwise add a file.
                   Menu.CloseImfapCheckBox.Checked = False
                   Menu.Close()
               End Sub)
        ' The second run counts from 0 again and replaces the first run's file.
        Assert.Equal({"ImfapCommand0.XMD:Command=1"}, Commands())
    End Sub

    <Fact>
    Public Sub ShowAndSaveHotListsWriteNumberedCommandFiles()
        Ui.Run(Sub()
                   Dim Menu As New MainForm
                   Menu.Show()
                   Menu.ButtonShowHot.PerformClick()
                   Menu.ButtonSaveHot.PerformClick()
                   Menu.CloseImfapCheckBox.Checked = False
                   Menu.Close()
               End Sub)
        ' Show writes Command=1 and Save writes Command=2, in files numbered from 0 in the order
        ' they are written.
        Assert.Equal({"ImfapCommand0.XMD:Command=1", "ImfapCommand1.XMD:Command=2"}, Commands())
    End Sub

    <Fact>
    Public Sub ClearHotListsWritesOnlyWhenConfirmed()
        Dim Asked As New List(Of String)
        Ui.Run(Sub()
                   Dim Menu As New MainForm
                   Menu.Show()
                   ' "No" writes nothing; "Yes" writes Command=3, the only file.
                   Asked.AddRange(Ui.Answer("No", AddressOf Menu.ButtonClearHot.PerformClick))
                   Asked.AddRange(Ui.Answer("Yes", AddressOf Menu.ButtonClearHot.PerformClick))
                   Menu.CloseImfapCheckBox.Checked = False
                   Menu.Close()
               End Sub)
        Assert.Equal({"Are you sure?", "Are you sure?"}, Asked)
        Assert.Equal({"ImfapCommand0.XMD:Command=3"}, Commands())
    End Sub

    <Fact>
    Public Sub ExitWritesCommand99WhenTheBoxIsChecked()
        Ui.Run(Sub()
                   Dim Menu As New MainForm
                   Menu.Show()
                   ' The box is checked by default, so Exit writes command 99 as it closes and
                   ' disposes the form.
                   Menu.ButtonExit.PerformClick()
                   Assert.True(Menu.IsDisposed)
               End Sub)
        Assert.Equal({"ImfapCommand0.XMD:Command=99"}, Commands())
    End Sub

    <Fact>
    Public Sub StartWithoutIniOrFolderShowsTheErrorAndExitsWithCode1()
        Dim Shown As List(Of String) = Nothing
        File.Delete(Ini)
        ' Show runs Load, which shows the error; Answer clicks OK on it and returns its text.
        Ui.Run(Sub() Shown = Ui.Answer("OK", AddressOf New MainForm().Show))
        Assert.Equal({"Unable to open file IMF_Archive_Processor.ini"}, Shown)
        Assert.Equal(1, Environment.ExitCode)
        ' ExitCode belongs to the whole process, so it is reset before the next run and before
        ' other tests.
        Environment.ExitCode = 0
        ' An unquoted, lower-case key is still found, but it names a folder that does not exist.
        File.WriteAllText(Ini, "uceadir=" & Uce & "-gone")
        Ui.Run(Sub() Shown = Ui.Answer("OK", AddressOf New MainForm().Show))
        ' Contains is used because the list of dialogs may hold more than this message.
        Assert.Contains("UceArchive folder """ & Uce & "-gone"" does not exist!", Shown)
        Assert.Equal(1, Environment.ExitCode)
        Environment.ExitCode = 0
    End Sub

End Class
